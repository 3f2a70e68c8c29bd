' Wraps one instance of the WMI association Win32_SystemNetworkConnections in root\CimV2, exposing
' its two reference keys, GroupComponent and PartComponent, as ManagementPath values. Every
' constructor ends by setting curObj, and all property reads go through it. A wrapper built from a
' ManagementObject can change its scope and path and be committed or deleted; one built from a
' bare ManagementBaseObject is marked embedded, and scope, path and commit then do nothing. Shared
' GetInstances overloads choose the caller's scope, else StaticScope, else a new root\CimV2 scope,
' and return a collection that wraps each raw result in this class only when it is enumerated or
' copied. Class identity is matched case-insensitively against __CLASS and then __DERIVATION
' before a path or object is accepted.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Globalization

''' <summary>
''' Deriving from Component lets the wrapper sit on a designer surface; members marked Hidden are
''' left out of designer serialization.
''' </summary>
Public Class SystemNetworkConnections
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Reads system properties such as __PATH and __GENUS from the same object that curObj points
    ''' at.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Set only for non-embedded wrappers; Scope, Path, CommitObject and Delete act through it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    Private AutoCommitProp As Boolean = True
    ''' <summary>
    ''' Holds the object passed to the ManagementBaseObject constructor; isEmbedded is True exactly
    ''' when this is the source of curObj.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject
    Private curObj As ManagementBaseObject
    Private isEmbedded As Boolean = False
    ''' <summary>
    ''' Namespace used by CreateInstance when no StaticScope is set.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    Private Shared CreatedClassName As String = "Win32_SystemNetworkConnections"
    ''' <summary>
    ''' Shared by every instance and by the shared factory methods; once set, it replaces the
    ''' default root\CimV2 scope wherever a scope argument is Nothing.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing

    Public Sub New()
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
        ' Both keys are turned into one quoted key path by ConstructPath, which dereferences them,
        ' so neither may be Nothing.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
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

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' A Nothing path skips the class check and yields an unbound ManagementObject, which is
        ' how the parameterless constructor works.
        If (path Is Nothing = False) Then
            ' At this point curObj is still Nothing, so ManagementClassName returns the constant
            ' class name and the path is compared against "Win32_SystemNetworkConnections".
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        ' The ManagementObject is created after the check, so a path naming another class throws
        ' before any field is assigned.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        ' Accepts the object if its __CLASS is this class or if this class appears among its
        ' __DERIVATION ancestors.
        If CheckIfProperClass(theObject) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' Marks the wrapper as embedded, which makes Scope and Path return Nothing and makes
            ' their setters and CommitObject silent no-ops.
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Always the constant namespace, regardless of where the wrapped object actually came
            ' from.
            Return "root\CimV2"

        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the constant name when there is no object yet, the object has no
            ' ClassPath, or its __CLASS is Nothing or empty.
            Dim strRet As String = CreatedClassName
            If curObj Is Nothing = False Then
                If curObj.ClassPath Is Nothing = False Then
                    ' For an object of a subclass this returns the subclass name, so later checks
                    ' through the Path setter compare against that name rather than the constant.
                    strRet = CStr(curObj("__CLASS"))
                    If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If

            Return strRet
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            If isEmbedded = False Then
                ' Reads the scope straight from the bound ManagementObject, so a change through
                ' the setter is visible here.
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementScope)
            If isEmbedded = False Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property Path() As ManagementPath
        Get
            If isEmbedded = False Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementPath)
            ' Embedded wrappers ignore the assignment entirely, with no exception.
            If isEmbedded = False Then
                ' Validates with a Nothing scope and options, so a class name mismatch in the path
                ' text may cause a fresh ManagementObject to be built and queried before the
                ' exception is thrown.
                If CheckIfProperClass(Nothing, value, Nothing) <> True Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Affects GetInstances and CreateInstance for every caller in the process, not just
            ' one wrapper.
            Return statMgmtScope
        End Get
        Set(ByVal Value As ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    '<doc> Represents the key of the class.
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DescriptionAttribute("The GroupComponent reference represents the computer system connected to the network."), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupComponent() As ManagementPath
        Get
            ' The reference is stored on the object as a path string; a new ManagementPath is
            ' built from it on each read, and Nothing is returned when the property has no value.
            If (curObj("GroupComponent") Is Nothing = False) Then
                Return New ManagementPath(curObj("GroupComponent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    '<doc> Represents the key of the class.
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DescriptionAttribute("The PartComponent reference represents the network connection (to this computer system)."), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PartComponent() As ManagementPath
        Get
            ' Same scheme as GroupComponent: each read parses the stored path string again into a
            ' new ManagementPath.
            If (curObj("PartComponent") Is Nothing = False) Then
                Return New ManagementPath(curObj("PartComponent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' The fast path compares only the class name in the path text, case-insensitive under the
        ' invariant culture, without contacting WMI.
        If (path Is Nothing = False) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            ' When the names differ, a ManagementObject is built from the same scope, path and
            ' options so that its __CLASS and __DERIVATION can be checked.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' Case-insensitive, invariant-culture comparison, so "win32_systemnetworkconnections"
        ' matches as well.
        If (theObj Is Nothing = False) AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            ' __DERIVATION lists the superclass names of the object, so a match anywhere in it
            ' accepts an instance of a class derived from this one.
            Dim parentArray As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (parentArray Is Nothing = False) Then
                Dim iCounter As Integer = 0
                For iCounter = 0 To parentArray.Length - 1
                    If String.Compare(CStr(parentArray.GetValue(iCounter)), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0 Then
                        Return True
                    End If
                Next
            End If
        End If

        ' Reached when neither __CLASS nor any ancestor matches, or when __DERIVATION is Nothing.
        Return False

    End Function

    <Browsable(True)> _
    Public Sub CommitObject()
        If (isEmbedded = False) Then
            ' Put writes the current property values to WMI; for an object from CreateInstance
            ' this is what actually stores the new instance.
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Builds a key path with each reference in double quotes, its backslashes and quotes escaped. Example:
    ''' "root\CimV2:Win32_SystemNetworkConnections.GroupComponent=" + quoted group.ToString() +
    ''' ",PartComponent=" + quoted part.ToString().
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_SystemNetworkConnections"
        ' Backslashes are doubled before quotes are escaped so that the backslashes added for
        ' quotes are not doubled again; for example Name="PC" inside the key becomes Name=\"PC\".
        strPath = strPath & ".GroupComponent=""" & keyGroupComponent.ToString().Replace("\", "\\").Replace("""", "\""") & """"
        strPath = strPath & ",PartComponent=""" & keyPartComponent.ToString().Replace("\", "\\").Replace("""", "\""") & """"
        Return strPath
    End Function

    Public Shared Function GetInstances() As SystemNetworkConnectionsCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As SystemNetworkConnectionsCollection
        Return GetInstances(CType(Nothing, ManagementScope), condition, CType(Nothing, String()))
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As SystemNetworkConnectionsCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, String), selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemNetworkConnectionsCollection
        Return GetInstances(CType(Nothing, ManagementScope), condition, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SystemNetworkConnectionsCollection
        ' Scope precedence is the argument, then StaticScope, then a new scope pointed at
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim clsObject As ManagementClass
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_SystemNetworkConnections"
        pathObj.NamespacePath = "root\CimV2"
        ' The class object is bound to the chosen scope, and its GetInstances enumerates the
        ' stored instances of this class.
        clsObject = New ManagementClass(mgmtScope, pathObj, CType(Nothing, ObjectGetOptions))
        ' Only a missing options object is replaced; options supplied by the caller are passed
        ' through unchanged.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' EnsureLocatable asks WMI to return objects carrying their paths, so each wrapped
            ' instance can later be committed or deleted through its Path.
            enumOptions.EnsureLocatable = True
        End If
        ' The raw result is wrapped as it is; each element becomes a SystemNetworkConnections only
        ' when enumerated or copied.
        Return New SystemNetworkConnectionsCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SystemNetworkConnectionsCollection
        Return GetInstances(mgmtScope, condition, CType(Nothing, String()))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SystemNetworkConnectionsCollection
        Return GetInstances(mgmtScope, CType(Nothing, String), selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemNetworkConnectionsCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim enumOptions As EnumerationOptions
        ' A Nothing condition or property list gives a plain SELECT of all instances with all
        ' properties; the condition text becomes the WHERE clause.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SystemNetworkConnections", condition, selectedProperties))
        ' Unlike the overload that takes options, these always get new options with
        ' EnsureLocatable set, whatever the caller would have wanted.
        enumOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New SystemNetworkConnectionsCollection(ObjectSearcher.Get())
    End Function

    <Browsable(True)> _
    Public Shared Function CreateInstance() As SystemNetworkConnections
        Dim mgmtPath As ManagementPath
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        mgmtPath = New ManagementPath(CreatedClassName)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
        ' constructor is chosen; the instance exists only locally until CommitObject calls Put.
        Return New SystemNetworkConnections(New ManagementClass(mgmtScope, mgmtPath, CType(Nothing, ObjectGetOptions)).CreateInstance())
    End Function

    <Browsable(True)> _
    Public Sub Delete()
        ' Removes the instance that the bound ManagementObject's path identifies.
        PrivateLateBoundObject.Delete()
    End Sub


#Region "ManagementSystemProperties"

    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid unfold these system values under the
    ''' SystemProperties entry.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        ''' <summary>
        ''' Shares the wrapped object with the owning class; each property reads the current value
        ''' on demand.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' When __GENUS has no value, CType of Nothing to Integer yields 0 rather than
                ' throwing.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property


        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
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
                ' As with GENUS, a missing value converts to 0.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property


        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Returns the ancestor list read by CheckIfProperClass, typed as a string array.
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
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property

    End Class

#End Region

#Region "Enumerator implementation"

    'Enumerator over SystemNetworkConnections instances
    Public Class SystemNetworkConnectionsCollection
        Implements ICollection

        ''' <summary>
        ''' Holds the raw query or enumeration result; this class adds only the wrapping of
        ''' elements.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub


        <Browsable(True)> _
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Delegates to the underlying collection, so the count matches that result set.
                Return ObjectCollection.Count
            End Get
        End Property

        <Browsable(False)> _
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property


        <Browsable(False)> _
         Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns this wrapper, not the inner collection's root, even though
                ' IsSynchronized comes from the inner collection.
                Return Me
            End Get
        End Property


        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Copies the raw ManagementObject values first, then overwrites each copied slot with
            ' a wrapper; with index 2 and a count of 3, slots 2, 3 and 4 are replaced.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To index + ObjectCollection.Count - 1
                array.SetValue(New SystemNetworkConnections(CType(array.GetValue(i), ManagementObject)), i)
            Next i
        End Sub


        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each call builds a new wrapping enumerator over a new enumerator of the raw results.
            Return New SystemNetworkConnectionsEnumerator(ObjectCollection.GetEnumerator())
        End Function

        Public Class SystemNetworkConnectionsEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub


            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new wrapper on every read, so two reads of Current return distinct
                    ' SystemNetworkConnections objects over the same ManagementObject.
                    Return New SystemNetworkConnections(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property


            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext()
            End Function


            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ' Delegates to the raw enumerator, so whether rewinding works depends on how the
                ' underlying result set was obtained.
                ObjectEnumerator.Reset()
            End Sub

        End Class
    End Class

#End Region

    'TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        ''' <summary>
        ''' Converter for the underlying type; every override passes straight to it except
        ''' ConvertTo.
        ''' </summary>
        Dim baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            MyBase.New()
            ' The converter is looked up once, when the wrapping converter is constructed, from
            ' the type passed in.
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

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If (context Is Nothing = False) Then
                ' When the property descriptor reports that the value should not be serialized, an
                ' empty string is returned instead of the converted value, so an unset value shows
                ' blank rather than as the type's default.
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
                    Return ""
                End If
            End If

            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

End Class
