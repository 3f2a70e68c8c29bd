' Wraps one WMI Win32_AccountSID instance from root\CimV2 and exposes its two reference keys,
' Element and Setting, as typed ManagementPath values. The object held is either a live
' ManagementObject bound to a path or a ManagementBaseObject such as an embedded value, and curObj
' points at whichever one was given. Every constructor checks the class against __CLASS or
' __DERIVATION before keeping the object. Element, Setting and ManagementClassName read through
' curObj, while Scope, Path and CommitObject check isEmbedded before touching the live object.
' Shared GetInstances and CreateInstance resolve a scope in a fixed order: the caller's scope,
' then the shared StaticScope, then a new root\CimV2 scope. Results come back in a nested
' collection whose enumerator and CopyTo hand out AccountSID wrappers.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports System.CodeDom
Imports System.Globalization


'*************************************************************************************************************
'* Class that represents WMI object of type Win32_AccountSID
'*************************************************************************************************************
'* Used Data Objects
'*     - Win32_AccountSID
'* 
'*************************************************************************************************************
Public Class AccountSID
    Inherits System.ComponentModel.Component
    ''' <summary>
    ''' System-property view over the same object that curObj refers to, so both always describe one
    ''' WMI object.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Assigned only by the path-based and ManagementObject constructors; it stays Nothing when the
    ''' instance was built from a ManagementBaseObject.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    Private AutoCommitProp As Boolean = True
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor; it is then the object that curObj refers
    ''' to.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject
    ''' <summary>
    ''' The single object that the typed properties read, pointing at either the live object or the
    ''' embedded one.
    ''' </summary>
    Private curObj As ManagementBaseObject

#Region "Private variables used to hold the embedded property values, if any"


    ''' <summary>
    ''' Becomes True only in the ManagementBaseObject constructor. Scope, Path and CommitObject use
    ''' it to skip work that needs a live, path-bound object.
    ''' </summary>
    Private isEmbedded As Boolean = False
#End Region

    ''' <summary>
    ''' Namespace used when a default scope or class path has to be built.
    ''' </summary>
    Shared CreatedWmiNamespace As String = "root\CimV2"
    ''' <summary>
    ''' Class name used for default paths, queries, ConstructPath and as the fallback value of
    ''' ManagementClassName.
    ''' </summary>
    Shared CreatedClassName As String = "Win32_AccountSID"
    ''' <summary>
    ''' Backing field of StaticScope. Because it is Shared, one value applies to every caller of
    ''' GetInstances and CreateInstance that passes no scope of its own.
    ''' </summary>
    Shared statMgmtScope As ManagementScope = Nothing

#Region "Constructors and Destructor"
    '*********************************************************
    '* Default Constructor
    '*********************************************************
    Public Sub New()
        ' With a Nothing path the class check is skipped, so this creates an unbound
        ' ManagementObject that a caller can point somewhere later through Path.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    '*********************************************************
    '* Constructor to initialize key properties
    '*********************************************************
    Public Sub New(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
        ' The key paths become a quoted Win32_AccountSID path string. No scope is given, so
        ' ManagementObject's default scope applies.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub

    '*********************************************************
    '* Constructor to initialize key properties
    '*********************************************************
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
        ' Same as the key-only constructor, but the caller's scope is used to bind the object.
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub

    '*********************************************************
    '* Constructor for initializing a managed object path
    '*********************************************************
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub

    '*********************************************************
    '* Constructor for initializing a managed object path
    '* with management scope info
    '*********************************************************
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub

    '*********************************************************
    '* Constructor for initializing a managed object path
    '*********************************************************
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub

    '*********************************************************
    '* Constructor for initializing a managed object path
    '* with management scope info and get options
    '*********************************************************
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' The check runs only when a path is given. It first compares path.ClassName with
        ' ManagementClassName. Only when that fails does it bind a temporary object and read
        ' __CLASS and __DERIVATION. Because curObj is still Nothing at this point,
        ' ManagementClassName yields "Win32_AccountSID".
        If Not (path Is Nothing) AndAlso Not CheckIfProperClass(mgmtScope, path, getOptions) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' From here on, the typed properties read the live object.
        curObj = PrivateLateBoundObject
    End Sub

    '*********************************************************
    '* Constructor to initialize the object using an existing
    '* Management Object
    '*********************************************************
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        ' Accepts the object when its __CLASS matches Win32_AccountSID case-insensitively, or when
        ' the class derives from it.
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Accepts a ManagementBaseObject that has no path or scope of its own. A value statically
    ''' typed as ManagementObject selects the more specific constructor above instead, so only
    ''' base-typed arguments get embedded handling.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' Marks the instance as embedded, so Scope and Path return Nothing and CommitObject
            ' does nothing.
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
#End Region

    '*********************************************************
    '* Property: OriginatingNamespace
    '*********************************************************
    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A constant that does not depend on the scope or path the object was actually bound
            ' with.
            Return "root\CimV2"
        End Get
    End Property


    '*********************************************************
    '* Property: ManagementClassName
    '*********************************************************
    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the constant and switches to the object's own __CLASS once curObj has a
            ' class path. An empty or Nothing __CLASS falls back to the constant. After
            ' construction this can therefore name a derived class, and the class checks then
            ' compare against that name.
            Dim strRet As String = CreatedClassName
            If Not (curObj Is Nothing) Then
                If Not (curObj.ClassPath Is Nothing) Then
                    strRet = CStr(curObj("__CLASS"))
                    If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    '*********************************************************
    '* Property: SystemProperties
    '*********************************************************
    <BrowsableAttribute(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    '*********************************************************
    '* Property: LateBoundObject
    '*********************************************************
    <BrowsableAttribute(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' If the object has embedded properties in it, return the embedded
            ' object, otherwise return the WMI object.
            Return curObj
        End Get
    End Property

    '*********************************************************
    '* Property: Scope
    '*********************************************************
    <BrowsableAttribute(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' An embedded object has no scope of its own, so Nothing is returned, and the setter
            ' below silently ignores the assignment.
            If Not isEmbedded Then Return PrivateLateBoundObject.Scope Else Return Nothing
        End Get
        Set(ByVal Value As ManagementScope)
            If Not isEmbedded Then PrivateLateBoundObject.Scope = Value

        End Set
    End Property

    '*********************************************************
    '* Property: AutoCommit
    '*********************************************************
    <BrowsableAttribute(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = Value
        End Set
    End Property

    '*********************************************************
    '* Property: Path
    '*********************************************************
    <BrowsableAttribute(True)> _
    Public Property Path() As ManagementPath
        Get
            ' Nothing for embedded objects, and the setter below ignores assignments in that case.
            If Not isEmbedded Then Return PrivateLateBoundObject.Path Else Return Nothing
        End Get
        Set(ByVal Value As ManagementPath)
            If Not isEmbedded Then
                ' The new path is checked with no scope or options. If the class-name comparison
                ' fails, the fallback bind uses the default scope rather than this object's Scope.
                ' After construction the comparison is against the bound object's __CLASS, as
                ' returned by ManagementClassName.
                If Not CheckIfProperClass(Nothing, Value, Nothing) = True Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    '*********************************************************
    '* Public static scope property which is used by the 
    '* various GetInstances and CreateInstance methods.
    '*********************************************************
    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Read by the GetInstances overloads that take no scope and by CreateInstance whenever
            ' no explicit scope is supplied.
            Return statMgmtScope
        End Get
        Set(ByVal Value As ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

#Region "Property Element"
    '********************************************
    '* Property:Element
    '********************************************
    <DescriptionAttribute("The account")> _
    <BrowsableAttribute(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Element() As ManagementPath
        Get
            ' The WMI reference text is parsed into a ManagementPath. A missing or Nothing value
            ' gives Nothing rather than an empty path.
            If Not (curObj("Element") Is Nothing) Then
                Return New ManagementPath(curObj("Element").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region
#Region "Property Setting"
    '********************************************
    '* Property: Setting
    '********************************************
    <DescriptionAttribute("The SID of the account")> _
    <BrowsableAttribute(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Setting() As ManagementPath
        Get
            ' Same conversion as Element. The reference text becomes a ManagementPath, and Nothing
            ' stays Nothing.
            If Not (curObj("Setting") Is Nothing) Then
                Return New ManagementPath(curObj("Setting").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Methods"

    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' The cheap name-only test comes first. The comparison ignores case and uses the invariant
        ' culture, so "win32_accountsid" also matches.
        If Not (path Is Nothing) AndAlso (String.Compare(path.ClassName, ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            ' On a name mismatch, a throwaway ManagementObject is built from the same scope, path
            ' and options, and its class data is inspected instead.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    '*********************************************************
    '* Private helper method to determine if the managementobject
    '* is of the proper class, or derived from the proper class.
    '* Returns true if either case applies, false if not.
    '*********************************************************
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' First test: an exact class match, ignoring case, on __CLASS.
        If Not (theObj Is Nothing) AndAlso (String.Compare(CStr(theObj("__CLASS")), ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            ' __DERIVATION lists the superclasses. For example, a class whose list contains
            ' Win32_AccountSID passes. A missing list leads straight to False.
            Dim parentClasses As Array = CType(theObj("__DERIVATION"), Array)
            If Not (parentClasses Is Nothing) Then
                Dim count As Integer = 0
                For count = 0 To parentClasses.Length - 1
                    If (String.Compare(CStr(parentClasses.GetValue(count)), ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next count
            End If
        End If
        ' A False result makes every caller throw ArgumentException("Class name does not match.").
        Return False
    End Function

    '*********************************************************
    '* Public method to Save Object
    '*********************************************************
    <BrowsableAttribute(True)> _
    Public Sub CommitObject()
        ' Put writes the live object back to WMI. For embedded objects nothing is written. Element
        ' and Setting are read-only here, so any changes reach the object through LateBoundObject.
        If Not (isEmbedded) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    '**********************************************
    '* Private Constructpath method
    '**********************************************
    Private Shared Function ConstructPath(ByVal keyElement As Management.ManagementPath, ByVal keySetting As Management.ManagementPath) As String
        ' Example: keys A and B give "root\CimV2:Win32_AccountSID.Element="A",Setting="B"". Each
        ' key is inserted as its ToString() text, quoted and with backslashes and quotes
        ' escaped, so both keys are required, and a Nothing key throws here.
        Dim strPath As String = "root\CimV2:Win32_AccountSID"
        strPath = String.Concat(strPath, ".Element=""" + keyElement.ToString().Replace("\", "\\").Replace("""", "\""") + """")
        strPath = String.Concat(strPath, ",Setting=""" + keySetting.ToString().Replace("\", "\\").Replace("""", "\""") + """")
        Return strPath
    End Function

    '*********************************************************
    '* Method: GetInstances
    '* Returns multiple instances of class as a collection
    '*********************************************************
    Public Overloads Shared Function GetInstances() As AccountSIDCollection
        ' Passing Nothing for both arguments triggers the scope fallback and the default locatable
        ' enumeration options.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))

    End Function

    '*********************************************************
    '* Method: GetInstances(String condition)
    '* Returns a filtered collection based on the condition
    '*********************************************************
    Public Overloads Shared Function GetInstances(ByVal condition As String) As AccountSIDCollection
        ' With no selected properties, the query returns all properties.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '*********************************************************
    '* Method: GetInstances(String[] selectedProperties)
    '* Returns a collection of selected properties.
    '*********************************************************
    Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As AccountSIDCollection
        ' With no condition, the query has no WHERE clause and returns every instance.
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '*********************************************************
    '* Method: GetInstances(string condition, 
    '*                      String[] selectedProperties)
    '* Returns a collection of selected properties
    '* that satisfy a condition.
    '*********************************************************
    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As AccountSIDCollection
        ' Both the filter and the projection are passed on, while the scope falls back as
        ' described above.
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '*********************************************************
    '* Method: GetInstances(ManagementScope, EnumerationOptions)
    '* Returns a collection 
    '*********************************************************
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As AccountSIDCollection
        ' The scope is resolved as the explicit argument, then StaticScope, then a fresh
        ' root\CimV2 scope. The fresh scope lives only for this call and is not stored in
        ' StaticScope.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If

        Dim pathObj As New ManagementPath()
        ' The class path names both class and namespace, and it is bound with the resolved scope.
        pathObj.ClassName = CreatedClassName
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Options supplied by the caller are used unchanged. Only the default options get
        ' EnsureLocatable, which makes returned objects carry their paths so they can later be
        ' saved or deleted.
        If enumOptions Is Nothing Then
            enumOptions = New EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If
        ' Enumerates every instance of the class without a query, then wraps the raw collection.
        Return New AccountSIDCollection(clsObject.GetInstances(enumOptions))
    End Function

    '*********************************************************
    '* Method: GetInstances(ManagementScope, String condition)
    '* Returns a filtered collection
    '*********************************************************
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As AccountSIDCollection
        ' Forwards the caller's scope and condition, with all properties selected.
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    '*********************************************************
    '* Method: GetInstances(ManagementScope, String[] selectedProperties)
    '* Returns a collection of selected properties.
    '*********************************************************
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As AccountSIDCollection
        ' Forwards the caller's scope and property list, with no filter.
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '*********************************************************
    '* Method: GetInstances(ManagementScope, string condition, 
    '*                      String[] selectedProperties)
    '* Returns a collection of selected properties 
    '* that satisfy a condition.
    '*********************************************************
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As AccountSIDCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds the WQL from its parts. For example, selectedProperties {"Element"}
        ' with condition "X" gives SELECT Element FROM Win32_AccountSID WHERE X.
        Dim objectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery(CreatedClassName, condition, selectedProperties))
        ' Unlike the enumeration overload, this path always uses fresh options with
        ' EnsureLocatable set, and the caller cannot change them.
        Dim enumOptions As New EnumerationOptions()
        enumOptions.EnsureLocatable = True
        objectSearcher.Options = enumOptions
        Return New AccountSIDCollection(objectSearcher.Get())
    End Function

    '*********************************************************
    '* Method CreateInstance()
    '* Creates a managementobject using the management scope, 
    '* classname namespace and path of the parameterless class
    '*********************************************************
    <BrowsableAttribute(True)> _
    Public Shared Function CreateInstance() As AccountSID
        ' Same scope fallback as GetInstances, but without an explicit scope argument.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' The path holds only the class name, so the namespace comes from the resolved scope.
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim mgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only in memory until CommitObject calls Put. It is wrapped
        ' through the ManagementObject constructor, which checks its class.
        Return New AccountSID(mgmtClass.CreateInstance())
    End Function

    '*********************************************************
    '* Method: Delete()
    '* Deletes the object from the WMI Repository.
    '*********************************************************
    <BrowsableAttribute(True)> _
    Public Sub Delete()
        ' Removes from WMI the instance that the live object's current Path identifies.
        PrivateLateBoundObject.Delete()
    End Sub

#End Region

#Region "Collection to hold the instances"
    '*********************************************************
    '* Class AccountSIDCollection
    '*********************************************************
    Public Class AccountSIDCollection
        Implements ICollection
        ''' <summary>
        ''' The raw WMI results. Elements are turned into AccountSID wrappers only when they are
        ''' enumerated or copied.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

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

        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns the wrapper itself, not the inner collection's sync root.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Copying is done in two passes. The raw ManagementObjects are copied first, then each
            ' slot is replaced by a wrapper. For example, 3 results copied at index 2 fill slots
            ' 2, 3 and 4. The array's element type must therefore accept both ManagementObject and
            ' AccountSID, as Object() does.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            ' This is the exclusive end of the copied range, index plus the number of results.
            Dim last As Integer = index + ObjectCollection.Count
            Do While (i < last)
                array.SetValue(New AccountSID(CType(array.GetValue(i), ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Wraps the raw enumerator so that Current yields AccountSID objects instead of
            ' ManagementObjects.
            Return New AccountSIDEnumerator(ObjectCollection.GetEnumerator())
        End Function

        '#################################################
        '# Enumerator implementation for nested class.
        '#################################################
        Public Class AccountSIDEnumerator
            Implements IEnumerator
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Each read creates a new wrapper and repeats the class check. Two reads at
                    ' the same position give distinct AccountSID objects over the same
                    ' ManagementObject.
                    Return New AccountSID(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Advancing and resetting are passed straight to the WMI enumerator, so the
                ' position is kept only there.
                Return ObjectEnumerator.MoveNext()
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

        End Class

    End Class
#End Region

#Region "Type Converter for Property Proxy Classes"

    ''' <summary>
    ''' Each overridden member forwards to the converter registered for the wrapped type. The only
    ''' exception is ConvertTo, which can blank out values that should not be serialized.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            ' TypeDescriptor supplies the converter registered for baseType, and all later calls
            ' use it.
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

        Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If Not (context Is Nothing) Then
                ' When the property reports that its value should not be serialized, an empty
                ' string is returned for any destination type, so a designer shows a blank.
                ' Without a context, the base converter decides.
                If Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
                    Return String.Empty
                End If
            End If
            ' All other cases use the wrapped converter's normal conversion.
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class
#End Region

#Region "Support classes to handle Embedded (ValueType) Properties"

    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand this object into the system properties
    ''' below it.
    ''' </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        ''' <summary>
        ''' The same object reference the outer class was built with, so these values follow that
        ''' object.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        ''' <summary>
        ''' Each property below reads one WMI system property by its double-underscore name. The
        ''' brackets let names such as CLASS and NAMESPACE, which are Visual Basic keywords, serve
        ''' as identifiers.
        ''' </summary>
        <BrowsableAttribute(True)> _
        Public ReadOnly Property [GENUS]() As Int32
            Get
                ' __GENUS is read as a number. The CType conversion fails if the value is missing.
                Return CType(PrivateLateBoundObject("__GENUS"), Int32)
            End Get
        End Property
        <BrowsableAttribute(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property
        <BrowsableAttribute(True)> _
        Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property
        <BrowsableAttribute(True)> _
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property
        <BrowsableAttribute(True)> _
        Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property
        <BrowsableAttribute(True)> _
        Public ReadOnly Property [PROPERTY_COUNT]() As Int32
            Get
                ' __PROPERTY_COUNT is read as an Int32 through the same kind of conversion as
                ' __GENUS.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Int32)
            End Get
        End Property
        <BrowsableAttribute(True)> _
        Public ReadOnly Property [DERIVATION]() As String()
            Get
                ' The superclass list as a string array. A missing value gives Nothing.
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
        Public ReadOnly Property [PATH]() As String
            Get
                ' __PATH is the full path including server and namespace, while RELPATH above is
                ' the relative form.
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property

    End Class
#End Region

End Class
