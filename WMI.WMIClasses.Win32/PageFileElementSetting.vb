' Wraps one WMI association instance of class Win32_PageFileElementSetting in the root\CimV2
' namespace as a designer-visible component, exposing its two reference keys as ManagementPath
' values. Each constructor first checks that the target's class, or one of its ancestors, matches.
' It then stores either a ManagementObject bound by path or a ManagementBaseObject passed in as an
' embedded value, and points curObj at whichever one it stored, so every property read goes
' through curObj. Static GetInstances and CreateInstance resolve their scope from the argument,
' then StaticScope, then a new root\CimV2 scope. Query results come back in a nested collection
' whose enumerator and CopyTo wrap each raw ManagementObject on access. Two helper classes are
' nested here: one exposes the WMI system properties, and a type converter delegates to a base
' converter.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

Public Class PageFileElementSetting
    Inherits System.ComponentModel.Component

    ' Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ' Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_PageFileElementSetting"

    ' Private member variable to hold the ManagementSystemProperties object
    Private PrivateSystemProperties As ManagementSystemProperties

    ' Underlying lateBound WMI object.
    Private PrivateLateBoundObject As System.Management.ManagementObject

    ' AutoCommit property
    Private AutoCommitProp As Boolean = True      ' property to indicate AutoCommit

    ' ManagementScope of the object.
    Private Shared statMgmtScope As ManagementScope = Nothing

    ''' <summary>
    ''' Only the ManagementBaseObject constructor sets this field. PrivateLateBoundObject then stays
    ''' Nothing, which is why Scope, Path and CommitObject test isEmbedded before touching it.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject

    ' The current WMI object used
    Private curObj As ManagementBaseObject

    ' Flag indicating if the WMI object represented by this 
    ' instance is an embedded object.
    Private isEmbedded As Boolean = False

    '-----------------------------------------------------------------------
    ' Different overloads of constructor to initialize the instance.
    '-----------------------------------------------------------------------

    Public Sub New()
        ' With a Nothing path, the main constructor skips the class check and wraps a
        ' ManagementObject that has no path yet; it can be aimed at an instance later through the
        ' Path setter.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(keyElement As ManagementPath, _
                   keySetting As ManagementPath)
        ' The path string ConstructPath returns already names root\CimV2, so the instance is
        ' looked up in that namespace.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(mgmtScope As ManagementScope, _
                   keyElement As ManagementPath, _
                   keySetting As ManagementPath)
        ' The explicit scope is passed on, but the key path built by ConstructPath still carries
        ' its own root\CimV2 namespace.
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(path As ManagementPath, getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub

    Public Sub New(mgmtScope As ManagementScope, path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Validation comes before the ManagementObject is created, so a mismatched path throws
    ''' ArgumentException and leaves no half-built wrapper behind.
    ''' </summary>
    Public Sub New(mgmtScope As ManagementScope, path As ManagementPath, getOptions As ObjectGetOptions)
        MyBase.New()
        If (Not (path Is Nothing)) Then
            ' figure out if the path is proper for this class.
            If CheckIfProperClass(mgmtScope, path, getOptions) <> True Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        ' The ManagementObject is given scope, path and options as passed; Nothing for scope or
        ' options leaves System.Management to use its defaults.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' Setting curObj last means property reads only ever see an object that passed the class
        ' check.
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Overload resolution picks this constructor for any argument typed as ManagementObject,
    ''' including query results and CreateInstance output. Subclass instances are accepted because
    ''' the class check also scans __DERIVATION.
    ''' </summary>
    Public Sub New(theObject As ManagementObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' This constructor is chosen only when the argument's static type is ManagementBaseObject,
    ''' such as an embedded property value. The wrapper is then marked embedded, so Scope and Path
    ''' return Nothing and their setters and CommitObject do nothing.
    ''' </summary>
    Public Sub New(theObject As ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    '-----------------------------------------------------------------------
    ' Property returns the namespace of the WMI class.
    '-----------------------------------------------------------------------
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' The getter returns the literal namespace whatever Scope or Path currently point to.
            Return "root\CimV2"
        End Get
    End Property

    '-----------------------------------------------------------------------
    ' Property returns the class name of the WMI class.
    '-----------------------------------------------------------------------
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property ManagementClassName() As String
        Get
            ' The getter resolves the name in steps. For example, a wrapped subclass instance
            ' whose __CLASS is a derived name returns that derived name. A curObj with no
            ' ClassPath, or an empty __CLASS, falls back to the fixed name.
            Dim strRet As String = CreatedClassName
            If Not (curObj Is Nothing) Then
                If Not (curObj.ClassPath Is Nothing) Then
                    strRet = CType(curObj("__CLASS"), String)
                    If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    '-----------------------------------------------------------------------
    ' Property pointing to an embedded object to get System properties of 
    ' the WMI object.
    '-----------------------------------------------------------------------
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    '-----------------------------------------------------------------------
    ' Property to show the underlying lateBound WMI object.
    '-----------------------------------------------------------------------
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' In the embedded case this returns the embedded object, not PrivateLateBoundObject,
            ' so callers always get the object the properties are read from.
            Return curObj
        End Get
    End Property

    '-----------------------------------------------------------------------
    ' Property to allow the user to specify the scope (namespace) in which 
    ' the WMI service will operate
    ' This is specified before any query or commands are issued.
    '-----------------------------------------------------------------------
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property Scope() As ManagementScope
        Get
            ' An embedded wrapper has no bound object, so the getter returns Nothing and the
            ' setter silently ignores the value.
            If isEmbedded = False Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(value As ManagementScope)
            If isEmbedded = False Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    '-----------------------------------------------------------------------
    ' Property that enables or disables committing object after each put.
    '-----------------------------------------------------------------------
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    '-----------------------------------------------------------------------
    ' Property returns the path of the WMI object.
    '-----------------------------------------------------------------------
    <Browsable(True)> Public Property Path() As ManagementPath
        Get
            ' Like Scope, this returns Nothing for an embedded wrapper, and the setter below does
            ' nothing in that case.
            If isEmbedded = False Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(value As ManagementPath)
            If isEmbedded = False Then
                ' The check passes a Nothing scope, so any fallback lookup goes to the default
                ' scope, not this object's Scope. The comparison name is ManagementClassName,
                ' which reads the current object's __CLASS.
                If CheckIfProperClass(Nothing, value, Nothing) = True Then
                    PrivateLateBoundObject.Path = value
                Else
                    Throw New ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property

    '-----------------------------------------------------------------------
    ' Static Property to hold the namespace of the class.
    ' This information will be used when operating in a static manner
    ' For example, when calling the GetInstances or CreateInstance.
    ' For non-static operations, this namespace information will be taken from the 
    ' ManagementObject.
    '-----------------------------------------------------------------------
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Shared Property StaticScope() As ManagementScope
        Get
            ' This value is read by the GetInstances overloads that take a scope argument, but
            ' only when that argument is Nothing, and by CreateInstance.
            Return statMgmtScope
        End Get
        Set(value As ManagementScope)
            statMgmtScope = value
        End Set
    End Property

#Region "Class Property Declarations"
    '-----------------------------------------------------------------------
    ' Property Element
    '-----------------------------------------------------------------------
    <Browsable(True), _
     Description("The Element reference represents the properties of a page file while the Win32 system is in use."), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Element() As ManagementPath
        Get
            ' The reference is stored as an object path string and converted into a new
            ' ManagementPath on each read. A property with no value, such as on a freshly created
            ' instance, gives Nothing.
            If Not (curObj("Element") Is Nothing) Then
                Return New ManagementPath(curObj("Element").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    '-----------------------------------------------------------------------
    ' Property Setting
    '-----------------------------------------------------------------------
    <Browsable(True), _
     Description("The Setting reference represents the initial settings of a page file when the Win32 system is starting up."), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Setting() As ManagementPath
        Get
            ' Works the same way as Element: a new ManagementPath is built from the stored path
            ' string, or Nothing is returned when the value is unset.
            If Not (curObj("Setting") Is Nothing) Then
                Return New ManagementPath(curObj("Setting").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The fast case needs no WMI call. For example, a path built by ConstructPath has ClassName
    ''' "Win32_PageFileElementSetting" and matches at once. Any other path, including a path naming
    ''' a subclass, is bound to a temporary ManagementObject so that its __CLASS and __DERIVATION
    ''' can be inspected.
    ''' </summary>
    Private Overloads Function CheckIfProperClass(mgmtScope As ManagementScope, path As ManagementPath, OptionsParam As ObjectGetOptions) As Boolean
        If (Not (path Is Nothing)) AndAlso (String.Compare(path.ClassName, ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' Comparisons ignore case and use the invariant culture, so "win32_pagefileelementsetting"
    ''' matches too. When __CLASS differs, the object still matches if the class name appears in its
    ''' __DERIVATION ancestor list.
    ''' </summary>
    Private Overloads Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean
        If Not (theObj Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), _
            ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Dim arrClasses As Array = CType(theObj("__DERIVATION"), Array)
            If Not arrClasses Is Nothing Then
                Dim i As Integer = 0
                i = 0
                ' The loop returns on the first ancestor that matches. If no ancestor matches, or
                ' the object has no __DERIVATION array, the method returns False.
                Do While i < arrClasses.Length
                    If String.Compare(CType(arrClasses.GetValue(i), String), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
                        Return True
                    End If
                    i += 1
                Loop
            End If
            Return False
        End If
    End Function

    '---------------------------------------------------------------------------
    ' Function used to manually commit an object 
    '---------------------------------------------------------------------------
    <Browsable(True)> Public Sub CommitObject()
        ' Put writes the object's current property values back to WMI. For an embedded wrapper,
        ' nothing is written.
        If isEmbedded = False Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared Function ConstructPath(keyElement As ManagementPath, _
                                          keySetting As ManagementPath) As String
        ' The namespace is fixed here whatever scope the caller passes. Each key value is the
        ' path the ManagementPath prints, quoted with its backslashes and quotes escaped, for example
        ' "root\CimV2:Win32_PageFileElementSetting.Element="<element path>",Setting="<setting
        ' path>"".
        Dim strPath As String = "root\CimV2:Win32_PageFileElementSetting"
        ' Backslashes are escaped before quotes so the backslash added in front of each quote is
        ' not doubled again. For example, a\b"c becomes a\\b\"c; the reverse order would turn it
        ' into a\\b\\"c.
        strPath = strPath + ".Element=""" + keyElement.ToString().Replace("\", "\\").Replace("""", "\""") + """"
        strPath = strPath + ",Setting=""" + keySetting.ToString().Replace("\", "\\").Replace("""", "\""") + """"
        Return strPath
    End Function

    '--------------------------------------------------------------------------
    ' Returns a collection of all instances as a PageFileElementSettingCollection
    '--------------------------------------------------------------------------
    Public Shared Overloads Function GetInstances() As PageFileElementSettingCollection
        ' Delegates to the class-enumeration overload, so every instance is returned and no query
        ' text is built.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Overloads Function GetInstances(condition As String) As PageFileElementSettingCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Overloads Function GetInstances(selectedProperties As String()) As PageFileElementSettingCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Overloads Function GetInstances(condition As String, selectedProperties As String()) As PageFileElementSettingCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    ''' <summary>
    ''' The scope is resolved in order: the argument first, then StaticScope, then a new scope whose
    ''' namespace is set to root\CimV2.
    ''' </summary>
    Public Shared Overloads Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As PageFileElementSettingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath()
        pathObj.ClassName = "Win32_PageFileElementSetting"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerating through a ManagementClass lists every instance of the class, with no filter
        ' and no property selection.
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        If enumOptions Is Nothing Then
            ' EnsureLocatable is only forced on the options this method creates; options passed in
            ' by a caller are used exactly as given.
            enumOptions = New EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If

        Return New PageFileElementSettingCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Shared Overloads Function GetInstances(mgmtScope As ManagementScope, condition As String) As PageFileElementSettingCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Overloads Function GetInstances(mgmtScope As ManagementScope, selectedProperties As String()) As PageFileElementSettingCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    Public Shared Overloads Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties As String()) As PageFileElementSettingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery combines the class name, the optional WHERE condition and the optional
        ' property list. A Nothing condition means no filter, and Nothing for selectedProperties
        ' means all properties.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_PageFileElementSetting", condition, selectedProperties))
        ' Unlike the class-enumeration overload, this overload offers no way to pass options: a
        ' fresh EnumerationOptions with EnsureLocatable set is always used.
        Dim enumOptions As New EnumerationOptions()
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New PageFileElementSettingCollection(ObjectSearcher.Get())
    End Function

    '--------------------------------------------------------------------------
    ' Property CreateInstance is provided if the WMI class is creatable
    '--------------------------------------------------------------------------
    <Browsable(True)> Public Shared Function CreateInstance() As PageFileElementSetting
        ' The scope comes from StaticScope or from a new root\CimV2 scope; unlike GetInstances,
        ' this method takes no scope argument.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim clsClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only in memory until CommitObject calls Put. Element and Setting
        ' have no setters here, so the key references have to be assigned through LateBoundObject
        ' before committing.
        Return New PageFileElementSetting(clsClass.CreateInstance())
    End Function

    '--------------------------------------------------------------------------
    ' Property to delete instance of WMI Class
    '--------------------------------------------------------------------------
    <Browsable(True)> Public Sub Delete()
        ' The instance identified by the bound object's path is removed from WMI.
        PrivateLateBoundObject.Delete()
    End Sub

    '--------------------------------------------------------------------------
    ' Property to represent each instance of the WMI class
    '--------------------------------------------------------------------------
    Public Class PageFileElementSettingCollection
        Implements ICollection

        ''' <summary>
        ''' Results stay in their raw form; wrapping happens in CopyTo and in the enumerator's
        ''' Current, so each access builds new wrapper objects.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

#Region "Collection Methods declarations"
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

        Public ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
            Get
                ' The lock object for this collection is the wrapper itself, not the inner
                ' collection.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(array As System.Array, index As Integer) Implements ICollection.CopyTo
            ' The array first receives raw ManagementObjects, then each slot is replaced with a
            ' wrapper, so the array must be able to hold both types, as an Object() array does.
            ' For example, with index 2 and three results, slots 2, 3 and 4 end up holding
            ' PageFileElementSetting values.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            ' Runs only over the slots filled from index on.
            For i = index To index + ObjectCollection.Count - 1 Step 1
                array.SetValue(New PageFileElementSetting(CType(array.GetValue(i), ManagementObject)), i)
            Next i
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' The inner enumerator is wrapped so that Current hands out PageFileElementSetting
            ' objects instead of raw ManagementObjects.
            Return New PageFileElementSettingEnumerator(ObjectCollection.GetEnumerator())
        End Function
#End Region

        Public Class PageFileElementSettingEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

#Region "Enumerator Methods declarations"
            Public ReadOnly Property Current As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read of Current builds a new wrapper and repeats the class check. Two
                    ' reads at the same position therefore return different wrappers over the same
                    ' ManagementObject.
                    Return New PageFileElementSetting(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' The inner enumerator controls movement; only the value returned by Current
                ' differs from it.
                Return ObjectEnumerator.MoveNext()
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
#End Region

        End Class

    End Class

    '--------------------------------------------------------------------------
    ' Custom serializer to avoid default serialization of embedded value types.
    '--------------------------------------------------------------------------
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        ''' <summary>
        ''' The base converter is looked up once, from the type given to the constructor. Every
        ''' override below except ConvertTo simply forwards to it.
        ''' </summary>
        Private baseConverter As TypeConverter

        Public Sub New(baseType As Type)
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(context As System.ComponentModel.ITypeDescriptorContext, destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(context As System.ComponentModel.ITypeDescriptorContext, dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(context As System.ComponentModel.ITypeDescriptorContext, value As Object, attributeVar As System.Attribute()) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
            ' When a context is supplied and its property reports that the value should not be
            ' serialized, an empty string is returned instead of a conversion. Without a context,
            ' the call is always forwarded to the base converter.
            If Not (context Is Nothing) AndAlso Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid open this object into its members. Each
    ''' member reads its system property from the stored object on every access, so the values track
    ''' that object.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> Public ReadOnly Property [GENUS]() As Integer
            Get
                ' Converting a Nothing value with CType to Integer yields 0, so a missing __GENUS
                ' reads as 0 rather than throwing.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get
                ' As with GENUS, a missing value reads as 0.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [DERIVATION]() As String()
            Get
                ' This is the same ancestor list that CheckIfProperClass scans when __CLASS does
                ' not match.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [PATH]() As String
            Get
                ' This returns the full object path string as WMI reports it in __PATH, which can
                ' differ from the ManagementPath held by the wrapper's Path property.
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
