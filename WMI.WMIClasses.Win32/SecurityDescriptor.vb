' Wraps one Win32_SecurityDescriptor object from the root\CimV2 WMI namespace as a
' designer-visible component with typed properties. Each constructor checks the class name, or the
' class's derivation list, before storing the object. It then points curObj at either a bound
' ManagementObject or an embedded ManagementBaseObject, and all property reads and writes go
' through curObj. Writes to DACL, Group, Owner and SACL call Put at once while AutoCommit is true
' and the wrapper is not embedded; otherwise the caller commits with CommitObject. The shared
' GetInstances overloads return a collection that wraps each result in a new SecurityDescriptor,
' and the shared StaticScope is used when no scope is passed.
Option Strict Off
Option Explicit On

'Win32_SecurityDescriptor

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.ComponentModel.Design
Imports System.CodeDom

Public Class SecurityDescriptor
    Inherits System.ComponentModel.Component
    ''' <summary>
    ''' View of the double-underscore system properties, built over the same object that curObj
    ''' refers to.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Bound object used by Put, Delete, Scope and Path; it stays Nothing when the wrapper is built
    ''' over a plain ManagementBaseObject.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    ''' <summary>
    ''' Every constructor sets this to True, so by default each setter and Reset method writes its
    ''' change back with Put immediately.
    ''' </summary>
    Private AutoCommitProp As Boolean
    Private embeddedObj As ManagementBaseObject
    ''' <summary>
    ''' Object that all typed properties read and write; it is either PrivateLateBoundObject or
    ''' embeddedObj, depending on which constructor ran.
    ''' </summary>
    Private curObj As ManagementBaseObject
    ''' <summary>
    ''' When True, only embeddedObj is set, so Scope and Path return Nothing and every commit path
    ''' skips Put.
    ''' </summary>
    Private isEmbedded As Boolean
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    Private Shared CreatedClassName As String = "Win32_SecurityDescriptor"
    ''' <summary>
    ''' Shared by all instances; GetInstances and CreateInstance use it when no scope is given, and
    ''' when it is Nothing they build a fresh scope on root\CimV2.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing

    'Default constructor
    Public Sub New()
        ' With no path, the class check is skipped and an unbound ManagementObject is created.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    'Construtor that takes the path to a WMI object. 
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub

    'Constructor that takes a management scope and the path to a WMI object. 
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub

    'Constructor that takes the path to a WMI object. 
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub

    'Constructor that takes a management scope and the path to a WMI object. 
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        ' The check runs only when a path is given, and it happens before the object is stored.
        ' Because curObj is still Nothing at that point, ManagementClassName falls back to the
        ' constant class name for the comparison.
        If (Not (path Is Nothing)) Then
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        ' PrivateLateBoundObject and curObj are the same object, so setters that write curObj and
        ' then call Put on PrivateLateBoundObject commit that change.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    'Constructor that takes a WMI object. 
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        ' Accepts an object whose own class, or any ancestor class, matches; anything else raises
        ' ArgumentException without storing the object.
        If CheckIfProperClass(CType(theObject, ManagementBaseObject)) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    'Constructor that takes a WMI object. 
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        If CheckIfProperClass(theObject) = True Then
            ' The embedded form keeps no ManagementObject, so there is nothing to commit, scope or
            ' delete through.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    'Property returns namespace of the WMI class.
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns a constant, whatever namespace the wrapped object actually came from.
            OriginatingNamespace = "root\CimV2"
        End Get
    End Property

    'Property returns the name of WMI class used in the URI to the WMI resource when binding to a WMI object.
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the constant name when there is no object, the object has no class
            ' path, or __CLASS is empty.
            Dim strRet As String = CreatedClassName
            If Not curObj Is Nothing Then
                If Not curObj.ClassPath Is Nothing Then
                    strRet = CType(curObj("__CLASS"), String)
                    If strRet Is Nothing OrElse strRet = String.Empty Then strRet = CreatedClassName
                End If
            End If
            ManagementClassName = strRet
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' Returns the view created by the constructor, so it tracks the same object as curObj.
            SystemProperties = PrivateSystemProperties
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Gives access to the raw object for WMI properties this class does not wrap.
            LateBoundObject = curObj
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects have no scope, so the getter returns Nothing and the setter does
            ' nothing.
            If isEmbedded = False Then
                Scope = PrivateLateBoundObject.Scope
            Else
                Scope = Nothing
            End If
        End Get
        Set(ByVal Value As ManagementScope)
            If isEmbedded = False Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            AutoCommit = AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    ''' <summary>
    ''' The setter checks the new path's class before assigning it and throws ArgumentException on a
    ''' mismatch; for embedded objects both the getter and the setter do nothing.
    ''' </summary>
    <Browsable(True)> _
    Public Property Path() As ManagementPath
        Get
            If isEmbedded = False Then
                Path = PrivateLateBoundObject.Path
            Else
                Path = Nothing
            End If
        End Get
        Set(ByVal Value As ManagementPath)
            If isEmbedded = False Then
                If CheckIfProperClass(Nothing, Value, Nothing) <> True Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing this affects every later GetInstances and CreateInstance call that passes no scope,
    ''' across all callers.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            StaticScope = statMgmtScope
        End Get
        Set(ByVal Value As ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    ''' <summary>
    ''' Lets callers tell a missing value apart from zero, since ControlFlags returns 0 in both
    ''' cases.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsControlFlagsNull() As Boolean
        Get
            If curObj("ControlFlags") Is Nothing Then
                IsControlFlagsNull = True
            Else
                IsControlFlagsNull = False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("Bit flags that provide information about the descriptor's contents and format"), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Browsable(True)> _
    Public ReadOnly Property ControlFlags() As UInt32
        Get
            ' A missing value is reported as 0; ShouldSerializeControlFlags and the type converter
            ' use IsControlFlagsNull to keep that 0 from being shown or serialized.
            If curObj("ControlFlags") Is Nothing Then
                ControlFlags = Convert.ToUInt32(0)
            Else
                ControlFlags = CType(curObj("ControlFlags"), UInt32)
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("An array of Win32_ACE entries that specify access to the object")> _
    Public Property DACL() As ManagementBaseObject()
        Get
            ' Reads the WMI array property as embedded Win32_ACE objects; the result is Nothing
            ' when the property is unset.
            DACL = CType(curObj("DACL"), ManagementBaseObject())
        End Get
        Set(ByVal Value() As ManagementBaseObject)
            ' Assigning Nothing clears the list. The commit happens only for a bound object with
            ' AutoCommit on; otherwise the change stays local until CommitObject is called.
            curObj("DACL") = Value
            If isEmbedded = False AndAlso AutoCommitProp = True Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Description("The trustee representing the group of the object"), _
     Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Group() As ManagementBaseObject
        Get
            Group = CType(curObj("Group"), ManagementBaseObject)
        End Get
        Set(ByVal Value As ManagementBaseObject)
            ' Same write-then-commit rule as DACL: the change is sent with Put only when the
            ' object is bound and AutoCommit is True.
            curObj("Group") = Value
            If isEmbedded = False AndAlso AutoCommitProp = True Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Browsable(True), _
     Description("The trustee representing the owner of the object")> _
    Public Property Owner() As ManagementBaseObject
        Get
            Owner = CType(curObj("Owner"), ManagementBaseObject)
        End Get
        Set(ByVal Value As ManagementBaseObject)
            ' Same write-then-commit rule as DACL, applied to the owner trustee.
            curObj("Owner") = Value
            If isEmbedded = False AndAlso AutoCommitProp = True Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(True), _
     Description("An array of Win32_ACE entries that specify which users/groups auditing information is gathered for"), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SACL() As ManagementBaseObject()
        Get
            SACL = CType(curObj("SACL"), ManagementBaseObject())
        End Get
        Set(ByVal Value() As ManagementBaseObject)
            ' Same write-then-commit rule as DACL, applied to the audit entries.
            curObj("SACL") = Value
            If isEmbedded = False AndAlso AutoCommitProp = True Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fast path: compares the path's class name without regard to case, using the invariant
    ''' culture, so "win32_securitydescriptor" matches. Otherwise it binds a new ManagementObject to
    ''' the path with the given scope and options and checks that object's class and derivation,
    ''' which needs a call to WMI.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If (Not (path Is Nothing)) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Return CheckIfProperClass(CType(New ManagementObject(mgmtScope, path, OptionsParam), ManagementBaseObject))
        End If
    End Function

    ''' <summary>
    ''' Matches first on __CLASS, then on each name in __DERIVATION, the list of ancestor classes.
    ''' An instance of a class derived from Win32_SecurityDescriptor therefore passes through the
    ''' loop even though its own __CLASS differs.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If (Not (theObj Is Nothing)) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (parentClasses Is Nothing)) Then
                Dim count As Integer = 0
                For count = 0 To parentClasses.Length - 1
                    If (String.Compare(CType(parentClasses.GetValue(count), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next count
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' The component model finds this by its ShouldSerialize name; it returns False when
    ''' ControlFlags is null. WMIValueTypeConverter relies on it to show a blank instead of 0.
    ''' </summary>
    Private Function ShouldSerializeControlFlags() As Boolean
        If (Me.IsControlFlagsNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The property grid's Reset action, found by name, sets the property to Nothing and commits it
    ''' under the same rule as the setter.
    ''' </summary>
    Private Sub ResetDACL()
        curObj("DACL") = Nothing
        If isEmbedded = False AndAlso AutoCommitProp = True Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Sub ResetGroup()
        ' Clears the group trustee, with the same commit rule as the setter.
        curObj("Group") = Nothing
        If isEmbedded = False AndAlso AutoCommitProp = True Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Sub ResetOwner()
        ' Clears the owner trustee, with the same commit rule as the setter.
        curObj("Owner") = Nothing
        If isEmbedded = False AndAlso AutoCommitProp = True Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Sub ResetSACL()
        ' Clears the audit entries, with the same commit rule as the setter.
        curObj("SACL") = Nothing
        If isEmbedded = False AndAlso AutoCommitProp = True Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    <Browsable(True)> _
    Public Sub CommitObject()
        ' Explicit commit for use when AutoCommit is False; it does nothing for embedded objects.
        If isEmbedded = False Then PrivateLateBoundObject.Put()
    End Sub

    Private Shared Function ConstructPath() As String
        ' Namespace and class name joined by a colon.
        Return "root\CimV2:Win32_SecurityDescriptor"
    End Function

    'Different overloads of GetInstances.
    Public Shared Function GetInstances() As SecurityDescriptorCollection
        ' Lists every instance through the scope-and-options overload, using the default scope
        ' resolution and default options.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As SecurityDescriptorCollection
        ' The condition is the text of a WQL WHERE clause and is passed on unchanged to
        ' SelectQuery.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties As String()) As SecurityDescriptorCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As SecurityDescriptorCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SecurityDescriptorCollection
        ' Scope precedence is the explicit argument first, then StaticScope, then a new scope on
        ' root\CimV2.
        If mgmtScope Is Nothing Then
            If statMgmtScope Is Nothing Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath
        pathObj.ClassName = CreatedClassName
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable is set only when the caller passes no options; caller-supplied options
        ' are used exactly as given.
        If enumOptions Is Nothing Then
            enumOptions = New EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If
        ' The collection wraps the raw results, and wrapper objects are created later, as the
        ' items are read.
        Return New SecurityDescriptorCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SecurityDescriptorCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties As String()) As SecurityDescriptorCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As SecurityDescriptorCollection
        ' Same scope precedence as the enumeration overload above.
        If mgmtScope Is Nothing Then
            If statMgmtScope Is Nothing Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' Builds a WQL select on the class, using the given condition and property list.
        Dim ObjectSearcher As New ManagementObjectSearcher( _
            mgmtScope, New SelectQuery("Win32_SecurityDescriptor", condition, selectedProperties))
        Dim enumOptions As New EnumerationOptions()
        ' This overload always builds its own options with EnsureLocatable set; callers cannot
        ' supply options here.
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New SecurityDescriptorCollection(ObjectSearcher.Get())
    End Function

    <Browsable(True)> _
    Public Shared Function CreateInstance() As SecurityDescriptor
        Dim mgmtPath As ManagementPath
        Dim mgmtScope As ManagementScope = Nothing
        ' Uses StaticScope when it is set, and otherwise a new scope on root\CimV2.
        If statMgmtScope Is Nothing Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        mgmtPath = New ManagementPath(CreatedClassName)
        ' The new instance exists only locally until a setter with AutoCommit on, or CommitObject,
        ' calls Put. Its __CLASS is Win32_SecurityDescriptor, so the constructor's class check
        ' passes.
        Return New SecurityDescriptor(New ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance())
    End Function

    <Browsable(True)> _
    Public Sub Delete()
        ' Removes the bound instance from WMI through the underlying ManagementObject.
        PrivateLateBoundObject.Delete()
    End Sub

    'Enumerator implementation enabling enumeration of instances of a WMI class.
    Public Class SecurityDescriptorCollection
        Implements ICollection
        ''' <summary>
        ''' Holds the raw results; items are wrapped only when copied or enumerated, so each access
        ''' creates a new SecurityDescriptor.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Count = ObjectCollection.Count
            End Get
        End Property
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns the wrapper itself as the lock object rather than the inner collection's
                ' SyncRoot.
                Return Me
            End Get
        End Property
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Copies the raw ManagementObjects into the array first, then replaces each copied
            ' slot in place with a wrapper. The array's element type must therefore accept both
            ' ManagementObject and SecurityDescriptor.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            ' With index 2 and three results, the loop replaces slots 2, 3 and 4.
            For nCtr = index To index + ObjectCollection.Count - 1
                array.SetValue( _
                    New SecurityDescriptor(CType(array.GetValue(nCtr), ManagementObject)), nCtr)
            Next nCtr
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Wraps the inner enumerator so that callers get SecurityDescriptor items rather than
            ' raw objects.
            GetEnumerator = New SecurityDescriptorEnumerator(ObjectCollection.GetEnumerator())
        End Function

        Public Class SecurityDescriptorEnumerator
            Implements IEnumerator
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Builds a new wrapper every time it is read, so two reads of Current return
                    ' different SecurityDescriptor objects.
                    Current = New SecurityDescriptor(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Movement and reset go straight to the inner enumerator; this class keeps no
                ' position of its own.
                MoveNext = ObjectEnumerator.MoveNext()
            End Function
            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        ''' <summary>
        ''' Default converter for the property's own type; every member except ConvertTo passes
        ''' straight through to it.
        ''' </summary>
        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            ' The component model passes the type of the property that carries the TypeConverter
            ' attribute, UInt32 in the case of ControlFlags.
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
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

        Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When the property has no value to serialize, the result is an empty string. For
            ' example, a missing ControlFlags reads as 0 but is displayed blank. Without a
            ' context, conversion is always delegated.
            If context IsNot Nothing AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        ''' <summary>
        ''' Each property below reads its system property from this object on every access; nothing
        ''' is cached.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Reads the __GENUS system property, which tells a class apart from an instance.
                GENUS = CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                [CLASS] = CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                SUPERCLASS = CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                DYNASTY = CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                RELPATH = CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                PROPERTY_COUNT = CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Ancestor class names, the same list that CheckIfProperClass scans.
                DERIVATION = CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                SERVER = CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                [NAMESPACE] = CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PATH() As String
            Get
                ' Full object path, including server and namespace, unlike RELPATH, which holds
                ' only the class and key part.
                PATH = CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
