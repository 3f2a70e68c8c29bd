' Wraps instances of the WMI association class Win32_DependentService, in the root\CimV2
' namespace, as a typed component. Each wrapper holds either a bound ManagementObject or an
' embedded ManagementBaseObject, and curObj points at whichever one is in use so that every
' property getter reads from a single place. The static GetInstances and CreateInstance methods
' choose a scope in a fixed order: the argument first, then StaticScope, then a fresh root\CimV2
' scope. GetInstances hands the raw WMI results to DependentServiceCollection, whose enumerator
' and CopyTo wrap each element only when it is reached. Changes reach WMI only through
' CommitObject or Delete.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

Public Class DependentService
    Inherits System.ComponentModel.Component

#Region "Class Member Declarations"
    ''' <summary>
    ''' Built in every successful constructor over the same object that curObj refers to, so the
    ''' system properties always describe the wrapped instance.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Set only by the path and ManagementObject constructors and stays Nothing for embedded
    ''' wrappers, which is why Scope, Path and CommitObject test isEmbedded before touching it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    Private AutoCommitProp As Boolean = True
    Private embeddedObj As ManagementBaseObject
    ''' <summary>
    ''' The object every property getter reads, whether it is the bound ManagementObject or the
    ''' embedded object.
    ''' </summary>
    Private curObj As ManagementBaseObject
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor; it switches Scope and Path to return
    ''' Nothing and makes their setters and CommitObject do nothing.
    ''' </summary>
    Private isEmbedded As Boolean = False
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    Private Shared CreatedClassName As String = "Win32_DependentService"
    ''' <summary>
    ''' Shared by every instance and every static call; while it is Nothing, each static method
    ''' builds its own scope for root\CimV2.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
#End Region

#Region "Enums for ValueMap and Values qualifiers"
    ''' <summary>
    ''' The members take the implicit values 0 to 4, so Service_Must_Have_Completed is 2,
    ''' Service_Must_Be_Started 3 and Service_Must_Not_Be_Started 4, which matches the numbers in
    ''' the TypeOfDependency description.
    ''' </summary>
    Public Enum TypeOfDependencyValues
        Unknown
        Other
        Service_Must_Have_Completed
        Service_Must_Be_Started
        Service_Must_Not_Be_Started
    End Enum
#End Region

#Region "Collection class for the WMI Class"
    ''' <summary>
    ''' Keeps the raw ManagementObjectCollection and wraps its elements only on access, so wrappers
    ''' are never cached and two passes over the collection yield distinct DependentService objects.
    ''' </summary>
    Public Class DependentServiceCollection
        Implements ICollection

#Region "Private variables for Collection class"

        Private objCol As ManagementObjectCollection

#End Region

#Region "Collection Constructor"

        Public Sub New(ByVal objCollection As ManagementObjectCollection)

            objCol = objCollection
        End Sub

#End Region

#Region "Properties exposed for the Collection class"

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return objCol.Count
            End Get
        End Property

        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return objCol.IsSynchronized
            End Get
        End Property

        ''' <summary>
        ''' Returns the wrapper itself rather than the inner collection's SyncRoot, so a lock on it
        ''' does not coordinate with code that locks the underlying collection.
        ''' </summary>
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property


#End Region

#Region "Methods exposed for the Collection class"

        ''' <summary>
        ''' Works in two passes: the raw ManagementObjects are copied first, then slots index
        ''' through index+Count-1 are overwritten with wrappers. For example, index 2 with a Count
        ''' of 3 replaces slots 2, 3 and 4. The array must be able to hold both element types, such
        ''' as Object(). An element of the wrong class makes the constructor throw ArgumentException
        ''' partway through the second pass.
        ''' </summary>
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo

            Dim arrIndex As Integer
            objCol.CopyTo(array, index)

            For arrIndex = index To index + objCol.Count - 1
                array.SetValue(New DependentService(CType(array.GetValue(arrIndex), ManagementObject)), arrIndex)
            Next arrIndex
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
            Return New DependentServiceEnumerator(objCol.GetEnumerator())
        End Function

#End Region

        Public Class DependentServiceEnumerator
            Implements IEnumerator
#Region "Private variables for embedded enumerator class"

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

#End Region

#Region "Enumerator constructor"

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)

                ObjectEnumerator = objEnum
            End Sub

#End Region

#Region "Properties exposed for the embedded Enumerator class"

            ''' <summary>
            ''' Builds a new wrapper on every read, so reading Current twice gives two different
            ''' objects over the same ManagementObject.
            ''' </summary>
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    Return New DependentService(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

#End Region
#Region "Methods exposed for the embedded Enumerator class"

            ''' <summary>
            ''' MoveNext and Reset pass straight through, so the positioning rules are those of
            ''' ManagementObjectEnumerator.
            ''' </summary>
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext

                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

#End Region

        End Class
    End Class
#End Region

#Region "TypeConverter to handle null values for ValueType properties"

    ''' <summary>
    ''' Forwards every conversion to the standard converter for the property's underlying type. The
    ''' one exception is ConvertTo, which can show a blank instead of a default value when the WMI
    ''' property is null.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        ''' <summary>
        ''' When the converter is attached through TypeConverterAttribute, as on TypeOfDependency,
        ''' the component model supplies the property's type here, and the matching stock converter
        ''' is looked up once.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)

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

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object

            ' The component model calls ShouldSerializeValue, and for TypeOfDependency it finds
            ' ShouldSerializeTypeOfDependency by naming convention. A null WMI value therefore
            ' displays as an empty string instead of Unknown. Without a context, conversion always
            ' goes to the base converter.
            If Not (context Is Nothing) AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then

                Return ""
            End If

            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

#End Region

#Region "Constructors"

    Public Sub New()
        ' With a null path the class check is skipped, leaving an unbound ManagementObject that
        ' has no key values.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        ' The two key references are turned into a full object path by ConstructPath, and the
        ' default scope is used.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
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

        ' The class check runs only when a path is given. For a path such as
        ' root\CimV2:Win32_DependentService.Antecedent=..., the class name matches as text, so no
        ' WMI call is made. Any other class name makes CheckIfProperClass bind the path and read
        ' the object's class data from WMI.
        If (Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then

            Throw New ArgumentException("Class name does not match.")
        End If

        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Accepts objects whose __CLASS, or any entry in __DERIVATION, equals Win32_DependentService
    ''' ignoring case, so instances of derived classes are accepted too. A ManagementObject argument
    ''' resolves to this overload rather than the ManagementBaseObject one.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()

        If (CheckIfProperClass(theObject) = True) Then

            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else

            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Used for objects that are not bound to a path, such as embedded values.
    ''' PrivateLateBoundObject stays Nothing, and isEmbedded disables the scope, path and commit
    ''' members.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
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

#End Region

#Region "Properties"

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get

            ' A constant, whatever the wrapped object's real namespace is;
            ' SystemProperties.NAMESPACE reports the actual value.
            Return "root\CimV2"
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the constant when curObj is missing, has no ClassPath, or has a null
            ' or empty __CLASS. During construction curObj is still Nothing, so CheckIfProperClass
            ' compares against the constant.
            Dim strRet As String = CreatedClassName

            If Not (curObj Is Nothing) Then

                If Not (curObj.ClassPath Is Nothing) Then
                    strRet = CType(curObj("__CLASS"), String)

                    If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If

            Return strRet
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded wrappers report Nothing here, and their setter silently ignores the value.
            If (isEmbedded = False) Then

                Return PrivateLateBoundObject.Scope
            End If

            Return Nothing
        End Get
        Set(ByVal value As ManagementScope)
            If (isEmbedded = False) Then

                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    <BrowsableAttribute(True)> _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = False) Then

                Return PrivateLateBoundObject.Path
            End If

            Return Nothing
        End Get
        Set(ByVal value As ManagementPath)
            If (isEmbedded = False) Then

                ' Validated with no scope or options, so a path whose class name does not match as
                ' text is bound and checked through WMI before it is accepted.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then

                    Throw New ArgumentException("Class name does not match.")
                End If

                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this changes the default scope for every later GetInstances and CreateInstance call
    ''' in the application domain that passes no scope.
    ''' </summary>
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal value As ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    <DescriptionAttribute("The Antecedent reference represents the Win32_BaseService containing the base service relied upon by the Dependent property of this class."), _
     BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Antecedent() As ManagementPath
        Get
            ' The reference is stored as object-path text and parsed into a new ManagementPath on
            ' each read; a null reference gives Nothing.
            If (Not (curObj("Antecedent")) Is Nothing) Then

                Return New ManagementPath(curObj("Antecedent").ToString())
            Else

                Return Nothing
            End If
        End Get
    End Property

    <DescriptionAttribute("The Dependent reference represents the Win32_BaseService containing a base service that is dependent on the Antecedent property of this class."), _
     BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Dependent() As ManagementPath
        Get
            If (Not (curObj("Dependent")) Is Nothing) Then

                Return New ManagementPath(curObj("Dependent").ToString())
            Else

                Return Nothing
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTypeOfDependencyNull() As Boolean
        Get
            ' Needed because TypeOfDependency returns Unknown (0) both for a stored 0 and for a
            ' missing value; this property separates the two cases.
            If (curObj("TypeOfDependency") Is Nothing) Then
                Return True
            Else
                Return False
            End If

        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
     BrowsableAttribute(True), _
     DescriptionAttribute("The nature of the service to service dependency. This property describes that the associated service must have completed (value=2), must be started (3) or must not be started (4) in order for the service to function."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property TypeOfDependency() As TypeOfDependencyValues
        Get
            ' For example, a stored 3 converts to Service_Must_Be_Started, and a null value
            ' converts to Unknown.
            If (curObj("TypeOfDependency") Is Nothing) Then

                Return CType(Convert.ToInt32(0), TypeOfDependencyValues)
            Else

                Return CType(Convert.ToInt32(curObj("TypeOfDependency")), TypeOfDependencyValues)
            End If

        End Get
    End Property

#End Region

#Region "Private methods and properties"

    ''' <summary>
    ''' A case-insensitive invariant-culture comparison of path.ClassName avoids any WMI traffic
    ''' when the class name matches. Otherwise a ManagementObject is built from the scope, path and
    ''' options, and its __CLASS and __DERIVATION values are inspected, which means reading the
    ''' object from WMI.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean

        If ((Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else

            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If

    End Function

    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean

        If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' __DERIVATION lists the class's ancestor names. Matching any of them lets subclass
            ' instances pass, and the loop returns on the first match.
            Dim parents As Array = CType(theObj("__DERIVATION"), Array)

            If Not (parents) Is Nothing Then
                Dim count As Integer = 0

                Do While (count < parents.Length)
                    If (String.Compare(CType(parents.GetValue(count), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    count = (count + 1)
                Loop
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Found by the component model through its ShouldSerialize naming pattern; a False result
    ''' drives the blank display in WMIValueTypeConverter.ConvertTo and keeps a null value from
    ''' being treated as set.
    ''' </summary>
    Private Function ShouldSerializeTypeOfDependency() As Boolean

        If (Me.IsTypeOfDependencyNull = False) Then
            Return True
        End If

        Return False
    End Function

#End Region

#Region "Methods"

    <BrowsableAttribute(True)> _
    Public Sub CommitObject()

        ' Put writes the bound object's current property values back to WMI; for embedded wrappers
        ' this call does nothing.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared Function ConstructPath(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath) As String

        ' Example: key paths A and B produce
        ' "root\CimV2:Win32_DependentService.Antecedent="A",Dependent="B"". Each reference is
        ' appended as its ToString text in double quotes, with backslashes and quotes escaped,
        ' and both references must be non-null.
        Dim strPath As String = "root\CimV2:Win32_DependentService"
        strPath = (strPath + (".Antecedent=""" + keyAntecedent.ToString().Replace("\", "\\").Replace("""", "\""") + """"))
        strPath = (strPath + (",Dependent=""" + keyDependent.ToString().Replace("\", "\\").Replace("""", "\""") + """"))

        Return strPath
    End Function

    Public Shared Function GetInstances() As DependentServiceCollection

        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As DependentServiceCollection

        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As DependentServiceCollection

        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As DependentServiceCollection

        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As DependentServiceCollection

        ' Scope order: the argument, then StaticScope, then a new scope on root\CimV2.
        If (mgmtScope Is Nothing) Then

            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath

        pathObj.ClassName = "Win32_DependentService"
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)

        ' The default options set EnsureLocatable so that returned objects carry full paths, which
        ' Path and Delete depend on. Options supplied by the caller are used unchanged.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If

        Return New DependentServiceCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As DependentServiceCollection

        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As DependentServiceCollection

        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As DependentServiceCollection

        If (mgmtScope Is Nothing) Then

            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The condition becomes the WHERE text of the query, and selectedProperties limits the
        ' returned properties. A Nothing value for either leaves that part of the query out, which
        ' selects all instances or all properties.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_DependentService", condition, selectedProperties))

        ' Unlike the other overload, this one always uses its own options with EnsureLocatable
        ' set; callers cannot supply any.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions()

        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions

        Return New DependentServiceCollection(ObjectSearcher.Get)
    End Function

    <BrowsableAttribute(True)> _
    Public Shared Function CreateInstance() As DependentService

        Dim mgmtScope As ManagementScope = Nothing

        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' The path holds only the class name, so the namespace comes from the scope chosen above.
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim mgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)

        ' The new instance exists only in memory until CommitObject calls Put. Because a
        ' ManagementObject is passed, the wrapper is bound rather than embedded.
        Return New DependentService(mgmtClass.CreateInstance())
    End Function

    <BrowsableAttribute(True)> _
    Public Sub Delete()

        ' Removes the WMI instance identified by the bound object's path.
        PrivateLateBoundObject.Delete()
    End Sub

#End Region

    ''' <summary>
    ''' Read-only view of the WMI system properties whose names start with a double underscore.
    ''' ExpandableObjectConverter lets a property grid expand it, and each getter reads the current
    ''' value from the wrapped object.
    ''' </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <BrowsableAttribute(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Cast directly to a String array; it holds the same ancestor list that
                ' CheckIfProperClass walks.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
