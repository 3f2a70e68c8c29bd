Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


'''<summary>Represents the manufacturing information for the devices supported by a driver.</summary>
Public Class SystemDriverPNPEntity
    Inherits System.ComponentModel.Component
    
    '''<summary>Private property to hold the WMI namespace in which the class resides.</summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    '''<summary>Private property to hold the name of WMI class which created this class.</summary>
    Private Shared CreatedClassName As String = "Win32_SystemDriverPNPEntity"
    
    '''<summary>Private member variable to hold the ManagementSystemProperties object.</summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    '''<summary>Private variable to hold the embedded property representing the instance.</summary>
    Private PrivateLateBoundObject As ManagementObject
    
    '''<summary>The current WMI object used</summary>
    Private curObj As ManagementBaseObject
    
    '''<summary>Flag to indicate if the instance is an embedded object.</summary>
    Private isEmbedded As Boolean = False
    
    '''<summary>Scope shared by all instances when no scope is given.</summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    '''<summary>Flag to indicate if changes are committed automatically.</summary>
    Private AutoCommitProp As Boolean = True
    
    '''<summary>The embedded object representing the instance.</summary>
    Private embeddedObj As ManagementBaseObject
    
    ''' <summary>
    ''' <P>The default constructor.</P>
    '''</summary>
    Public Sub New()
        ' Passes Nothing for scope, path and options. The result is unbound and its class is
        ' not checked.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' <P>Constructor to initialize the class with reference properties.</P>
    '''</summary>
    Public Sub New(ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath)
        ' The key path is built from both references. The scope is Nothing, so the default
        ' scope of ManagementObject applies, not StaticScope.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' <P>Constructor to initialize the class with path information</P>
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' <P>Constructor to initialize the class with WMI path information.</P>
    '''</summary>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        ' Scope is Nothing here too. Only the path and options come from the caller.
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    ''' <summary>
    ''' <P>Constructor to initialize the class with WMI scope and path information.</P>
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' <P>Constructor to initialize the class with path information.</P>
    '''</summary>
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' <P>Constructor to initialize the class with WMI scope path and options information.</P>
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' The class check runs only when a path is given, so the default constructor gets an
        ' unbound ManagementObject that is never checked.
        If (Not (path) Is Nothing) Then
            ' While this runs, curObj is still Nothing, so ManagementClassName returns the
            ' constant "Win32_SystemDriverPNPEntity". The path's class name is compared
            ' against that.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        ' A Nothing scope is passed straight through here. Only GetInstances and
        ' CreateInstance fall back to StaticScope; this constructor does not.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj and PrivateLateBoundObject point to the same object, so the property getters
        ' read one field whether the instance is bound or embedded.
        curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' <P>Constructor to initialize the class from an existing ManagementObject </P>
    '''</summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        ' An object whose __CLASS and ancestors do not include this class is rejected with
        ' ArgumentException.
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' <P>Constructor to initialize the class from an existing embedded object.</P>
    '''</summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            ' For an embedded object PrivateLateBoundObject stays Nothing. Scope, Path and
            ' CommitObject test isEmbedded before they touch it.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(True)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Constant, not read from the object, unlike ManagementClassName, which prefers
            ' the object's own __CLASS.
            Return "root\CimV2"
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(True)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' Falls back to the constant class name when there is no object, the object has no
            ' ClassPath, or __CLASS is empty. This keeps CheckIfProperClass comparing against
            ' a non-empty name.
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
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(True)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(False)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns the bound ManagementObject or the embedded object, whichever this
            ' instance was built from.
            Return curObj
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(True)>  _
    Public Property Scope() As ManagementScope
        Get
            ' An embedded object has no scope of its own, so Nothing is returned for it.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = False) Then
                ' Setting Scope on an embedded object is silently ignored.
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(False)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <BrowsableAttribute(True)>  _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = False) Then
                ' The check gets Nothing for scope and options. If the class name in the new
                ' path does not match, CheckIfProperClass binds a throwaway ManagementObject
                ' to read __DERIVATION, which can reach WMI before the path is assigned.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                ' Assigning is skipped for embedded objects, so on those the setter does
                ' nothing and no exception is thrown.
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(True)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            ' Shared by every instance and by the shared GetInstances and CreateInstance
            ' methods; setting it affects all later calls that pass no scope.
            statMgmtScope = value
        End Set
    End Property
    
    '''<summary>The Antecedent reference represents the Plug and Play device controlled by the driver.</summary>
    <DescriptionAttribute("The Antecedent reference represents the Plug and Play device controlled by the driv"& _ 
        "er."),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(True)>  _
    Public ReadOnly Property Antecedent() As ManagementPath
        Get
            ' A new ManagementPath is built from the stored text on every read, so changing
            ' the returned path does not change the record.
            If (Not (curObj("Antecedent")) Is Nothing) Then
                Return New ManagementPath(curObj("Antecedent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    '''<summary>The Dependent reference represents the driver that supports the Plug and Play device.</summary>
    <DescriptionAttribute("The Dependent reference represents the driver that supports the Plug and Play devic"& _ 
        "e."),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(True)>  _
    Public ReadOnly Property Dependent() As ManagementPath
        Get
            ' Same as Antecedent: each read yields a separate ManagementPath, and Nothing when
            ' the reference is absent.
            If (Not (curObj("Dependent")) Is Nothing) Then
                Return New ManagementPath(curObj("Dependent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    '''<summary>Helper function to check the WMI path passed is a proper class for the current object.</summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' Case-insensitive, culture-invariant match, so a path naming
        ' "win32_systemdriverpnpentity" is accepted without contacting WMI.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' If the class name in the path does not match, a ManagementObject is bound so
            ' that its __CLASS and __DERIVATION decide instead.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    '''<summary>Helper function to check the Embedded object type to the current object.</summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        End If
        ' __DERIVATION lists the ancestor class names. A match on any of them accepts
        ' instances of classes derived from this one.
        Dim parents As Array = CType(theObj("__DERIVATION"),Array)
        If ((Not (parents) Is Nothing)  _
                    AndAlso (parents.Length > 0)) Then
            Dim i As Integer = 0
            For i = 0 To parents.Length - 1
                If (String.Compare(CType(parents.GetValue(i),String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                    Return True
                End If
            Next i
        End If
        Return False
    End Function
    
    '''<summary>Helper function to persist the object to the WMI infrastructure. (Applicable only to instance resident in WMI infrastructure.)</summary>
    <BrowsableAttribute(True)>  _
    Public Sub CommitObject()
        If (isEmbedded = False) Then
            ' Put writes the bound object back to WMI. An embedded object has no location of
            ' its own, so nothing is written for it.
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''<summary>Private function to construct WMI path</summary>
    Private Shared Function ConstructPath(ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath) As String
        ' Builds a key path from both references. Paths whose text is P1 and P2 give
        ' "root\CimV2:Win32_SystemDriverPNPEntity.Antecedent="P1",Dependent="P2"", with
        ' backslashes and quotes inside P1 and P2 escaped. Both keys must
        ' be non-Nothing, because ToString is called on each.
        Dim strPath As String = "root\CimV2:Win32_SystemDriverPNPEntity"
        
        strPath = ((strPath + ".Antecedent=""") _
                    + keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """")
        strPath = ((strPath + ",Dependent=""") _
                    + keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """")
        Return strPath
    End Function
    
    '''<summary>Enumerates all the existing instances of this object. ManagementException is thrown if the class is not found,
    '''and UnauthorizedAccessException if the necessary security privileges are not possessed.</summary>
    Public Shared Function GetInstances() As SystemDriverPNPEntityCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    '''<summary>Enumerates all the existing instances of this object that match the condition.</summary>
    Public Shared Function GetInstances(ByVal condition As String) As SystemDriverPNPEntityCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    '''<summary>Enumerates all the existing instances of this object with the selected properties.</summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As SystemDriverPNPEntityCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    '''<summary>Enumerates all the existing instances of this object that match the condition, with the selected properties.</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemDriverPNPEntityCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    '''<summary>Enumerates all the existing instances of this object in the given scope.</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SystemDriverPNPEntityCollection
        ' Scope precedence: the argument first, then StaticScope, then a new scope on
        ' root\CimV2 of the local machine.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ClassObj As ManagementClass
        Dim pathObj As New ManagementPath
        pathObj.ClassName = "Win32_SystemDriverPNPEntity"
        pathObj.NamespacePath = "root\CimV2"
        ClassObj = New ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' EnsureLocatable makes the returned objects carry their path, so each can later
            ' be bound, put or deleted. It is set only when the caller passes no options;
            ' supplied options are used as given.
            enumOptions.EnsureLocatable = True
        End If
        Return New SystemDriverPNPEntityCollection(ClassObj.GetInstances(enumOptions))
    End Function
    
    '''<summary>Enumerates all the existing instances of this object in the given scope that match the condition.</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SystemDriverPNPEntityCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    '''<summary>Enumerates all the existing instances of this object in the given scope, with the selected properties.</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SystemDriverPNPEntityCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    '''<summary>Enumerates all the existing instances of this object in the given scope that match the condition, with the selected properties.</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemDriverPNPEntityCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' A Nothing condition yields a query with no WHERE clause. Nothing for
        ' selectedProperties selects all properties.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SystemDriverPNPEntity", condition, selectedProperties))
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ' These overloads always use fresh options with EnsureLocatable set. No
        ' caller-supplied options are accepted here.
        ObjectSearcher.Options = enumOptions
        Return New SystemDriverPNPEntityCollection(ObjectSearcher.Get)
    End Function
    
    '''<summary>Creates a new instance of the object.</summary>
    <BrowsableAttribute(True)>  _
    Public Shared Function CreateInstance() As SystemDriverPNPEntity
        Dim mgmtScope As ManagementScope = Nothing
        ' Same scope fallback as GetInstances, minus the caller argument: StaticScope if set,
        ' otherwise a new scope on CreatedWmiNamespace.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only in memory until CommitObject calls Put. It passes
        ' through the ManagementObject constructor, so its __CLASS is checked like any other.
        Return New SystemDriverPNPEntity(tmpMgmtClass.CreateInstance)
    End Function
    
    '''<summary>Deletes the WMI object. If the object is a copy of an embedded object, contained either in another object or as a property value, 
    ''' or if the object is the result of a method call, the call fails with ManagementException of type object not found.</summary>
    <BrowsableAttribute(True)>  _
    Public Sub Delete()
        PrivateLateBoundObject.Delete
    End Sub
    
    '''<summary>The collection class to represent the collection of the objects.</summary>
    Public Class SystemDriverPNPEntityCollection
        Implements ICollection
        
        '''<summary>Private member variable to hold the collection.</summary>
        Private ObjectCollection As ManagementObjectCollection
        
        '''<summary>The constructor to initialize the collection object.</summary>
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
                ' Returns the wrapper itself, not the inner collection's sync root. Lock on
                ' this object to guard the wrapper.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' The raw ManagementObjects are copied first and then replaced in place by
            ' wrappers. The array must accept both types, for example an Object array.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To (index + ObjectCollection.Count) - 1
                array.SetValue(New SystemDriverPNPEntity(CType(array.GetValue(i),ManagementObject)), i)
            Next i
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
            ' Wraps the inner enumerator so callers see SystemDriverPNPEntity items instead of
            ' raw ManagementObjects.
            Return New SystemDriverPNPEntityEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        '''<summary>The enumerator object to enumerate the collection.</summary>
        Public Class SystemDriverPNPEntityEnumerator
            Implements IEnumerator
            
            '''<summary>Private member variable to hold the enumerator.</summary>
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            '''<summary>Constructor to initialize the collection object.</summary>
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads give
                    ' distinct objects over the same record. Each read repeats the class
                    ' check.
                    Return New SystemDriverPNPEntity(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''<summary>Provides a type converter to convert object values to and from various other representations.</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        '''<summary>Private class member to hold the base converter.</summary>
        Private baseConverter As TypeConverter
        
        '''<summary>Constructor to initialize the converter.</summary>
        Public Sub New(ByVal baseType As Type)
            ' The converter for the wrapped type. Every member delegates to it, except
            ' ConvertTo, which first checks serialization.
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        '''<summary>Returns whether this object value can be converted to the specified type, using the specified context.</summary>
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        '''<summary>Returns whether this object value can be converted to the specified type, using the specified context.</summary>
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        '''<summary>Converts this object value to the specified type, using the specified context.</summary>
        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        '''<summary>Creates a new object of this value type, given an IDictionary of new property values.</summary>
        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        '''<summary>Returns whether a new object of this type, given an IDictionary of new property values, can be created.</summary>
        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        '''<summary>Returns a collection of PropertyDescriptors for the object value, given an arbitrary attributeVar.</summary>
        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        '''<summary>Returns whether to get the object value using GetProperties.</summary>
        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        '''<summary>Returns a collection of standard values for the data type.</summary>
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        '''<summary>Determines if the list of standard values returned from GetStandardValues is an exclusive list.</summary>
        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        '''<summary>Determines if the object supports a standard set of values that can be picked from a list.</summary>
        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        '''<summary>Converts the given value object to the specified type, using the specified context.</summary>
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When the property would not be serialized for this instance, an empty string is
            ' shown instead of the converted value.
            If (Not (context) Is Nothing  _
                        AndAlso context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''<summary>Exposes the miscellaneous WMI properties like GENUS, CLASS, SERVER and NAMESPACE etc. as properties.</summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        '''<summary>Private member variable to hold the object.</summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        '''<summary>The constructor to set the value of the object.</summary>
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(True)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' System properties are read by their double-underscore names. __GENUS and
                ' __PROPERTY_COUNT come back as integers.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(True)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(True)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(True)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(True)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(True)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(True)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION is the same ancestor list that CheckIfProperClass searches when
                ' accepting derived classes.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(True)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <BrowsableAttribute(True)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <BrowsableAttribute(True)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' __PATH is the full path including server and namespace, while RELPATH holds
                ' only the class and key part.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
