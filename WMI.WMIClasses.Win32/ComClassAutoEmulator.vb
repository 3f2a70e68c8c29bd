' Wraps instances of the WMI class Win32_ComClassAutoEmulator in root\CimV2 as a strongly typed
' component whose NewVersion and OldVersion properties return the two reference keys as
' ManagementPath values. Every constructor funnels into one of three bodies. One binds a
' ManagementObject from a scope, path and options, and the two-key overloads build that path with
' ConstructPath. One adopts an existing ManagementObject, and one wraps a ManagementBaseObject as
' an embedded value. The field curObj points at whichever object is active, and reads go through
' it. Shared query and creation methods fall back to StaticScope before a new root\CimV2 scope,
' and their results are wrapped item by item as they are enumerated or copied.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

''' <summary>
''' Derives from Component so the wrapper can sit on a designer surface; the Browsable and
''' DesignerSerializationVisibility attributes below decide what a property grid shows and what the
''' designer leaves out of generated code.
''' </summary>
Public Class ComClassAutoEmulator
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Built in every constructor from the same object that curObj refers to, so the __ system
    ''' properties always describe the active object.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Set only by the bound constructors and stays Nothing for an embedded wrapper, which is why
    ''' Scope, Path and CommitObject test isEmbedded before touching it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    Private AutoCommitProp As Boolean
    'Private embedded objects are useful when this object is returned from another WMI object that is returning an embedded property (e.g. Win32_PerfRawData.PerfProvider)
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Holds either PrivateLateBoundObject or embeddedObj; ManagementClassName, LateBoundObject,
    ''' NewVersion and OldVersion read through it so they behave alike for both kinds of wrapper.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Becomes True only after the ManagementBaseObject constructor accepts its argument; from then
    ''' on Scope and Path read as Nothing, and their setters and CommitObject do nothing.
    ''' </summary>
    Private isEmbedded As Boolean
    ''' <summary>
    ''' Read by CreateInstance and by the ManagementClassName fallback; the query methods and
    ''' ConstructPath repeat the same literals instead of reading these fields.
    ''' </summary>
    Shared CreatedWmiNamespace As String = "root\CimV2"
    Shared CreatedClassName As String = "Win32_ComClassAutoEmulator"
    ''' <summary>
    ''' Shared by every wrapper and caller in the process; any shared method given no scope uses
    ''' this one before making a new root\CimV2 scope.
    ''' </summary>
    Shared statMgmtScope As System.Management.ManagementScope = Nothing

    'The Enumerator object represents a strongly typed collection that is retuned by the instances
    'property.
    Public Class ComClassAutoEmulatorCollection
        Implements ICollection

        ''' <summary>
        ''' The raw WMI result set; its items stay unwrapped here and become ComClassAutoEmulator
        ''' objects only when enumerated or copied out.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub


        Public ReadOnly Property Count As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property


        Public ReadOnly Property IsSynchronized As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the wrapper itself rather than the inner collection's root, so locking
                ' on SyncRoot does not lock the ManagementObjectCollection.
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Copies the raw objects first, then overwrites each copied slot in place with a wrapper
        ''' around the object in it. With index 2 and three items, slots 2, 3 and 4 are filled and
        ''' then replaced, so the target array's element type must accept both the raw objects and
        ''' ComClassAutoEmulator.
        ''' </summary>
        Public Sub CopyTo(ByVal [array] As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ObjectCollection.CopyTo([array], index)
            Dim i As Integer
            For i = index To index + ObjectCollection.Count - 1
                [array].SetValue(New ComClassAutoEmulator(CType([array].GetValue(i), ManagementObject)), i)
            Next i
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New ComClassAutoEmulatorEnumerator(ObjectCollection.GetEnumerator())
        End Function

        ''' <summary>
        ''' Adapts the WMI enumerator so callers see ComClassAutoEmulator items; MoveNext and Reset
        ''' simply forward to the inner enumerator.
        ''' </summary>
        Public Class ComClassAutoEmulatorEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new wrapper on every read, so two reads of Current at one position
                    ' give distinct wrappers over the same ManagementObject; the cast and the
                    ' constructor's class check run each time, and an item that fails the check
                    ' throws ArgumentException here.
                    Return New ComClassAutoEmulator(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext()
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class


    Public Sub New()
        ' Passes Nothing for scope, path and options, so the class check is skipped and the result
        ' wraps an unbound ManagementObject with no key values.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(ByVal keyNewVersion As System.Management.ManagementPath, ByVal keyOldVersion As System.Management.ManagementPath)
        ' The text from ConstructPath already names Win32_ComClassAutoEmulator, and during
        ' construction ManagementClassName still returns that default, so the class check passes
        ' by name without building a second ManagementObject.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyNewVersion, keyOldVersion)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyNewVersion As System.Management.ManagementPath, ByVal keyOldVersion As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyNewVersion, keyOldVersion)), CType(Nothing, System.Management.ObjectGetOptions))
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

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        ' The class check runs before curObj is assigned, so ManagementClassName returns the
        ' default class name and the path is compared against it; a Nothing path skips the check
        ' entirely.
        If ((Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = False)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        'If the object being instantiated is of the proper class, just copy the reference to the privateLateBoundObject
        If (CheckIfProperClass(theObject)) Then
            ' Keeps the caller's object by reference, so changes made through the wrapper or
            ' through the caller's reference land on the same ManagementObject.
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' A ManagementObject argument selects the more specific overload above; this one serves any
    ''' other ManagementBaseObject, which is stored as embeddedObj while PrivateLateBoundObject
    ''' stays Nothing.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        'If the object being instantiated is a of the proper class, just copy the reference to the privateLateBoundObject
        If (CheckIfProperClass(theObject)) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub


    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns the fixed namespace whatever object is wrapped; SystemProperties.NAMESPACE
            ' reads the object's own value.
            Return "root\CimV2"
        End Get
    End Property


    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the default class name in three cases: no active object, as during
            ' constructor checks; an object with no ClassPath; or a missing or empty __CLASS. For
            ' a wrapped instance of a derived class, __CLASS gives the derived name, so later
            ' CheckIfProperClass calls compare against that name.
            Dim strRet As String = CreatedClassName
            If Not curObj Is Nothing Then
                If Not curObj.ClassPath Is Nothing Then
                    strRet = CType(curObj("__CLASS"), String)
                    If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property


    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property


    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Exposes the active object, bound or embedded, for callers that need WMI properties
            ' this wrapper does not surface.
            Return curObj
        End Get
    End Property


    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded wrapper has no bound object, so Scope reads as Nothing and assignments
            ' are dropped without error.
            If isEmbedded = False Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            If isEmbedded = False Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property


    <Browsable(True)>
    Property Path() As System.Management.ManagementPath
        Get
            If isEmbedded = False Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementPath)
            ' An embedded wrapper ignores the assignment. For a bound wrapper the new path must
            ' name the current class or one derived from it; when the names differ, the check
            ' binds a temporary ManagementObject to the path with default scope and options.
            If (isEmbedded = False) Then
                If (CheckIfProperClass(Nothing, value, Nothing) = True) Then
                    PrivateLateBoundObject.Path = value
                Else
                    Throw New ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Read by GetInstances and CreateInstance whenever no scope is passed, so setting it
            ' changes every later call made without a scope, from any wrapper or thread.
            Return statMgmtScope
        End Get
        Set(ByVal StaticScopeValue As System.Management.ManagementScope)
            statMgmtScope = StaticScopeValue
        End Set
    End Property

    '''<summary>
    ''' The NewVersion reference represents the COM component that can automatically emulate 
    ''' the associated COM component. This information is obtained through the 
    ''' AutoTreatAs registry entry.
    '''</summary>
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Description("The NewVersion reference represents the COM component that can automatically emulate " & _
                 "the associated COM component. This information is obtained through the " & _
                 "AutoTreatAs registry entry.")>
    ReadOnly Property NewVersion() As System.Management.ManagementPath
        Get
            ' Reads the reference from the active object and reparses its string form into a
            ' ManagementPath; a Nothing value yields Nothing rather than an empty path.
            If Not curObj.Item("NewVersion") Is Nothing Then
                Return New System.Management.ManagementPath(curObj.Item("NewVersion").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    '''<summary>
    ''' The OldVersion reference represents the COM component that is automatically emulated 
    ''' by another component.
    '''</summary>
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Description("The OldVersion reference represents the COM component that is automatically emulated " & _
                 "by another component.")>
    ReadOnly Property OldVersion() As System.Management.ManagementPath
        Get
            ' Same conversion as NewVersion, applied to the OldVersion key.
            If Not curObj.Item("OldVersion") Is Nothing Then
                Return New System.Management.ManagementPath(curObj.Item("OldVersion").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Accepts the path by name when its ClassName matches ManagementClassName, ignoring case under
    ''' the invariant culture, so win32_comclassautoemulator passes. Otherwise it builds a
    ''' ManagementObject from the arguments and checks that object's __CLASS and __DERIVATION, so a
    ''' path to an instance of a derived class is still accepted.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) AndAlso (System.String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) AndAlso (System.String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' __DERIVATION lists the ancestor class names; a match anywhere in it accepts the
            ' object as a subclass instance, and an object whose list is Nothing or has no match
            ' is rejected.
            Dim parents As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (parents) Is Nothing) Then
                Dim i As Integer = 0
                For i = 0 To parents.Length - 1
                    If (System.String.Compare(CType(parents.GetValue(i), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next i
            End If
            Return False
        End If
    End Function

    <Browsable(True)>
    Sub CommitObject()
        ' Put writes the bound object's current property values to WMI; an embedded wrapper has no
        ' object of its own to write, so the call does nothing.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Builds the path text for the two-key constructors. Backslashes are doubled before quotes are
    ''' escaped; in the reverse order the backslash added before each quote would be doubled too. A
    ''' key whose text is a\b"c becomes a\\b\"c inside its quotes.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyNewVersion As System.Management.ManagementPath, ByVal keyOldVersion As System.Management.ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_ComClassAutoEmulator"
        ' Both keys must be non-Nothing because ToString is called on each. Each is quoted, with
        ' backslashes and quotes escaped. For keys A and B the result is
        ' "root\CimV2:Win32_ComClassAutoEmulator.NewVersion="A",OldVersion="B"".
        strPath = (strPath + ".NewVersion=""" + keyNewVersion.ToString().Replace("\", "\\").Replace("""", "\""") + """")
        strPath = (strPath + ",OldVersion=""" + keyOldVersion.ToString().Replace("\", "\\").Replace("""", "\""") + """")
        Return strPath
    End Function

    'Returns a collection of the objects corresponding to the class
    Overloads Public Shared Function GetInstances() As ComClassAutoEmulatorCollection
        ' The parameterless form lists instances through the class object rather than through a
        ' query.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Overloads Public Shared Function GetInstances(ByVal condition As String) As ComClassAutoEmulatorCollection
        ' This and the other condition and property-list overloads all route to the query-based
        ' GetInstances further down.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Overloads Public Shared Function GetInstances(ByVal selectedProperties() As String) As ComClassAutoEmulatorCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Overloads Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ComClassAutoEmulatorCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    Overloads Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As EnumerationOptions) As ComClassAutoEmulatorCollection
        ' The scope is chosen in order: the argument, then StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim clsObject As System.Management.ManagementClass
        Dim mgmtPath As New System.Management.ManagementPath
        mgmtPath.ClassName = "Win32_ComClassAutoEmulator"
        mgmtPath.NamespacePath = "root\CimV2"
        clsObject = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Caller-supplied options are used unchanged; only the default options set
        ' EnsureLocatable, which asks WMI to fill in path system properties such as __PATH on each
        ' returned object.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If
        ' Wrappers are created one per item read, by the collection's enumerator or CopyTo, not
        ' all at once here.
        Return New ComClassAutoEmulatorCollection(clsObject.GetInstances(enumOptions))
    End Function

    Overloads Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ComClassAutoEmulatorCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Overloads Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ComClassAutoEmulatorCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    Overloads Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ComClassAutoEmulatorCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If

        Dim enumOptions As EnumerationOptions
        ' SelectQuery builds a WQL select on the class; a Nothing condition adds no WHERE clause
        ' and a Nothing property list selects every property. Unlike the overload above, the
        ' options here are fixed and EnsureLocatable is set on every search.
        Dim objectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ComClassAutoEmulator", condition, selectedProperties))
        enumOptions = New EnumerationOptions()
        enumOptions.EnsureLocatable = True
        objectSearcher.Options = enumOptions
        Return New ComClassAutoEmulatorCollection(objectSearcher.Get())
    End Function

    <Browsable(True)>
    Shared Function CreateInstance() As ComClassAutoEmulator
        Dim mgmtPath As System.Management.ManagementPath
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' Same fallback as GetInstances, without a scope argument: StaticScope when set, otherwise
        ' a new scope on CreatedWmiNamespace.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        mgmtPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass
        tmpMgmtClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a new ManagementObject held in memory, so this
        ' call selects the ManagementObject constructor; the instance is written to WMI only when
        ' CommitObject calls Put.
        Return New ComClassAutoEmulator(tmpMgmtClass.CreateInstance())
    End Function

    <Browsable(True)>
    Sub Delete()
        ' Removes the WMI instance identified by the bound object's path.
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand SystemProperties into these read-only
    ''' values. Each getter reads one __ system property by name from the wrapped object at call
    ''' time and casts it, with no caching.
    ''' </summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>
    Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)>
        ReadOnly Property GENUS() As Integer
            Get
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(True)>
        ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <Browsable(True)>
        ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(True)>
        ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <Browsable(True)>
        ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)>
        ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(True)>
        ReadOnly Property DERIVATION() As String()
            Get
                ' Casts the value straight to String(), whereas CheckIfProperClass walks the same
                ' property as a plain Array.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)>
        ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <Browsable(True)>
        ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(True)>
        ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Forwards every operation to the converter that TypeDescriptor returns for the given base
    ''' type, changing only ConvertTo.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If (Not (context) Is Nothing) Then
                ' When the context's property descriptor reports that the value should not be
                ' serialized, the result is an empty string instead of the base converter's
                ' output; with no context the base converter decides.
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
                    Return ""
                End If
            End If

            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

End Class
