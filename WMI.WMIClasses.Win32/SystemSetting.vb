' Wraps one Win32_SystemSetting instance from the root\CimV2 WMI namespace as a Component,
' exposing its two reference keys, Element and Setting, as ManagementPath properties. A wrapper
' holds either a live ManagementObject, built from a scope, path and options or passed in, or an
' embedded ManagementBaseObject. curObj points at whichever one is in use, and isEmbedded decides
' whether Scope, Path, Put and Delete act on the live object. The Element and Setting setters
' write into curObj and call Put at once while AutoCommit is true; otherwise CommitObject writes
' the changes. The shared GetInstances and CreateInstance methods take the scope argument first,
' then the shared StaticScope, then a new root\CimV2 scope, and SystemSettingCollection wraps each
' returned ManagementObject only when it is read.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

''' <summary>
''' Inheriting Component lets the wrapper sit on a designer surface. The Browsable and
''' DesignerSerializationVisibility attributes below decide which members the property grid shows
''' and keep them out of generated designer code.
''' </summary>
Public Class SystemSetting
    Inherits System.ComponentModel.Component

    'Private variable to hold the embedded property representing 
    '	Management path of the WMI object
    Private PrivateSystemProperties As ManagementSystemProperties

    'Private variable to hold the embedded WMI object
    Private PrivateLateBoundObject As System.Management.ManagementObject

    'Private variable to hold the "automatic commit" behavior flag
    Private AutoCommitProp As Boolean = True

    'Private variable to hold the embedded object
    Private embeddedObj As ManagementBaseObject

    'Private variable to hold the object currently in use
    Private curObj As ManagementBaseObject

    'Flag indicating if the object wraps an embedded WMI object
    Private isEmbedded As Boolean = False

    ''' <summary>
    ''' ManagementClassName falls back to this namespace and class pair, and CreateInstance uses it;
    ''' the other shared methods repeat the same literals inline.
    ''' </summary>
    Shared CreatedWmiNamespace As String = "root\CimV2"
    Shared CreatedClassName As String = "Win32_SystemSetting"

    'Private variable to hold the scope
    Shared statMgmtScope As System.Management.ManagementScope = Nothing

    ''' <summary>
    ''' The path is Nothing, so the class check is skipped and the ManagementObject starts with no
    ''' path; it can be bound later through the Path setter.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' ConstructPath builds a keyed path from the two references. Because that path names
    ''' Win32_SystemSetting, the class check in the main constructor passes on the path text alone.
    ''' </summary>
    Public Sub New(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Every path-based overload ends here; mgmtScope and getOptions may be Nothing and are handed
    ''' to ManagementObject unchanged.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        ' The check runs only for a non-null path and happens before curObj is set, so
        ' ManagementClassName yields Win32_SystemSetting. Example: the path
        ' root\CimV2:Win32_SystemSetting.Element="A",Setting="B" has the class name
        ' Win32_SystemSetting and matches without a query; a path with another class name makes
        ' CheckIfProperClass fetch the object to inspect it.
        If (Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Accepts an existing live object whose __CLASS or __DERIVATION contains Win32_SystemSetting.
    ''' The wrapper is not embedded, so Scope, Path and Put act on this object.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Embedded mode: PrivateLateBoundObject stays Nothing, Scope and Path return Nothing, their
    ''' setters and CommitObject do nothing, and edits stay inside the wrapped object.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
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

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property OriginatingNamespace() As String
        Get
            OriginatingNamespace = "root\CimV2"
        End Get
    End Property

    ''' <summary>
    ''' Used as the name that CheckIfProperClass must match. During construction curObj is Nothing
    ''' and the constant is returned. Afterwards it reports the wrapped object's own __CLASS, which
    ''' may be a derived class, so later Path checks compare against that name. An empty or missing
    ''' __CLASS falls back to the constant.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            If Not (curObj Is Nothing) Then
                If Not (curObj.ClassPath Is Nothing) Then
                    strRet = CStr(curObj("__CLASS"))
                    If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            ManagementClassName = strRet
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            SystemProperties = PrivateSystemProperties
        End Get
    End Property

    ''' <summary>
    ''' Gives direct access to the wrapped object, embedded or live, for properties this wrapper
    ''' does not expose.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            LateBoundObject = curObj
        End Get
    End Property

    ''' <summary>
    ''' Only a live object has a scope; in embedded mode the getter returns Nothing and the setter
    ''' ignores the value.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Property Scope() As System.Management.ManagementScope
        Get
            If isEmbedded = False Then
                Scope = PrivateLateBoundObject.Scope
            Else
                Scope = Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            If isEmbedded = False Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' True by default, so every Element or Setting assignment writes to WMI straight away; set it
    ''' to False to batch changes and then call CommitObject.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Property AutoCommit() As Boolean
        Get
            AutoCommit = AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = Value
        End Set
    End Property

    ''' <summary>
    ''' In embedded mode the getter returns Nothing and an assigned path is silently ignored.
    ''' </summary>
    <Browsable(True)> Property Path() As System.Management.ManagementPath
        Get
            If isEmbedded = False Then
                Path = PrivateLateBoundObject.Path
            Else
                Path = Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementPath)
            If isEmbedded = False Then
                ' The check uses the default scope and options, not the object's current Scope. A
                ' path naming a different class makes CheckIfProperClass fetch that object and
                ' accept it only if its derivation includes the current class name.
                If (CheckIfProperClass(Nothing, Value, Nothing) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                Else
                    PrivateLateBoundObject.Path = Value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shared by all instances. GetInstances and CreateInstance use it when no scope is passed; the
    ''' constructors do not, and pass their own scope argument, which may be Nothing.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Shared Property StaticScope() As System.Management.ManagementScope
        Get
            StaticScope = statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    ''' <summary>
    ''' The reference is stored as path text. Each get parses it into a new ManagementPath, so
    ''' changing the returned path does not change the object.
    ''' </summary>
    <Browsable(True), Description("The Element reference represents the properties of a computer system where this setting can be applied."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Property [Element]() As System.Management.ManagementPath
        Get
            If Not (curObj("Element") Is Nothing) Then
                [Element] = New System.Management.ManagementPath(curObj("Element").ToString())
            Else
                [Element] = Nothing
            End If

        End Get
        Set(ByVal Value As System.Management.ManagementPath)
            ' The path's text is stored. For a live object with AutoCommit on, Put writes the
            ' whole object back to WMI inside the setter, so WMI errors surface here.
            curObj("Element") = Value.Path
            If (Not (isEmbedded) AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(True), Description("The Setting reference represents the properties of the setting that can be applied to the computer system."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Property Setting() As System.Management.ManagementPath
        Get
            If Not (curObj("Setting") Is Nothing) Then
                ' Same handling as Element: the stored reference text is parsed into a new
                ' ManagementPath on each read.
                Setting = New System.Management.ManagementPath(curObj("Setting").ToString())
            Else
                Setting = Nothing
            End If

        End Get
        Set(ByVal Value As System.Management.ManagementPath)
            ' As with Element, a live object with AutoCommit on is written back with Put at once.
            curObj("Setting") = Value.Path
            If (Not (isEmbedded) AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property
    'No Enum(s), Qualifier(s), or Method(s) for this class

    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' The path text is checked first, case-insensitively and with the invariant culture, which
        ' avoids a WMI query when the path already names the class.
        If (Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
            CheckIfProperClass = True
        Else
            ' Otherwise a temporary ManagementObject is built for the same scope, path and
            ' options. Reading its system properties in the other overload fetches it from WMI;
            ' the temporary object is then dropped.
            CheckIfProperClass = CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' An exact class match, ignoring case, succeeds at once.
        If (Not (theObj) Is Nothing) AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
            CheckIfProperClass = True
        Else
            ' __DERIVATION lists the ancestor classes. Example: an instance of a class derived
            ' from Win32_SystemSetting has its own name in __CLASS, but this list contains
            ' Win32_SystemSetting, so the loop returns True.
            Dim classes As Array = CType(theObj("__DERIVATION"), Array)
            If Not (classes Is Nothing) Then
                Dim iIdx As Integer = 0
                For iIdx = 0 To classes.Length - 1
                    If String.Compare(CStr(classes.GetValue(iIdx)), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0 Then
                        CheckIfProperClass = True
                        Exit Function
                    End If
                Next iIdx
            End If
            ' Reached when neither __CLASS nor any ancestor matches, or when the object has no
            ' __DERIVATION array.
            CheckIfProperClass = False
        End If
    End Function

    ''' <summary>
    ''' Writes pending changes with Put when AutoCommit is off. For an embedded wrapper it does
    ''' nothing, because there is no live object to store.
    ''' </summary>
    <Browsable(True)> Public Sub CommitObject()
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' The namespace and class in the result are fixed, so any path built here passes the text-only
    ''' class check.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_SystemSetting"
        ' Example: keyElement "A" and keySetting "B" give
        ' root\CimV2:Win32_SystemSetting.Element="A",Setting="B". Both keys are inserted as their
        ' ToString text in double quotes, with backslashes and quotes escaped, and neither
        ' argument may be Nothing.
        strPath = String.Concat(strPath, ".", "Element", "=""", keyElement.ToString().Replace("\", "\\").Replace("""", "\"""), """")
        strPath = String.Concat(strPath, ",", "Setting", "=""", keySetting.ToString().Replace("\", "\\").Replace("""", "\"""), """")
        Return strPath
    End Function

    ''' <summary>
    ''' With no scope and no options the instances are enumerated through the class object, not
    ''' through a query.
    ''' </summary>
    Public Overloads Shared Function GetInstances() As SystemSettingCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Overloads Shared Function GetInstances(ByVal condition As String) As SystemSettingCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As SystemSettingCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemSettingCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    ''' <summary>
    ''' Scope order: the argument, then StaticScope, then a new scope on root\CimV2. The class path
    ''' is always root\CimV2:Win32_SystemSetting.
    ''' </summary>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As EnumerationOptions) As SystemSettingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath()
        pathObj.ClassName = "Win32_SystemSetting"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Default options set EnsureLocatable so that each returned object carries a path that
        ' Put, Delete and the Path property can use. Options passed by the caller are used as
        ' given.
        If enumOptions Is Nothing Then
            enumOptions = New EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If

        Return New SystemSettingCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As SystemSettingCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As SystemSettingCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    ''' <summary>
    ''' A Nothing condition selects every instance, and Nothing selectedProperties returns all
    ''' properties. This overload always sets EnsureLocatable itself and takes no caller options.
    ''' </summary>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemSettingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery combines the class name, the condition as its WHERE text and the property
        ' list into a WQL select, and the searcher runs it against the resolved scope.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_SystemSetting", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions()
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New SystemSettingCollection(ObjectSearcher.Get())
    End Function

    ''' <summary>
    ''' Creates a new local instance with no stored counterpart. ManagementClass.CreateInstance
    ''' returns a ManagementObject, so the live, non-embedded constructor is chosen. The instance is
    ''' written to WMI only when Put runs, through a setter with AutoCommit on or through
    ''' CommitObject.
    ''' </summary>
    <Browsable(True)> Public Shared Function CreateInstance() As SystemSetting
        Dim mgmtScope As ManagementScope = Nothing

        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If

        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        CreateInstance = New SystemSetting(tmpMgmtClass.CreateInstance())
    End Function

    ''' <summary>
    ''' Removes the instance from WMI through the live object's path.
    ''' </summary>
    <Browsable(True)> Public Sub Delete()
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' Wraps a ManagementObjectCollection without copying it; each element becomes a SystemSetting
    ''' only when it is enumerated or copied out.
    ''' </summary>
    Public Class SystemSettingCollection
        Implements ICollection

        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New()
            ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Count = ObjectCollection.Count
            End Get
        End Property

        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                IsSynchronized = ObjectCollection.IsSynchronized
            End Get
        End Property

        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns the wrapper itself, not the inner collection's sync root, so locking on
                ' it does not lock the inner collection.
                SyncRoot = Me
            End Get
        End Property

        ''' <summary>
        ''' The raw ManagementObjects are copied first and then each copied slot is replaced by a wrapper.
        ''' The array must therefore accept both types, e.g. an Object array.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            ' Walks the same slots the raw copy filled. Example: index 2 with Count 3 replaces
            ' slots 2, 3 and 4 with wrappers.
            For i = index To index + ObjectCollection.Count - 1
                array.SetValue(New SystemSetting(CType(array.GetValue(i), ManagementObject)), i)
            Next i
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Wrapping the inner enumerator keeps enumeration lazy; no SystemSetting exists until
            ' Current is read.
            GetEnumerator = New SystemSettingEnumerator(ObjectCollection.GetEnumerator())
        End Function

        Public Class SystemSettingEnumerator
            Implements IEnumerator
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New()
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Each read builds a new wrapper, so two reads at the same position give two
                    ' distinct SystemSetting objects over one ManagementObject.
                    Current = New SystemSetting(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                MoveNext = ObjectEnumerator.MoveNext()
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Forwards every TypeConverter call to the default converter for the type passed to the
    ''' constructor; only ConvertTo adds behaviour of its own.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            MyBase.New()
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            CanConvertFrom = baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            CanConvertTo = baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            ConvertFrom = baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            CreateInstance = baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            GetCreateInstanceSupported = baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
            GetProperties = baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            GetPropertiesSupported = baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            GetStandardValues = baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            GetStandardValuesExclusive = baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            GetStandardValuesSupported = baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When a context is given and its property descriptor reports that the value should
            ' not be serialized, an empty string is returned instead of the converted value, so
            ' the property shows as blank.
            If (Not (context) Is Nothing) _
                    AndAlso Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
                Return ""
            End If
            ConvertTo = baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' A read-only view of the WMI system properties, the double-underscore names, of the object
    ''' passed in. Each getter reads from that object on every call with no caching, and
    ''' ExpandableObjectConverter lets a property grid expand it under SystemProperties.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> ReadOnly Property GENUS() As Integer
            Get
                ' __GENUS is numeric and is converted with CInt; the object must carry the
                ' property for the conversion to work.
                GENUS = CInt(PrivateLateBoundObject("__GENUS"))
            End Get
        End Property


        <Browsable(True)> ReadOnly Property [CLASS]() As String
            Get
                [CLASS] = CStr(PrivateLateBoundObject("__CLASS"))
            End Get
        End Property


        <Browsable(True)> ReadOnly Property SUPERCLASS() As String
            Get
                SUPERCLASS = CStr(PrivateLateBoundObject("__SUPERCLASS"))
            End Get
        End Property


        <Browsable(True)> ReadOnly Property DYNASTY() As String
            Get
                DYNASTY = CStr(PrivateLateBoundObject("__DYNASTY"))
            End Get
        End Property


        <Browsable(True)> ReadOnly Property RELPATH() As String
            Get
                ' __RELPATH holds the class name and key values without server or namespace; PATH
                ' below holds the full path.
                RELPATH = CStr(PrivateLateBoundObject("__RELPATH"))
            End Get
        End Property


        <Browsable(True)> ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                PROPERTY_COUNT = CInt(PrivateLateBoundObject("__PROPERTY_COUNT"))
            End Get
        End Property


        <Browsable(True)> ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION is cast directly to a string array of ancestor class names, nearest
                ' parent first, as WMI orders it.
                DERIVATION = CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property


        <Browsable(True)> ReadOnly Property [SERVER]() As String
            Get
                [SERVER] = CStr(PrivateLateBoundObject("__SERVER"))
            End Get
        End Property


        <Browsable(True)> ReadOnly Property [NAMESPACE]() As String
            Get
                [NAMESPACE] = CStr(PrivateLateBoundObject("__NAMESPACE"))
            End Get
        End Property


        <Browsable(True)> ReadOnly Property PATH() As String
            Get
                PATH = CStr(PrivateLateBoundObject("__PATH"))
            End Get
        End Property

    End Class


End Class
