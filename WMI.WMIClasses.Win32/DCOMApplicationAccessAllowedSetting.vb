' Wraps one WMI instance of the Win32_DCOMApplicationAccessAllowedSetting association class in
' root\CimV2 as a designer-visible component, exposing its two reference keys, Element and
' Setting, as ManagementPath values. The path-based constructors all route into the
' scope/path/options constructor, while the other two accept an existing object; every constructor
' checks the class identity through CheckIfProperClass and then points curObj at the stored
' object, which all property reads go through. The shared GetInstances and CreateInstance methods
' pick a scope in this order: the argument, then the shared StaticScope, then a fresh root\CimV2
' scope. Their results are wrapped in the nested collection, whose enumerator and CopyTo wrap each
' raw ManagementObject when it is reached. An embedded wrapper built from a ManagementBaseObject
' has no scope or path, and committing it does nothing.
Option Strict Off
Option Explicit On
Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom


Public Class DCOMApplicationAccessAllowedSetting
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Built over the same object that curObj holds, so the double-underscore system values come
    ''' from whichever object this wrapper reads.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    ''' <summary>
    ''' Assigned only by the path-based and ManagementObject constructors and stays Nothing for
    ''' embedded wrappers, which is why Scope, Path and CommitObject test isEmbedded before touching
    ''' it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject

    Private AutoCommitProp As Boolean = true

    Private embeddedObj As ManagementBaseObject

    ''' <summary>
    ''' Single read target for ManagementClassName, Element, Setting and LateBoundObject; it refers
    ''' either to PrivateLateBoundObject or to embeddedObj, depending on the constructor.
    ''' </summary>
    Private curObj As ManagementBaseObject

    ''' <summary>
    ''' Set to true only by the ManagementBaseObject constructor; it switches Scope and Path to
    ''' return Nothing and makes CommitObject and the setters do nothing.
    ''' </summary>
    Private isEmbedded As Boolean = false

    ''' <summary>
    ''' Also the namespace that CreateInstance uses when no shared scope has been set.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ''' <summary>
    ''' Fallback returned by ManagementClassName while curObj is unset or has no usable __CLASS
    ''' value, so class checks made during construction compare against this name.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_DCOMApplicationAccessAllowedSetting"

    ' Shared member variable for static scope. By assigning to this property,

    ' the specific scope (\\server\root\directory) to be used by the

    ' objects of this class can be specified.

    Private Shared statMgmtScope As ManagementScope = Nothing

    Public Sub New()
        ' A Nothing path skips the class check entirely, leaving a ManagementObject with no path
        ' that is not bound to any instance.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
        ' Both keys are converted to text by ConstructPath, so passing Nothing for either key
        ' fails there before any object is created.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(DCOMApplicationAccessAllowedSetting.ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(DCOMApplicationAccessAllowedSetting.ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Main constructor; the scope goes straight to ManagementObject, so StaticScope is not used on
    ''' this route.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        If (Not (path) Is Nothing) Then
            ' At this point curObj is still Nothing, so ManagementClassName yields the fixed class
            ' name, and the comparison is against Win32_DCOMApplicationAccessAllowedSetting.
            If (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub

    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        ' The check accepts an object whose __CLASS matches or whose __DERIVATION list names this
        ' class, so instances of subclasses are also wrapped.
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        ' An embedded object is kept only for reading; no ManagementObject is made, so nothing
        ' from this wrapper can be written back or deleted.
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' Reads __CLASS only when the object has a class path; an object with a Nothing or
            ' empty __CLASS still reports the fixed class name.
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"), String)
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' An embedded wrapper has no scope of its own, so it reports Nothing here, and
            ' assigning to Scope on it is silently ignored.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As ManagementScope)
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            Me.AutoCommitProp = value
        End Set
    End Property

    <Browsable(true)> _
    Public Property Path() As ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As ManagementPath)
            ' The new path is checked before it is assigned, so a path naming another class throws
            ' and leaves the old path in place; embedded wrappers ignore the assignment.
            If (Me.isEmbedded = false) Then
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Shared by every instance; only GetInstances and CreateInstance consult it, when they
            ' are called without a scope.
            Return DCOMApplicationAccessAllowedSetting.statMgmtScope
        End Get
        Set(ByVal value As ManagementScope)
            DCOMApplicationAccessAllowedSetting.statMgmtScope = value
        End Set
    End Property

    <Browsable(true), DescriptionAttribute("The Element reference represents the role of the Win32_DCOMApplication"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Element() As ManagementPath
        Get
            ' The reference is held as path text and is re-parsed into a new ManagementPath on
            ' each read; a null reference yields Nothing rather than an empty path.
            If (Not (Me.curObj("Element")) Is Nothing) Then
                Return New ManagementPath(Me.curObj("Element").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property

    <Browsable(true), DescriptionAttribute("The Setting reference represents the role of a user that can access a compon" & _
            "ent grouped under the associated Win32_DCOMApplication"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Setting() As ManagementPath
        Get
            ' Same pattern as Element: each read builds a fresh ManagementPath from the stored
            ' text, and a null reference returns Nothing.
            If (Not (Me.curObj("Setting")) Is Nothing) Then
                Return New ManagementPath(Me.curObj("Setting").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' A path such as root\CimV2:Win32_DCOMApplicationAccessAllowedSetting.Element=... passes
        ' on the class name alone, compared case-insensitively; any other path falls through to
        ' building an object and inspecting its __CLASS and ancestors.
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        Dim ancestors As System.Array
        ' First compares __CLASS case-insensitively with ManagementClassName; if that does not
        ' match, each entry of __DERIVATION is tried, so a match with any ancestor also returns
        ' true.
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ancestors = CType(theObj("__DERIVATION"), System.Array)
            If (Not (ancestors) Is Nothing) Then
                Dim count As Integer = 0
                For count = 0 To (ancestors.Length - 1)
                    If (String.Compare(CType(ancestors.GetValue(count), String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next
            End If
        End If
        Return false
    End Function

    <Browsable(true)> _
    Public Sub CommitObject()
        ' Put writes the object's current property values through its scope; for embedded wrappers
        ' the call does nothing because there is no ManagementObject to write.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub

    ''' <summary>
    ''' Both keys are required because ToString is called on each. For key paths whose text is E
    ''' and S, this returns the class path with Element and Setting set to E and S, each in
    ''' double quotes with any backslashes and double quotes inside escaped by a backslash.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath) As String
        Dim strPath As String
        strPath = "root\CimV2:Win32_DCOMApplicationAccessAllowedSetting"
        ' Backslashes are doubled before quotes are escaped, so the backslash added in front of a
        ' quote is not doubled again; for example, the key text a\b"c becomes "a\\b\"c".
        strPath = (strPath & (".Element=" & _
                    """" & keyElement.ToString.Replace("\", "\\").Replace("""", "\""") & """"))
        strPath = (strPath & (",Setting=" & _
                    """" & keySetting.ToString.Replace("\", "\\").Replace("""", "\""") & """"))
        Return strPath
    End Function

    Public Shared Function GetInstances() As DCOMApplicationAccessAllowedSettingCollection
        ' With no condition and no property list, this route lists every instance of the class
        ' rather than running a query.
        Return DCOMApplicationAccessAllowedSetting.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As DCOMApplicationAccessAllowedSettingCollection
        Return DCOMApplicationAccessAllowedSetting.GetInstances(CType(Nothing, ManagementScope), condition, CType(Nothing, String()))
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As DCOMApplicationAccessAllowedSettingCollection
        Return DCOMApplicationAccessAllowedSetting.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, String), selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As DCOMApplicationAccessAllowedSettingCollection
        Return DCOMApplicationAccessAllowedSetting.GetInstances(CType(Nothing, ManagementScope), condition, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As DCOMApplicationAccessAllowedSettingCollection
        ' Scope precedence: the caller's scope, then StaticScope, then a new scope pointed at
        ' root\CimV2; StaticScope is used by reference, so later changes to it affect these
        ' queries too.
        If (mgmtScope Is Nothing) Then
            If (DCOMApplicationAccessAllowedSetting.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = DCOMApplicationAccessAllowedSetting.statMgmtScope
            End If
        End If
        Dim PathObj As New ManagementPath
        PathObj.ClassName = "Win32_DCOMApplicationAccessAllowedSetting"
        PathObj.NamespacePath = "root\CimV2"
        Dim classObj As New ManagementClass(mgmtScope, PathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' Default options ask for locatable results, so each returned object carries path
            ' information that the wrapper's Path, CommitObject and Delete depend on.
            enumOptions.EnsureLocatable = true
        End If
        ' The raw result is handed to the collection wrapper unchanged; conversion into wrappers
        ' happens per item during enumeration or CopyTo.
        Return New DCOMApplicationAccessAllowedSettingCollection(classObj.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As DCOMApplicationAccessAllowedSettingCollection
        Return DCOMApplicationAccessAllowedSetting.GetInstances(mgmtScope, condition, CType(Nothing, String()))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As DCOMApplicationAccessAllowedSettingCollection
        Return DCOMApplicationAccessAllowedSetting.GetInstances(mgmtScope, CType(Nothing, String), selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As DCOMApplicationAccessAllowedSettingCollection
        If (mgmtScope Is Nothing) Then
            If (DCOMApplicationAccessAllowedSetting.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = DCOMApplicationAccessAllowedSetting.statMgmtScope
            End If
        End If
        ' The SelectQuery turns condition into the WHERE clause and selectedProperties into the
        ' column list; Nothing for either means no filter or all properties.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_DCOMApplicationAccessAllowedSetting", condition, selectedProperties))
        ' Unlike the enumeration overload, this one always builds its own options, so callers
        ' cannot supply EnumerationOptions here.
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New DCOMApplicationAccessAllowedSettingCollection(ObjectSearcher.Get)
    End Function

    <Browsable(true)> _
    Public Shared Function CreateInstance() As DCOMApplicationAccessAllowedSetting
        Dim mgmtScope As ManagementScope = Nothing
        ' Same scope fallback as GetInstances, except that no caller scope is accepted.
        If (DCOMApplicationAccessAllowedSetting.statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = DCOMApplicationAccessAllowedSetting.CreatedWmiNamespace
        Else
            mgmtScope = DCOMApplicationAccessAllowedSetting.statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(DCOMApplicationAccessAllowedSetting.CreatedClassName)
        ' ManagementClass.CreateInstance yields a ManagementObject, so the non-embedded
        ' constructor is chosen and the new, unsaved instance exists on the server only after
        ' CommitObject.
        Return New DCOMApplicationAccessAllowedSetting(New ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance)
    End Function

    <Browsable(true)> _
    Public Sub Delete()
        ' Deletes the instance named by the wrapped object's path.
        Me.PrivateLateBoundObject.Delete
    End Sub

    ''' <summary>
    ''' Presents a ManagementObjectCollection as items of the outer wrapper type; the raw objects
    ''' stay in the library collection until they are reached.
    ''' </summary>
    Public Class DCOMApplicationAccessAllowedSettingCollection
        Implements ICollection

        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property

        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property

        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns the wrapper itself as the lock object rather than forwarding the inner
                ' collection's root.
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' After the library copies the raw objects, each copied slot is replaced with a wrapper
        ''' of this class.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            Dim nCtr As Integer
            ' The target array must accept wrapper values, such as an Object array, because each
            ' slot filled by the library is overwritten with a wrapper; for example, index 2 with
            ' a count of 3 rewrites slots 2, 3 and 4.
            Me.ObjectCollection.CopyTo(array, index)
            nCtr = index
            Do While (nCtr < (index + Me.ObjectCollection.Count))
                array.SetValue(New DCOMApplicationAccessAllowedSetting(CType(array.GetValue(nCtr), ManagementObject)), nCtr)
                nCtr = (nCtr + 1)
            Loop
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Wraps the library enumerator so callers see wrappers rather than raw
            ' ManagementObject values.
            Return New DCOMApplicationAccessAllowedSettingEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function

        Public Class DCOMApplicationAccessAllowedSettingEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads at the same
                    ' position give distinct wrappers over the same ManagementObject.
                    Return New DCOMApplicationAccessAllowedSetting(CType(Me.ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Movement and reset are passed straight to the library enumerator, so its
                ' position rules apply unchanged.
                Return Me.ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Type converter that forwards every operation to the converter registered for the type given
    ''' to its constructor, differing only in ConvertTo.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' The delegate converter is resolved once, at construction, from TypeDescriptor for
            ' the given type.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overloads Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overloads Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overloads Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function

        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If (Not (context) Is Nothing) Then
                ' When a context is present and its descriptor reports that the value should not
                ' be serialized, an empty string is returned instead of the converted value;
                ' without a context the base converter is always used.
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
                    Return ""
                End If
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(true)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType of a missing value to Integer gives 0 in Visual Basic, so an absent
                ' __GENUS reads as 0 rather than failing.
                Return CType(Me.PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' An absent __PROPERTY_COUNT likewise reads as 0 through the Integer conversion.
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The ancestor list is cast to a string array, the same value that
                ' CheckIfProperClass scans when matching by class.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
