' Wraps instances of the WMI class Win32_DeviceBus in root\CimV2 as a component, with typed access
' to its Antecedent and Dependent reference properties. An instance holds either a bound
' ManagementObject, built from a path, a scope or an existing object, or an embedded
' ManagementBaseObject. curObj points at whichever one is active, and all property reads go
' through it, while Scope, Path and CommitObject act only in the bound case. Constructors and the
' Path setter accept an object only if its __CLASS or one of its __DERIVATION entries matches the
' class name. The shared GetInstances overloads take the scope from the argument, else
' StaticScope, else a new root\CimV2 scope, and return a DeviceBusCollection that wraps each
' ManagementObject in a new DeviceBus as it is read.
Imports System.ComponentModel
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.Globalization

Public Class DeviceBus
    Inherits System.ComponentModel.Component


    ''' <summary>
    ''' Built over the same object that curObj points at, so the system properties always describe
    ''' the wrapped instance.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set by the path-based and ManagementObject constructors; stays Nothing when the wrapper was
    ''' built from a plain ManagementBaseObject.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject
    
    ''' <summary>
    ''' The active object behind ManagementClassName, LateBoundObject, Antecedent and Dependent,
    ''' whichever constructor ran.
    ''' </summary>
    Private curObj As ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor. Scope and Path then return Nothing and
    ''' ignore sets, and CommitObject does nothing.
    ''' </summary>
    Private isEmbedded As Boolean
    
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    Private Shared CreatedClassName As String = "Win32_DeviceBus"
    
    ''' <summary>
    ''' Shared by all instances; used by GetInstances and CreateInstance whenever no scope is passed
    ''' in.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    Public Sub New()
        ' With a Nothing path the class check is skipped, so the object starts with no path.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(keyAntecedent As ManagementPath, keyDependent As ManagementPath)
        ' Builds the key path from the two references with ConstructPath, which calls ToString on
        ' each, so both keys must be non-null.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(mgmtScope As ManagementScope, keyAntecedent As ManagementPath, keyDependent As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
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
    
    Public Sub New(mgmtScope As ManagementScope, path As ManagementPath, getOptions As ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' The check runs only for a non-null path. curObj is still Nothing here, so
        ' ManagementClassName yields Win32_DeviceBus. A path whose ClassName differs makes
        ' CheckIfProperClass fetch the object and inspect its __CLASS and __DERIVATION.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Wraps the given object itself as the bound instance, so Put and Delete act on it.
    ''' </summary>
    Public Sub New(theObject As System.Management.ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' A ManagementObject argument binds to the previous overload because it is the more specific
    ''' type, so only other ManagementBaseObject values reach this one and become embedded.
    ''' </summary>
    Public Sub New(theObject As ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(true)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(true)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from Win32_DeviceBus and replaces it with the object's __CLASS only when
            ' curObj and its ClassPath exist and __CLASS is non-empty. An instance of a derived
            ' class therefore reports the derived name.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(true)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects carry no scope here: the getter returns Nothing and a set is
            ' silently dropped.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Browsable(false)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <BrowsableAttribute(true)> _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' The check uses no scope or options. A path naming Win32_DeviceBus in any letter
                ' case passes without a fetch; any other class name leads to a lookup through the
                ' default scope.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(true)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Changing this affects every later GetInstances or CreateInstance call that passes no
            ' scope, across all callers.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Description("The Antecedent reference represents the properties of the system bus " & _
        "that is used by the logical device."), _
     BrowsableAttribute(true)> _
    Public ReadOnly Property Antecedent() As ManagementPath
        Get
            ' Reads the reference text from curObj and parses it into a new ManagementPath on
            ' every call; a missing value yields Nothing rather than an empty path.
            If (Not (curObj("Antecedent")) Is Nothing) Then
                Return New ManagementPath(curObj("Antecedent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Description("The Dependent reference represents the properties of the logical devic" & _
        "e that is using the system bus."), _
     BrowsableAttribute(true)> _
    Public ReadOnly Property Dependent() As ManagementPath
        Get
            ' Same pattern as Antecedent, for the device side of the association.
            If (Not (curObj("Dependent")) Is Nothing) Then
                Return New ManagementPath(curObj("Dependent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    Private Function CheckIfProperClass(mgmtScope As ManagementScope, path As ManagementPath, OptionsParam As ObjectGetOptions) As Boolean
        ' Comparison is case-insensitive and culture-invariant, so "win32_devicebus" matches. When
        ' path is Nothing or names another class, a ManagementObject is created and checked by its
        ' own properties, which requires reading it from WMI.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean
        ' The object's own __CLASS is checked first. After that, each ancestor listed in
        ' __DERIVATION is tried, so an instance of a class derived from Win32_DeviceBus is
        ' accepted when that name appears anywhere in the list.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            ' A missing __DERIVATION array leaves the result false.
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    <BrowsableAttribute(true)> _
    Public Sub CommitObject()
        ' Writes the bound object back with Put. An embedded object is not written.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath(keyAntecedent As ManagementPath, keyDependent As ManagementPath) As String
        ' The key paths are appended as their ToString text, quoted, with backslashes and quotes
        ' escaped. For Antecedent A and Dependent D the result is
        ' root\CimV2:Win32_DeviceBus.Antecedent="A",Dependent="D". Both
        ' keys must be non-null because ToString is called on each.
        Dim strPath As String = "root\CimV2:Win32_DeviceBus"
        ' Backslashes are doubled before quotes are escaped, so the backslash added in front of
        ' each quote is not doubled again. The text x\y"z becomes x\\y"z and then x\\y\"z; with
        ' the order reversed it would become x\\y\\"z and end the quoted value early.
        strPath = (strPath + (".Antecedent=""" + keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        strPath = (strPath + (",Dependent=""" + keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As DeviceBusCollection
        ' Enumerates every instance with default options and no filter.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(condition As String) As DeviceBusCollection
        ' Overloads that take a condition or a property list route to the query-based
        ' GetInstances.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(selectedProperties As String()) As DeviceBusCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(condition As String, selectedProperties As String()) As DeviceBusCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As DeviceBusCollection
        ' Scope precedence is the argument first, then StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' Enumerates through the class object itself, so all instances come back with no
        ' filtering.
        Dim mgmtPath As ManagementPath = New ManagementPath
        mgmtPath.ClassName = "Win32_DeviceBus"
        mgmtPath.NamespacePath = CreatedWmiNamespace
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Defaults are created only when the caller passes Nothing; caller-supplied options are
        ' used exactly as given, including their EnsureLocatable value.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New DeviceBusCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String) As DeviceBusCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As ManagementScope, selectedProperties As String()) As DeviceBusCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties As String()) As DeviceBusCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The condition becomes the WHERE clause and selectedProperties limits the returned
        ' properties. Objects built from a reduced property list lack the others, so Antecedent or
        ' Dependent may read as Nothing.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_DeviceBus", condition, selectedProperties))
        ' Unlike the enumeration overload, this one always uses fresh options with EnsureLocatable
        ' set; callers cannot supply their own here.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New DeviceBusCollection(ObjectSearcher.Get)
    End Function
    
    <BrowsableAttribute(true)> _
    Public Shared Function CreateInstance() As DeviceBus
        ' There is no scope parameter, so only StaticScope or a new root\CimV2 scope is used.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the wrapper is bound, not
        ' embedded, and CommitObject's Put stores the new instance.
        Return New DeviceBus(clsObject.CreateInstance)
    End Function
    
    <BrowsableAttribute(true)> _
    Public Sub Delete()
        ' Acts on the bound object.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Wraps the ManagementObjectCollection without copying it; items become DeviceBus wrappers
    ''' only when enumerated or copied out.
    ''' </summary>
    Public Class DeviceBusCollection
        Inherits Object
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(objCollection As ManagementObjectCollection)
            MyBase.New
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
        
        Public Sub CopyTo(array As System.Array, index As Integer) Implements ICollection.CopyTo
            ' Raw ManagementObjects are copied first, then each slot is replaced in place by a
            ' wrapper. With index 2 and Count 3, slots 2, 3 and 4 are overwritten, so the array's
            ' element type must accept both ManagementObject and DeviceBus, as Object() does.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New DeviceBus(CType(array.GetValue(nCtr),ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Each call wraps a new enumerator from the inner collection.
            Return New DeviceBusEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class DeviceBusEnumerator
            Inherits Object
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Creates a new DeviceBus on every read, so two reads of Current give distinct
                    ' wrappers over the same object.
                    Return New DeviceBus(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Delegates to the inner enumerator.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements IEnumerator.Reset
                ' Delegates to the inner enumerator.
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Forwards every call to the standard converter that TypeDescriptor returns for baseType; only
    ''' ConvertTo adds its own behaviour.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(baseType As System.Type)
            MyBase.New
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar As System.Attribute()) As PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As System.Type) As Object
            ' When a context is given and its property descriptor reports that the value should
            ' not be serialized, the text "NOT_SET" is returned whatever destinationType asks for.
            ' Without a context, conversion always goes to the base converter.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return "NOT_SET"
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Shown as an expandable node in property grids. Each property reads one WMI system property
    ''' by name from the shared object and casts it.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
    
        ''' <summary>
        ''' The same object the owning DeviceBus wraps, not a copy made by this class.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
    
        Public Sub New(ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub
    
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' CType turns a Nothing value into 0 for the Integer properties.
                Return CType(PrivateLateBoundObject("__GENUS"),Int32)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Int32)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [DERIVATION]() As String()
            Get
                ' The ancestor class list, the same data CheckIfProperClass walks.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [PATH]() As String
            Get
                ' The full object path including server and namespace, unlike RELPATH, which is
                ' relative to the namespace.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
