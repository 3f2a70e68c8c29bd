' Wraps one WMI instance of Win32_ProgramGroupContents in root\CimV2 as a designer-visible
' component. It holds either a live ManagementObject bound to a scope and path or an embedded
' ManagementBaseObject, and curObj points at whichever one is active so the class name and the two
' association keys are read from it. The constructors and the Path setter accept an object only
' when its class name, or a class in its __DERIVATION list, matches. The shared GetInstances
' overloads and CreateInstance pick a scope from the argument, then the shared StaticScope, then a
' fresh root\CimV2 scope. The nested collection and enumerator wrap each returned ManagementObject
' in this type only when it is read, and ManagementSystemProperties exposes the double-underscore
' system properties of the same object.
Option Strict Off
Option Explicit On

Imports System
Imports System.Management
Imports System.ComponentModel
Imports System.Collections
Imports System.Globalization

Public Class ProgramGroupContents
    Inherits Component

    ''' <summary>
    ''' Set by every constructor to a wrapper over the same object that curObj refers to, so
    ''' SystemProperties and the typed key properties always describe one instance.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    ''' <summary>
    ''' Assigned only by the path-based and ManagementObject constructors; Scope, Path and
    ''' CommitObject use it only while isEmbedded is False.
    ''' </summary>
    Private PrivateLateBoundObject As Management.ManagementObject

    ''' <summary>
    ''' Backing value for AutoCommit, True by default.
    ''' </summary>
    Private AutoCommitProp As Boolean = True

    Private embeddedObj As Management.ManagementBaseObject

    ''' <summary>
    ''' The object currently wrapped: the late-bound object for path-based or ManagementObject
    ''' construction, or embeddedObj after the ManagementBaseObject constructor.
    ''' </summary>
    Private curObj As Management.ManagementBaseObject

    ''' <summary>
    ''' Becomes True only in the ManagementBaseObject constructor; while it is True, Scope and Path
    ''' return Nothing and their setters and CommitObject do nothing.
    ''' </summary>
    Private isEmbedded As Boolean = False

    'The Namespace the WMI class is created under: root\CimV2
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    'The full WMI class name of the WMI class that is created: Win32_ProgramGroupContents
    Private Shared CreatedClassName As String = "Win32_ProgramGroupContents"

    'The static scope of the WMI class. Initialized to Nothing
    Private Shared statMgmtScope As Management.ManagementScope = Nothing

    ''' <summary>
    ''' All three arguments are Nothing, so the class check is skipped because path is Nothing, and
    ''' an unbound ManagementObject is created.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, Management.ManagementScope), CType(Nothing, Management.ManagementPath), CType(Nothing, Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Creates a new instance of the WMI class.
    ''' </summary>
    ''' <param name="keyGroupComponent">Key value GroupComponent of type System.Management.ManagementPath.</param>
    ''' <param name="keyPartComponent">Key value PartComponent of type System.Management.ManagementPath.</param>
    Public Sub New(ByVal keyGroupComponent As Management.ManagementPath, ByVal keyPartComponent As Management.ManagementPath)
        ' The key path names Win32_ProgramGroupContents, so the class check in the main
        ' constructor passes on the class name alone without reading from WMI.
        Me.New(CType(Nothing, Management.ManagementScope), New Management.ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Creates a new instance of the WMI class.
    ''' </summary>
    ''' <param name="mgmtScope">The scope value for the object to be created. Can be null. Must be a System.Management.ManagementScope object.</param>
    ''' <param name="keyGroupComponent">Key value GroupComponent of type System.Management.ManagementPath.</param>
    ''' <param name="keyPartComponent">Key value PartComponent of type System.Management.ManagementPath.</param>
    Public Sub New(ByVal mgmtScope As Management.ManagementScope, ByVal keyGroupComponent As Management.ManagementPath, ByVal keyPartComponent As Management.ManagementPath)
        ' Same as the two-key overload, but the object is bound in the given scope instead of the
        ' default one.
        Me.New(mgmtScope, New Management.ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Creates a new instance of the WMI class.
    ''' </summary>
    ''' <param name="path">The path that points to the instance of the WMI class on the WMI server.</param>
    ''' <param name="getOptions">The options for retrieving the instance information.</param>
    Public Sub New(ByVal path As Management.ManagementPath, ByVal getOptions As Management.ObjectGetOptions)
        Me.New(CType(Nothing, Management.ManagementScope), path, getOptions)
    End Sub

    ''' <summary>
    ''' Creates a new instance of the WMI class.
    ''' </summary>
    ''' <param name="mgmtScope">The scope in which the wmi object is searched for.</param>
    ''' <param name="path">The path that points to the instance of the WMI class on the WMI server.</param>
    Public Sub New(ByVal mgmtScope As Management.ManagementScope, ByVal path As Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Creates a new instance of the WMI class
    ''' </summary>
    ''' <param name="path">The path that point to the instance of the WMI class on the WMI server.</param>
    Public Sub New(ByVal path As Management.ManagementPath)
        ' A Nothing scope and Nothing options are passed straight on to the ManagementObject
        ' constructor.
        Me.New(CType(Nothing, Management.ManagementScope), path, CType(Nothing, Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Creates a new instance of the WMI class
    ''' </summary>
    ''' <param name="mgmtScope">The scope in which the wmi object is searched for.</param>
    ''' <param name="path">The path that points to the instance of the WMI class on the WMI server.</param>
    ''' <param name="getOptions">The options for retrieving the instance information</param>
    Public Sub New(ByVal mgmtScope As Management.ManagementScope, ByVal path As Management.ManagementPath, ByVal getOptions As Management.ObjectGetOptions)
        MyBase.New()
        ' A Nothing path skips the check entirely. Otherwise the path's class name is compared
        ' first. Only when it differs is a ManagementObject bound to read __CLASS and
        ' __DERIVATION, which needs a round trip to WMI.
        If ((Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' Pointing curObj at the same object makes ManagementClassName, GroupComponent and
        ' PartComponent read live values from it.
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' A ManagementObject argument resolves to this overload rather than the ManagementBaseObject
    ''' one, so objects from CreateInstance, the collection and the enumerator keep Path, Scope and
    ''' Put.
    ''' </summary>
    Public Sub New(ByVal theObject As Management.ManagementObject)
        MyBase.New()
        ' Accepts the object when __CLASS or any entry of __DERIVATION equals the class name,
        ' ignoring case; anything else throws ArgumentException.
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Takes a bare ManagementBaseObject, such as an embedded property value, that has no scope or
    ''' path of its own; it is kept in embeddedObj and PrivateLateBoundObject stays Nothing.
    ''' </summary>
    Public Sub New(ByVal theObject As Management.ManagementBaseObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns the fixed namespace, whatever namespace the wrapped object actually lives
            ' in.
            Return "root\CimV2"
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to CreatedClassName when curObj is Nothing, has no ClassPath, or has an
            ' empty __CLASS. For a bound instance it returns the object's own class, which may be
            ' a subclass name.
            Dim strRet As String = CreatedClassName
            If ((Not (curObj) Is Nothing)) Then
                If ((Not (curObj.ClassPath) Is Nothing)) Then
                    strRet = CType(curObj("__CLASS"), String)
                    If ((strRet Is Nothing) _
                                OrElse (strRet = System.String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' Wrapper built in the constructor; its properties read the wrapped object each time
            ' they are accessed.
            Return PrivateSystemProperties
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As Management.ManagementBaseObject
        Get
            ' Returns the embedded object or the late-bound one, whichever is in use.
            Return curObj
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As Management.ManagementScope
        Get
            If (isEmbedded = False) Then
                ' Only reachable for non-embedded instances, where PrivateLateBoundObject is set.
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Management.ManagementScope)
            ' For embedded objects the assignment is silently ignored.
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            ' Only stores the flag; the typed properties here are read-only, and changes are
            ' written only when CommitObject calls Put.
            AutoCommitProp = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property Path() As Management.ManagementPath
        Get
            ' Embedded objects have no path of their own, so Nothing is returned for them.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Management.ManagementPath)
            If (isEmbedded = False) Then
                ' The check uses the default scope and options. A path naming another class is
                ' bound and inspected through __CLASS and __DERIVATION, so a path to a subclass
                ' instance is accepted.
                If ((CheckIfProperClass((CType(Nothing, Management.ManagementScope)), value, (CType(Nothing, Management.ObjectGetOptions))) <> True)) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                ' Rebinding the path makes later reads of curObj come from the instance at the new
                ' path.
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As Management.ManagementScope
        Get
            ' Shared by all instances. GetInstances uses it when no scope is passed, and
            ' CreateInstance always uses it when it is set.
            Return statMgmtScope
        End Get
        Set(ByVal value As Management.ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    ''' <summary>
    ''' The GroupComponent reference represents the Win32_LogicalProgramGroup that contains the logical program group for this association.
    ''' </summary>
    <Description("The GroupComponent reference represents the Win32_LogicalProgramGroup that contains the logical program group for this association."), _
     Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupComponent() As Management.ManagementPath
        Get
            ' The reference is held as an object path string and parsed into a new ManagementPath
            ' on each read. Nothing is returned when the property has no value.
            If ((Not (curObj.Item("GroupComponent")) Is Nothing)) Then
                Return New Management.ManagementPath(curObj.Item("GroupComponent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' The PartComponent reference represents the Win32_ProgramGroupOrItem containing a start menu group or item for this association
    ''' </summary>
    <Description("The PartComponent reference represents the Win32_ProgramGroupOrItem containing a start menu group or item for this association"), _
     Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PartComponent() As Management.ManagementPath
        Get
            ' Parsed the same way as GroupComponent; a Nothing value gives Nothing.
            If ((Not (curObj.Item("PartComponent")) Is Nothing)) Then
                Return New Management.ManagementPath(curObj.Item("PartComponent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' The cheap name comparison on the path comes first; the fallback binds a ManagementObject and
    ''' checks its __CLASS and __DERIVATION.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As Management.ManagementScope, ByVal path As Management.ManagementPath, ByVal OptionsParam As Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' Also accepts subclasses. An object whose __CLASS is another name but whose __DERIVATION
    ''' array contains Win32_ProgramGroupContents passes in the loop below.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' Reached only when __CLASS did not match; each entry of the ancestor list is compared
            ' in turn with the same case-insensitive rule.
            Dim sysPropClassAry As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If ((Not (sysPropClassAry) Is Nothing)) Then
                Dim i As Integer = 0
                For i = 0 To sysPropClassAry.Length - 1
                    If (String.Compare(CType(sysPropClassAry.GetValue(i), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next i
            End If
        End If
        ' Neither __CLASS nor any ancestor matched, or __DERIVATION was Nothing.
        Return False
    End Function

    <Browsable(True)> _
    Public Sub CommitObject()
        ' Writes the late-bound object back to WMI with Put; for embedded objects nothing is
        ' written.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared Function ConstructPath(ByVal keyGroupComponent As Management.ManagementPath, ByVal keyPartComponent As Management.ManagementPath) As String
        ' Keys are appended as their ToString text, quoted, with backslashes and quotes escaped.
        ' Keys A and B give
        ' "root\CimV2:Win32_ProgramGroupContents.GroupComponent="A",PartComponent="B"". A Nothing
        ' key throws on ToString.
        Dim strPath As String = "root\CimV2:Win32_ProgramGroupContents"
        ' Backslashes are doubled before quotes are escaped, so the backslash added for a quote is
        ' not doubled again. Key text a"b becomes a\"b, while the reverse order would give a\\"b.
        strPath = (strPath + ".GroupComponent=""" + keyGroupComponent.ToString().Replace("\", "\\").Replace("""", "\""") + """")
        strPath = (strPath + (",PartComponent=""" + keyPartComponent.ToString().Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function

    ''' <summary>
    ''' Uses the scope and options overload with both Nothing, which lists every instance of the
    ''' class through ManagementClass.
    ''' </summary>
    Public Shared Overloads Function GetInstances() As ProgramGroupContentsCollection
        Return GetInstances(CType(Nothing, Management.ManagementScope), CType(Nothing, Management.EnumerationOptions))
    End Function

    ''' <summary>
    ''' Only a WHERE condition is given, so the query overload is used with the fallback scope and
    ''' all properties.
    ''' </summary>
    Public Shared Overloads Function GetInstances(ByVal condition As String) As ProgramGroupContentsCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Overloads Function GetInstances(ByVal selectedProperties() As String) As ProgramGroupContentsCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Overloads Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ProgramGroupContentsCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    ''' <summary>
    ''' A Nothing scope resolves to StaticScope when it is set, otherwise to a new scope on
    ''' root\CimV2. The scope argument itself is only reassigned locally.
    ''' </summary>
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As Management.ManagementScope, ByVal enumOptions As Management.EnumerationOptions) As ProgramGroupContentsCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ManPath As New Management.ManagementPath
        ManPath.ClassName = CreatedClassName
        ' The namespace is also set on the class path, next to the namespace held by the scope.
        ManPath.NamespacePath = CreatedWmiNamespace
        Dim ClassInst As New Management.ManagementClass(mgmtScope, ManPath, Nothing)
        ' Caller-supplied options are used as given. Only the default sets EnsureLocatable, which
        ' makes WMI return __PATH, __RELPATH and __SERVER for each object.
        If (enumOptions Is Nothing) Then
            enumOptions = New Management.EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        ' The WMI result collection is wrapped as it is; each item becomes a ProgramGroupContents
        ' only when it is enumerated or copied.
        Return New ProgramGroupContentsCollection(ClassInst.GetInstances(enumOptions))
    End Function

    Public Shared Overloads Function GetInstances(ByVal mgmtScope As Management.ManagementScope, ByVal condition As String) As ProgramGroupContentsCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Overloads Function GetInstances(ByVal mgmtScope As Management.ManagementScope, ByVal selectedProperties() As String) As ProgramGroupContentsCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    ''' <summary>
    ''' Builds a SelectQuery from the class name, the WHERE condition and the property list. A
    ''' Nothing condition adds no WHERE clause, and a Nothing list selects all properties.
    ''' </summary>
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ProgramGroupContentsCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As New Management.ManagementObjectSearcher(mgmtScope, New Management.SelectQuery(CreatedClassName, condition, selectedProperties))
        ' Unlike the scope and options overload, this one accepts no caller options and always
        ' enumerates with EnsureLocatable set.
        Dim enumOptions As New Management.EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New ProgramGroupContentsCollection(ObjectSearcher.Get)
    End Function

    <Browsable(True)> _
    Public Shared Function CreateInstance() As ProgramGroupContents
        ' Takes no scope argument: StaticScope is used when it is set, otherwise a new root\CimV2
        ' scope.
        Dim mgmtScope As Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' The path holds only the class name, so the namespace comes from the scope.
        Dim ManPath As New Management.ManagementPath(CreatedClassName)
        Dim ClassInst As New Management.ManagementClass(mgmtScope, ManPath, Nothing)
        ' ManagementClass.CreateInstance returns a new ManagementObject that WMI does not hold
        ' yet; it reaches WMI only when CommitObject calls Put. Being a ManagementObject, it goes
        ' to the non-embedded constructor.
        Return New ProgramGroupContents(ClassInst.CreateInstance)
    End Function

    <Browsable(True)> _
    Public Sub Delete()
        ' Removes the bound instance from WMI through the late-bound object.
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' Read-only ICollection view over a ManagementObjectCollection that hands out
    ''' ProgramGroupContents wrappers instead of raw ManagementObjects.
    ''' </summary>
    Public Class ProgramGroupContentsCollection
        Implements ICollection

        Private ObjectCollection As Management.ManagementObjectCollection

        Public Sub New(ByVal objCollection As Management.ManagementObjectCollection)
            MyBase.New()
            Me.ObjectCollection = objCollection
        End Sub

        ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property

        ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property

        ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the wrapper itself, not the SyncRoot of the inner collection.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The raw ManagementObjects are copied first, then each slot is overwritten with its
            ' wrapper, so the array must be able to hold both types, for example an Object array.
            Me.ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            ' Rewrites the same range the copy filled: with index 2 and a Count of 3, slots 2, 3
            ' and 4 are replaced.
            For nCtr = index To index + Me.ObjectCollection.Count - 1
                array.SetValue(New ProgramGroupContents(CType(array.GetValue(nCtr), Management.ManagementObject)), nCtr)
            Next
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' The inner enumerator is wrapped so that each item comes out as a
            ' ProgramGroupContents.
            Return New ProgramGroupContentsEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function

        ''' <summary>
        ''' Forwards MoveNext and Reset to the WMI enumerator and wraps the item only when Current
        ''' is read.
        ''' </summary>
        Public Class ProgramGroupContentsEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As Management.ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New()
                Me.ObjectEnumerator = objEnum
            End Sub

            ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read, so two reads of Current at the same
                    ' position return two distinct ProgramGroupContents instances.
                    Return New ProgramGroupContents(CType(Me.ObjectEnumerator.Current, Management.ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Type converter that forwards every call to the default converter of baseType; only ConvertTo
    ''' behaves differently.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            ' The converter is looked up once, when the wrapper is built, and reused for all later
            ' calls.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overloads Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overloads Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overloads Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When a context is supplied and its property reports no value to serialize, an empty
            ' string is returned instead of converting; in that case context.PropertyDescriptor
            ' must not be Nothing.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand this object into its separate system
    ''' properties.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As Management.ManagementBaseObject

        ''' <summary>
        ''' Keeps a reference to the object rather than a snapshot, so each property reads the
        ''' current value.
        ''' </summary>
        Public Sub New(ByVal ManagedObject As Management.ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Converting a missing value with CType gives 0 rather than throwing.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                ' CType of a null property gives Nothing for these string properties.
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The value must be a string array for this cast to succeed; it lists the ancestor
                ' classes that CheckIfProperClass searches.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [PATH]() As String
            Get
                ' For objects returned by GetInstances with EnsureLocatable set, this holds the
                ' full object path.
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
