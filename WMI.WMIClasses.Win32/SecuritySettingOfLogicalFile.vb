Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.ComponentModel.Design
Imports System.Globalization

''' <summary>
''' Wraps one Win32_SecuritySettingOfLogicalFile instance, either bound to a ManagementObject that
''' can be saved and deleted, or held as an embedded ManagementBaseObject that can only be read;
''' curObj points at whichever one is in use.
''' </summary>
Public Class SecuritySettingOfLogicalFile
    Inherits System.ComponentModel.Component
    
    ' Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ' Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_SecuritySettingOfLogicalFile"
    
    ' Private member variable to hold the ManagementSystemProperties object 
    ' which aggregates the system properties.
    Private PrivateSystemProperties As ManagementSystemProperties
    
    'Underlying lateBound WMI object.
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    'Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean
    
    'Private variable to hold the embedded property representing the instance.
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ' The current WMI object used
    Private curObj As System.Management.ManagementBaseObject
    
    ' Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean
    
    ' Static scope to be used for all instances of the class if no scope is 
    ' explictly specified
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    '  Represents a SecuritySettingOfLogicalFile collection for GetInstances.
    Public Class SecuritySettingOfLogicalFileCollection
        Implements System.Collections.ICollection
        
        ' Private variable to hold the collection.
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        ' Initializes a new instance of the SecuritySettingOfLogicalFileCollection 
        ' class.
        ' Parameters:
        '    objCollection: The ManagementObjectCollection according to which the collection is 
        '			created.
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub
        
        ' The number of items in the collection.
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property
        
        ' Member used for syncronizing the collection in case of a multi-threaded 
        ' situation.
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                ' Passes through the inner collection's answer; this wrapper adds no locking of
                ' its own.
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        ' Internal member used for syncronizing the collection in case of a 
        ' multi-threaded situation.
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns this wrapper, not the SyncRoot of the inner ManagementObjectCollection,
                ' so code that locks on it does not share a lock with users of the inner
                ' collection.
                Return Me
            End Get
        End Property
        
        ' Copies the collection to an array.
        ' Parameters:
        '    array: The target array to which the collection will be copied.
        '    index: The target array index from which the collection will be copied.
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The library copy must run before the loop, because the loop reads back the
            ' ManagementObjects it wrote.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To index + ObjectCollection.Count - 1 Step 1
                ' Each slot is replaced in place by a new wrapper around the ManagementObject that
                ' the library copy placed there, so the caller's array ends up holding
                ' SecuritySettingOfLogicalFile items rather than raw WMI objects.
                array.SetValue(New SecuritySettingOfLogicalFile(CType(array.GetValue(i), System.Management.ManagementObject)), i)
            Next i
        End Sub
        
        ' Returns an enumerator for the collection.
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New SecuritySettingOfLogicalFileEnumerator(ObjectCollection.GetEnumerator())
        End Function
        
        ' Represents an enumerator for the collection.
        Public Class SecuritySettingOfLogicalFileEnumerator
            Implements System.Collections.IEnumerator
            
            ' Private variable to hold the enumerator.
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            ' Initializes a new instance of the 
            ' SecuritySettingOfLogicalFileEnumerator class.
            ' Parameters:
            '    objEnum: The enumerator according to which the instance is 
            '			created.
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            
            ' The current object.
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads of the same
                    ' position give two distinct objects over the same ManagementObject. The
                    ' constructor checks the class, so an item of another class throws
                    ' ArgumentException here.
                    Return New SecuritySettingOfLogicalFile(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property
            
            ' Moves to the next item.
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function
            
            ' Moves to the beginning of the collection.
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ' TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' Every member below delegates to this converter for the wrapped type. The only
            ' exception is the empty-string case in ConvertTo.
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When the property descriptor says the value should not be serialized, the converter
            ' shows an empty string instead of asking the base converter. This is how null
            ' value-type properties are displayed.
            If (Not (context) Is Nothing) Then
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
                    Return ""
                End If
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ' Embedded class to represent WMI system properties.
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ' Private variable to hold the embedded WMI object.
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        ' Initializes a new instance of the ManagementSystemProperties class.
        ' Parameters:
        '    ManagedObject: The ManagementBaseObject to be aggregated.
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        ' Property to show the genus of the class.
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' With Option Strict Off, a missing value converts to 0 rather than throwing.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        ' Property to show the class name of the class.
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        ' Property to show the superclass of the class.
        
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        ' Property to show the dynasty of the class.
        
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        ' Property to show the relative path of the class.
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        ' Property to show the number of properties of the class.
        
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        ' Property to show the derivation of the class.
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Gives Nothing when the object has no __DERIVATION value.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        ' Property to show the server of the class.
        
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        ' Property to show the namespace of the class.
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        ' Property to show the path of the class.
        
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    ' Property returns the namespace of the WMI class.
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' The same namespace text is also written out literally in ConstructPath and in both
            ' GetInstances bodies, and it does not read CreatedWmiNamespace. All of them have to
            ' be kept in step.
            Return "root\CimV2"
        End Get
    End Property
    
    ' Property returns the name of the WMI class.
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the fixed class name when there is no current object or it has no
            ' class path, or when its __CLASS value is Nothing. Constructors call
            ' CheckIfProperClass before curObj is set, so during construction they always compare
            ' against CreatedClassName.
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
    
    ' Property pointing to an embedded object to get System properties of the 
    ' WMI object.
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    ' Property returning the underlying lateBound object.
    
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    ' The ManagementScope of the object.
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no bound ManagementObject, so they report no scope. Setting
            ' the scope on them is silently ignored.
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
    
    ' Property to show the commit behavior for the WMI object. If true, WMI object will be 
    ' automatically saved after each property modification.(ie. Put() is called after a property 
    ' value is modified). 
    
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    ' The ManagementPath of the underlying WMI object.
    
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Embedded objects report no path, and assigning a path to them is silently ignored.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' The check runs with no scope or options. If the class name in the new path
                ' differs, the object is loaded from the default scope to read its class and
                ' ancestry.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ' Public static scope property which is used by the various methods.
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared by every instance and every thread. GetInstances and CreateInstance use it
            ' when no scope is passed. The constructors do not use it.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    ' Property representing the Element property in WMI class.
    
    <Browsable(true), _
     Description("The file or directory"), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Element() As System.Management.ManagementPath
        Get
            ' Each read parses the stored reference text into a new ManagementPath. It gives
            ' Nothing when the property is unset.
            If (Not (curObj("Element")) Is Nothing) Then
                Return New ManagementPath(curObj("Element").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ' Property representing the Setting property in WMI class.
    
    <Browsable(true), _
     Description("The security settings of the file or directory"), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Setting() As System.Management.ManagementPath
        Get
            ' Each read builds a new ManagementPath from the stored text, or gives Nothing when
            ' unset.
            If (Not (curObj("Setting")) Is Nothing) Then
                Return New ManagementPath(curObj("Setting").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ' Constructor to initialize the class with system properties
    Public Sub New()
        ' With a Nothing path, the class check is skipped and the ManagementObject starts unbound.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' Constructor specifying the path of the WMI object.
    ' Parameters:
    '    keyElement
    '    keySetting
    Public Sub New(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        ' ConstructPath calls ToString on both keys, so passing Nothing for either key throws
        ' NullReferenceException before any WMI call is made.
        Me.New(CType(Nothing, System.Management.ManagementScope), New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' Constructor specifying the path and scope of the WMI object.
    ' Parameters:
    '    mgmtScope: The scope where the object is to be found.
    '    keyElement
    '    keySetting
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' Constructor specifying path and options.
    ' Parameters:
    '     path: Path of the WMI object.
    '     getOptions: Options for the WMI object.
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub
    
    ' Constructor specifying path. 
    ' Parameters:
    '     path: Path of the WMI object.
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' Constructor specifying path and scope.
    ' Parameters:
    '     mgmtScope: The scope of the WMI object.
    '     path: The path of the WMI object.
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' Constructor allowing specification of all arguments.
    ' Parameters:
    '     mgmtScope: The scope of the WMI object.
    '     path: The path of the WMI object.
    '     getOptions: Options for the WMI object.
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' The check is skipped only for a Nothing path. Any other path is validated before the
        ' ManagementObject is created.
        If ((path Is Nothing)  _
                    = false) Then
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        ' A Nothing mgmtScope is passed straight through, so the library's default scope applies
        ' here, not StaticScope.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        Me.curObj = PrivateLateBoundObject
    End Sub
    
    'Constructor to create an instance from an existing ManagementObject
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' The object is accepted if its own class or any ancestor in __DERIVATION matches, so
        ' instances of subclasses pass the check.
        If (CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' Constructor to create an WMI object from an existing embedded object.
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            ' An embedded object is only read from. PrivateLateBoundObject stays Nothing in this
            ' case.
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = embeddedObj
            ' Set only after the check passes. From here on, Scope and Path return Nothing and
            ' CommitObject does nothing.
            Me.isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' Helper method to compare the class of the object with the WMI class.
    ' Paramters:
    '     mgmtScope: The scope in which the class is to be found.
    '     path: The path to the class.
    '     OptionsParam: The ObjectGetOptions object.
    ' Returns:
    '     A Boolean indicating if the path represents the WMI class.
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((path Is Nothing)  _
                    = false) Then
            ' The cheap test compares the class name in the path itself, ignoring case. Only when
            ' it differs is the object fetched from WMI, so its __CLASS and __DERIVATION can be
            ' checked. That fetch is a round trip to the target computer.
            If (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                Return true
            Else
                Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
            End If
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    'Helper method to compare the class of the object with the WMI class.
    'Paramters:
    '	theObj: Object to be compared
    'Returns:
    '	A Boolean indicating if the path represents the WMI class.
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' A match on the object's own class, ignoring case and culture, returns at once. Otherwise
        ' each entry of __DERIVATION is tried in order, and the first match returns true.
        If (((theObj Is Nothing)  _
                    = false)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If ((parents Is Nothing)  _
                        = false) Then
                Dim count As Integer = 0
                For count = 0 To parents.Length - 1 Step 1
                    If (String.Compare(CType(parents.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next count
            End If
        End If
        Return false
    End Function
    
    ' Commits the object to the WMI repository.
    <Browsable(true)>  _
    Public Sub CommitObject()
        If (isEmbedded = false) Then
            ' Writes the bound object back through Put. For an embedded object, nothing is written
            ' and no error is raised.
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Helper function to construct a path string for the WMI object.
    ' Paramters:
    '     keyElement
    '     keySetting
    ' Returns:
    '     The constructed path.
    Private Shared Function ConstructPath(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath) As String
        ' For keys whose path text is A and B, the result is
        ' root\CimV2:Win32_SecuritySettingOfLogicalFile.Element="A",Setting="B". Both key texts are
        ' quoted, with backslashes and double quotes in them escaped.
        Dim strPath As String = "root\CimV2:Win32_SecuritySettingOfLogicalFile"
        strPath = String.Concat(strPath, String.Concat(".Element=""", keyElement.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        strPath = String.Concat(strPath, String.Concat(",Setting=""", keySetting.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        Return strPath
    End Function
    
    ' Public static method to retrieve a collection of SecuritySettingOfLogicalFile objects.
    ' Returns:
    '    SecuritySettingOfLogicalFileCollection object.
    Public Overloads Shared Function [GetInstances]() As SecuritySettingOfLogicalFileCollection
        Return [GetInstances](CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    ' Public static method to retrieve a collection of SecuritySettingOfLogicalFile objects.
    ' Parameters:
    '     condition: condition.
    ' Returns:
    '     SecuritySettingOfLogicalFileCollection object.
    Public Overloads Shared Function [GetInstances](ByVal condition As String) As SecuritySettingOfLogicalFileCollection
        Return [GetInstances](Nothing, condition, Nothing)
    End Function
    
    ' Public static method to retrieve a collection of SecuritySettingOfLogicalFile objects.
    ' Parameters:
    '    selectedProperties: The array of property names to be loaded by the instances in the collection.
    ' Returns:
    '     SecuritySettingOfLogicalFileCollection object.
    Public Overloads Shared Function [GetInstances](ByVal selectedProperties() As String) As SecuritySettingOfLogicalFileCollection
        Return [GetInstances](Nothing, Nothing, selectedProperties)
    End Function
    
    ' Public static method to retrieve a collection of SecuritySettingOfLogicalFile objects.
    ' Parameters:
    '     condition: condition
    '     selectedProperties: The array of property names to be loaded by the instances in the collection.
    ' Returns:
    '     SecuritySettingOfLogicalFileCollection object.
    Public Overloads Shared Function [GetInstances](ByVal condition As String, ByVal selectedProperties() As String) As SecuritySettingOfLogicalFileCollection
        Return [GetInstances](Nothing, condition, selectedProperties)
    End Function
    
    ' Public static method to retrieve a collection of SecuritySettingOfLogicalFile objects.
    ' Parameters:
    '     mgmtScope: The scope where the object is to be found.
    '     enumOptions: The EnumerationOptions object.
    ' Returns:
    '     SecuritySettingOfLogicalFileCollection object.
    Public Overloads Shared Function [GetInstances](ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As SecuritySettingOfLogicalFileCollection
        ' Scope is chosen in this order: the caller's scope, then StaticScope, then a new scope on
        ' root\CimV2 of the local computer.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath
        pathObj.ClassName = "Win32_SecuritySettingOfLogicalFile"
        pathObj.NamespacePath = "root\CimV2"
        ' The namespace is also set on the class path. When the scope points elsewhere, the path's
        ' namespace decides which class is enumerated.
        Dim ClassObj As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable is forced only when the caller gives no options. Options passed in by
        ' the caller are used exactly as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' Makes the returned objects carry enough path information to be located again, which
            ' later Put or Delete calls on them rely on.
            enumOptions.EnsureLocatable = true
        End If
        Return New SecuritySettingOfLogicalFileCollection(ClassObj.GetInstances(enumOptions))
    End Function
    
    ' Public static method to retrieve a collection of SecuritySettingOfLogicalFile objects.
    ' Parameters:
    '     mgmtScope: The scope where the object is to be found.
    '     condition: condition.
    ' Returns:
    '     SecuritySettingOfLogicalFileCollection object.
    Public Overloads Shared Function [GetInstances](ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As SecuritySettingOfLogicalFileCollection
        Return [GetInstances](mgmtScope, condition, Nothing)
    End Function
    
    ' Public static method to retrieve a collection of SecuritySettingOfLogicalFile objects.
    ' Parameters:
    '     mgmtScope: The scope where the object is to be found.
    '     selectedProperties: The array of property names to be loaded by the instances in the collection.
    ' Returns:
    '     SecuritySettingOfLogicalFileCollection object.
    Public Overloads Shared Function [GetInstances](ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As SecuritySettingOfLogicalFileCollection
        Return [GetInstances](mgmtScope, Nothing, selectedProperties)
    End Function
    
    ' Public static method to retrieve a collection of SecuritySettingOfLogicalFile objects.
    ' Parameters:
    '     mgmtScope: The scope where the object is to be found.
    '     condition: condition.
    '     selectedProperties: The array of property names to be loaded by the instances in the collection.
    ' Returns:
    '     SecuritySettingOfLogicalFileCollection object.
    Public Overloads Shared Function [GetInstances](ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SecuritySettingOfLogicalFileCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The condition becomes the query's WHERE text, and a Nothing condition lists every
        ' instance. A Nothing property list loads all properties. Otherwise only the named
        ' properties are filled in on the returned objects.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SecuritySettingOfLogicalFile",condition, selectedProperties))
        ' This overload always uses its own options with EnsureLocatable set. Callers cannot
        ' supply enumeration options here.
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New SecuritySettingOfLogicalFileCollection(ObjectSearcher.Get)
    End Function
    
    ' Public static method to create a new WMI object.
    ' Returns:
    '     SecuritySettingOfLogicalFile object.
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As SecuritySettingOfLogicalFile
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' Uses StaticScope when one is set. Otherwise it uses a new scope on CreatedWmiNamespace
        ' of the local computer.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the bound constructor is
        ' used and the result can be saved. Nothing is written to WMI until CommitObject is
        ' called.
        Return New SecuritySettingOfLogicalFile(tmpMgmtClass.CreateInstance)
    End Function
    
    ' Deletes the WMI object from the system.
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the bound instance from WMI on the computer it was loaded from.
        PrivateLateBoundObject.Delete
    End Sub
End Class
