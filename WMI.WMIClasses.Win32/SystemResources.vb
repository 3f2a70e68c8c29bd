Option Strict Off
Option Explicit On

Imports System
Imports System.Management
Imports System.ComponentModel
Imports System.Globalization


'/ <summary>
'/ The System.Management.ManagementClass can be used to manipulate management information.
'/ </summary>
Public Class SystemResources
    Inherits System.ComponentModel.Component
    
    Private PrivateSystemProperties As ManagementSystemProperties
    
    Private PrivateLateBoundObject As ManagementObject
    
    ''' <summary>
    ''' Starts as True. No member shown here reads it.
    ''' </summary>
    Private AutoCommitProp As Boolean = True
    
    Private embeddedObj As ManagementBaseObject
    
    Private curObj As ManagementBaseObject
    
    Private isEmbedded As Boolean = False
    
    ''' <summary>
    ''' Namespace and class used by CreateInstance and by ManagementClassName when no object
    ''' gives its own class.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    Private Shared CreatedClassName As String = "Win32_SystemResources"
    
    ''' <summary>
    ''' Shared by every instance and every thread. While it is Nothing, each call that needs a
    ''' scope builds a new one on root\CimV2.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    '/ <summary>
    '/ The Constructor when a <ManagementPath> of the <ManagementObject> is not specified.
    '/ </summary>
    Public Sub New()
        ' No scope, path or options: the result is an unbound object in the default scope.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    '/ <summary>
    '/ The Constructor for the "keys" if of the <ManagementObject>  are specified.
    '/ </summary>
    Public Sub New(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
        ' Builds the key path from the two references and checks that it names this class
        ' before binding.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    '/ <summary>
    '/ The Constructor. It creates an instance of an object within a specified ManagementScope.
    '/ </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    '/ <summary>
    '/ The Constructor. It creates an instance of an object within a specified ManagementScope.
    '/ </summary>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    '/ <summary>
    '/ The Constructor. It creates an instance of an object within a specified ManagementScope.
    '/ </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    '/ <summary>
    '/ The Constructor. It creates an instance of an object in the default scope.
    '/ </summary>
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    '/ <summary>
    '/ The Constructor. It creates an instance of an object within a specified ManagementScope.
    '/ </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' curObj is still Nothing at this point, so ManagementClassName falls back to
        ' Win32_SystemResources and the path is checked against that name. A Nothing path
        ' skips the check and leaves the object unbound.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' The object is created with the given scope, path and options. A Nothing path leaves
        ' it unbound.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    '/ <summary>
    '/ The Constructor. It cretes an instance of an object.
    '/ </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        ' Objects whose class is neither Win32_SystemResources nor derived from it are
        ' rejected with an ArgumentException instead of being wrapped.
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '/ <summary>
    '/ The Constructor. It cretes an instance of an object.
    '/ </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        ' Embedded mode: no ManagementObject is kept, so Scope and Path read as Nothing. Their
        ' setters and CommitObject then do nothing.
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
    
    '/ <summary>
    '/ Gets the WMI namespace where an instance of the class is created by default.
    '/ </summary>
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    '/ <summary>
    '/ Gets the name of the class used in the WMI namespace.
    '/ </summary>
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' The name is taken from the wrapped object's own __CLASS, so a wrapper over a
            ' derived class reports the derived name. A missing or empty __CLASS falls back to
            ' Win32_SystemResources.
            If ((Not (curObj) Is Nothing)  _
                        AndAlso (Not (curObj.ClassPath) Is Nothing)) Then
                strRet = CType(curObj("__CLASS"),String)
                If ((strRet Is Nothing)  _
                            OrElse (strRet = String.Empty)) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property
    
    '/ <summary>
    '/ The class "system" properties.
    '/ </summary>
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    '/ <summary>
    '/ The underlying lateBound <ManagementObject>.
    '/ </summary>
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    '/ <summary>
    '/ The <ManagementScope> (namesace) in which the object is to be managed. 
    '/ Sets to default namespace if no <ManagementScope> is specified.
    '/ </summary>
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects have no scope, so reads give Nothing and writes are ignored.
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
    
    '/ <summary>
    '/ Indicates if the object will be persisted to WMI before destroying the wrapper object.
    '/ </summary>
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    '/ <summary>
    '/ The <ManagementPath> to the WMI object.
    '/ </summary>
    <BrowsableAttribute(true)>  _
    Public Property Path() As ManagementPath
        Get
            ' Embedded objects have no path, so reads give Nothing and writes are ignored
            ' without any class check.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' Here curObj is already set, so the new path must name the class of the
                ' wrapped object, or a class whose derivation list contains that name.
                ' Otherwise an ArgumentException is thrown and the old path is kept.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    '/ <summary>
    '/ The static <ManagementScope> (namesace) to be used as the default scope for object 
    '/ manipulations.
    '/ Initially set to the default WMI root namespace.
    '/ </summary>
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    '/ <summary>
    '/ The reference to a computer system.
    '/ </summary>
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Description("The GroupComponent reference represents the computer system where the resource is located.")>  _
    Public ReadOnly Property GroupComponent() As ManagementPath
        Get
            ' The reference comes back as path text. Each read builds a new ManagementPath
            ' from it, so changing the returned path does not change the object. A null
            ' reference gives Nothing.
            If (Not (curObj("GroupComponent")) Is Nothing) Then
                Return New ManagementPath(curObj("GroupComponent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    '/ <summary>
    '/ The reference to the resource (such as I/O services, memory resources) 
    '/ available on the computer system.
    '/ </summary>
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Description("The PartComponent reference represents the the resource (such as I/O services, memory resources) available on the computer system.")>  _
    Public ReadOnly Property PartComponent() As ManagementPath
        Get
            ' As with GroupComponent, each read gives a new ManagementPath, and a null
            ' reference gives Nothing.
            If (Not (curObj("PartComponent")) Is Nothing) Then
                Return New ManagementPath(curObj("PartComponent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    '''  Checks whether the given path refers to an instance of this WMI class.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' Fast path: this compares only the class name written in the path text, ignoring
        ' case. Only when that fails is a ManagementObject built from the path, so that a path
        ' naming a derived class can still pass through its __CLASS or __DERIVATION values.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    '''  Checks whether the given object is of this WMI class or derives from it.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __CLASS did not match, so the object is still accepted when
            ' Win32_SystemResources (or the current class name) appears anywhere in its
            ' __DERIVATION list. Each entry is compared ignoring case, in invariant culture.
            Dim parents As Array = CType(theObj("__DERIVATION"),Array)
            If ((Not (parents) Is Nothing)) Then
                Dim Ctr As Integer = 0
                For Ctr = 0 To parents.Length - 1
                    If (String.Compare(CType(parents.GetValue(Ctr),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next
            End If
        End If
        Return false
    End Function
    
    '/ <summary>
    '/ Commits the object to WMI.
    '/ </summary>
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        If ((isEmbedded = false)) Then
            ' Put writes the current property values to WMI. In embedded mode nothing is
            ' written.
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    '/ <summary>
    '/ Private function to construct the full path of an instance of this class.
    '/ </summary>
    Private Shared Function ConstructPath(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath) As String
        ' Both keys must be non-Nothing, because ToString is called on each. Each key text is
        ' put in double quotes, with backslashes and quotes escaped. For example, keys G and P give
        ' root\CimV2:Win32_SystemResources.GroupComponent="G",PartComponent="P".
        Dim strPath As String = "root\CimV2:Win32_SystemResources"
        strPath = String.Concat(strPath, String.Concat(".GroupComponent=""", keyGroupComponent.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        strPath = String.Concat(strPath, String.Concat(",PartComponent=""", keyPartComponent.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        Return strPath
    End Function
    
    '/ <summary>
    '/ Returns all the instances.
    '/ </summary>
    Public Shared Function GetInstances() As SystemResourcesCollection
        ' The typed Nothing values pick the EnumerationOptions overload, which lists the
        ' instances through the class instead of a query.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    '/ <summary>
    '/ Returns all the instances based on the given condition.
    '/ </summary>
    Public Shared Function GetInstances(ByVal condition As String) As SystemResourcesCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    '/ <summary>
    '/ Returns all the instances with only the selected properties.
    '/ </summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As SystemResourcesCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    '/ <summary>
    '/ Returns all the instances with only the selected properties based on the given condition.
    '/ </summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemResourcesCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    '/ <summary>
    '/ Returns all the available instances.
    '/ </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SystemResourcesCollection
        ' Scope is chosen in this order: the argument, then StaticScope, then a fresh scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_SystemResources"
        pathObj.NamespacePath = "root\CimV2"
        Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Options supplied by the caller are used as given, so EnsureLocatable is set only on
        ' the defaults built here.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' EnsureLocatable asks WMI to fill in __PATH, __RELPATH and __SERVER on each
            ' returned object. Path, Put and Delete on the wrappers need those values.
            enumOptions.EnsureLocatable = true
        End If
        Return New SystemResourcesCollection(ClassObj.GetInstances(enumOptions))
    End Function
    
    '/ <summary>
    '/ Returns all the instances based on the given condition.
    '/ </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SystemResourcesCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    '/ <summary>
    '/ Returns all the instances with only the selected properties.
    '/ </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SystemResourcesCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    '/ <summary>
    '/ Returns all the instances with only the selected properties based on the given 
    '/ condition.
    '/ </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemResourcesCollection
        ' Scope is chosen in the same order as in the enumeration overload: the argument, then
        ' StaticScope, then a fresh scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition is the text of a WQL WHERE clause, without the keyword. A Nothing
        ' condition selects every instance, and a Nothing property list selects all
        ' properties.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SystemResources", condition, selectedProperties))
        ' Enumeration options are fixed here and the caller cannot supply any. Results are
        ' always locatable.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New SystemResourcesCollection(ObjectSearcher.Get)
    End Function
    
    '/ <summary>
    '/ Creates a <SystemResources> WMI instance.
    '/ </summary>
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As SystemResources
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' tmpMgmtClass.CreateInstance returns a ManagementObject, so the non-embedded
        ' constructor is chosen. The new instance lives only in memory until CommitObject
        ' calls Put.
        Return New SystemResources(tmpMgmtClass.CreateInstance)
    End Function
    
    '/ <summary>
    '/ Deletes the WMI object.
    '/ </summary>
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' This removes the instance from WMI itself, not only this wrapper.
        PrivateLateBoundObject.Delete
    End Sub
    
    '/ <summary>
    '/ Collection of instances of the class.
    '/ </summary>
    Public Class SystemResourcesCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            ObjectCollection = objCollection
        End Sub
        
        '/ <summary>
        '/ Returns number of items in the collection.
        '/ </summary>
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property
        
        '/ <summary>
        '/ Property to decide thread safety.
        '/ </summary>
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                ' Thread safety is reported by the underlying collection, not by this wrapper.
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        '/ <summary>
        '/ Property to return the root of the collection.
        '/ </summary>
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' The lock object is this wrapper, not the underlying
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        '/ <summary>
        '/ Method to copy the collection.
        '/ </summary>
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Do While (i < (index + ObjectCollection.Count))
                ' Each ManagementObject copied into the array is replaced in place by a
                ' SystemResources wrapper. The array must therefore accept SystemResources
                ' elements, for example Object().
                array.SetValue(New SystemResources(CType(array.GetValue(i),ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        '/ <summary>
        '/ Returns the enumerator for this class.
        '/ </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New SystemResourcesEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        '/ <summary>
        '/ Enumerator implementation for enumerating instances of the class.
        '/ </summary>
        Public Class SystemResourcesEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            '/ <summary>
            '/ Returns the current <SystemResources> instance from the enumerator.
            '/ </summary>
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads at the
                    ' same position return distinct SystemResources objects.
                    Return New SystemResources(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            '/ <summary>
            '/ Moves the enumerator to the next entry.
            '/ </summary>
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function
            
            '/ <summary>
            '/ Resets the enumerator.
            '/ </summary>
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '/ <summary>
    '/ TypeConverter to handle particular datatype(s).
    '/ </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            ' All conversion work is passed on to the converter registered for baseType. This
            ' class only changes ConvertTo.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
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
            ' A property whose descriptor says its value should not be serialized is shown as
            ' "(none)" instead of being converted.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return "(none)"
            Else
                Return baseConverter.ConvertTo(context, culture, value, destinationType)
            End If
        End Function
    End Class
    
    '/ <summary>
    '/ Represents WMI system properties of the class.
    '/ </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        '/ <summary>
        '/ Gets the Genus of the object.
        '/ </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' __GENUS, __PROPERTY_COUNT and the other values below are read on each access
                ' from the object passed to the constructor.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        '/ <summary>
        '/ Gets the name of this class.
        '/ </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        '/ <summary>
        '/ Gets the name of the parent super class.
        '/ </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        '/ <summary>
        '/ Gets the name of the top-level class from which this class is derived.
        '/ </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        '/ <summary>
        '/ Gets the Relative Path to the class or instance.
        '/ </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        '/ <summary>
        '/ Gets the number of properties in the class.
        '/ </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        '/ <summary>
        '/ Gets the Array of parent classes to this class.
        '/ </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [DERIVATION]() As String()
            Get
                ' The cast expects __DERIVATION to hold a string array. A null value gives
                ' Nothing.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        '/ <summary>
        '/ Gets the Server hosting the WMI namespace.
        '/ </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        '/ <summary>
        '/ Gets the Namespace of the class.
        '/ </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        '/ <summary>
        '/ Gets the combination of relative path to the object.
        '/ </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [PATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
