Option Strict Off
Option Explicit On


Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


''' <summary>
''' This wraps one Win32_NTLogEventUser instance, linking an event-log record to the user active
''' when it was logged. The instance is either bound through a ManagementObject, or embedded
''' through a ManagementBaseObject, in which case it has no scope or path.
''' </summary>
Public Class NTLogEventUser
    Inherits System.ComponentModel.Component
    
    'Private variable to hold the ManagementSystemProperties member
    Private PrivateSystemProperties As ManagementSystemProperties
    
    'Private variable to hold the contained ManagementObject
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    'Private variable to hold the automatic commit behavior flag
    Private AutoCommitProp As Boolean = True
    
    'Private variable to hold the embedded object
    Private embeddedObj As ManagementBaseObject
    
    'The current WMI object used
    Private curObj As ManagementBaseObject
    
    'Flag indicating if the object is within an aggregate, in which case
    'it cannot be deleted
    Private isEmbedded As Boolean = False
    
    'The name of the WMI namespace in which the object is created
    Shared CreatedWmiNamespace As String = "root\CimV2"
    
    'The name of the WMI class from which this object is created
    Shared CreatedClassName As String = "Win32_NTLogEventUser"
    
    'Private variable to hold the management scope used by the static methods
    Shared statMgmtScope As ManagementScope = Nothing

    'Public constructor with no arguments
    'If an instance of the object is directly created, it
    'will have no scope, path or key information set, and
    'default values will be used.
    Public Sub New()
        Me.New(CType(Nothing, ManagementScope),CType(Nothing, ManagementPath),CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Constructor to create an instance based on the given Path
    'Can be used to create bound instance.
    Public Sub New( _
    ByVal keyRecord As ManagementPath, _
    ByVal keyUser As ManagementPath)
        
        ' Both key paths must be non-Nothing, because ConstructPath calls ToString on each.
        Me.New(CType(Nothing, ManagementScope),New ManagementPath(ConstructPath(keyRecord,keyUser)),CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Constructor to create an instance based on the given Key values and Path.
    'Can be used to create a bound instance.
    Public Sub New( _
    ByVal mgmtScope As ManagementScope, _
    ByVal keyRecord As ManagementPath, _
    ByVal keyUser As ManagementPath)
        
        Me.New(mgmtScope,New ManagementPath(ConstructPath(keyRecord,keyUser)),CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Constructor that takes
    'the path to the Wmi Object to bind to and
    'the GetOptions(for lazy binding, async binding and or amended qualifiers).
    'Can be used to create bound instance.
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(Nothing,path,getOptions)
    End Sub
    
    'Constructor that takes
    'the scope that contains the Wmi object to bind to and
    'the object path.
    'Can be used to create bound instance.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope,path,CType(Nothing, ObjectGetOptions))
    End Sub
    
     'Constructor that takes
    'the path to the Wmi Object to bind to
    'Can be used to create bound instance.
     Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope),path,CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Constructor that takes
    'the scope that contains the Wmi object to bind to,
    'the object path, and the get options(for lazy binding, async binding and or amended qualifiers).
    'Can be used to create bound instance.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        
        ' With a Nothing path no class check is made and the instance stays unbound. The
        ' parameterless constructor relies on this.
        If  (Not (path)  Is Nothing) Then
            If (CheckIfProperClass(mgmtScope, path, getOptions) = False) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    'Constructor to create a bound instance from an existing ManagementObject
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        ' A Nothing argument is not accepted here. The class check reads properties of the
        ' object it is given.
        If (CheckIfProperClass(theObject) = True) then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    'Constructor to create an instance of the actual WMI object
    'from a ManagementBaseObject (e.g a PutContext object returned
    'as an output parameter from a method call, etc)
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            ' An embedded object leaves PrivateLateBoundObject as Nothing. Scope, Path and
            ' CommitObject test isEmbedded so they never touch it.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' The Hidden serialization setting keeps the designer from writing these values into
    ''' generated code. They are shown for display only.
    ''' </summary>
    <Browsable(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get    
            ' This is a constant and does not follow the namespace of the Scope actually in
            ' use.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' While a constructor is still running curObj is Nothing, so the class checks made
            ' there compare against CreatedClassName. After binding, the name comes from the
            ' object's __CLASS, and falls back to CreatedClassName when the object has no
            ' class path or __CLASS is null or empty.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                    
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get 
    End Property
    
    <Browsable(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property 
    
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get    
            Return curObj
        End Get
    End Property
    
    <Browsable(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects have no scope of their own. The getter returns Nothing and the
            ' setter silently ignores the value.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property Path() As ManagementPath
        Get
            ' For embedded objects the getter returns Nothing and the setter does nothing, not
            ' even the class check.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = False) Then
                ' The class is checked before the path is assigned, so on a mismatch the bound
                ' object keeps its old path. The fallback lookup passes a Nothing scope, not
                ' this object's Scope.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If                
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get    
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    

    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    Description("The Record property references an NT log event.")> _
    Public ReadOnly Property Record() As ManagementPath
        Get    
            If Not (curObj("Record") Is Nothing) then
                ' The reference is held as an object path string and is returned as a new
                ' ManagementPath on each call. Nothing is returned when the property is null
                ' or was not selected.
                Return New System.Management.ManagementPath(curObj("Record").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    Description("The User property references the active user at the time the " & _
    "event was logged.")> _
    Public ReadOnly Property User() As ManagementPath
        Get    
            ' As with Record, a new ManagementPath is built on each call, and Nothing is
            ' returned when the value is missing.
            If Not (curObj("User") Is Nothing) then
                Return New System.Management.ManagementPath(curObj("User").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    'Helper method to determine if an object is the proper class
    
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' A path whose class name does not match is not rejected at once. A
            ' ManagementObject is built from it, and its __CLASS and __DERIVATION decide the
            ' result, so a path naming a subclass can still be accepted.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    'Helper method to determine if an object is of the proper class.
    'The __CLASS property of the object is checked first,
    'then each class name listed in its __DERIVATION property.
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' WMI class names are compared case-insensitively with the invariant culture, so
        ' "win32_ntlogeventuser" matches.
        If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' __DERIVATION lists the superclasses of the object's class, so an instance of a
            ' class derived from Win32_NTLogEventUser passes this check.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (parentClasses) Is Nothing) then
                Dim ancestorIndex As Integer
                ancestorIndex = 0
                ' The guard before the Do loop makes an empty __DERIVATION array return False
                ' without reading element zero.
                If (ancestorIndex < parentClasses.Length) then
                    Do
                        If (String.Compare(CType(parentClasses.GetValue(ancestorIndex), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                            Return True
                        End If
                        ancestorIndex = (ancestorIndex + 1)
                    Loop While (ancestorIndex < parentClasses.Length)
                End If
            End If
        End If
        Return False
    End Function

    'Helper method to commit the object.
    'This only deals with instance objects.
    
    <Browsable(True)> _
    Public Sub CommitObject()
        ' Only bound instances are written back to WMI. For an embedded object this call does
        ' nothing.
        If (isEmbedded = False) Then      
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    'Helper method to construct a path given a set of key properties.
    
    Private Shared Function ConstructPath(ByVal keyRecord As ManagementPath, ByVal keyUser As ManagementPath) As String
        Dim strPath As String
        strPath = "root\CimV2:Win32_NTLogEventUser"
    
        ' Both keys must be non-Nothing, since ToString is called on each. For example, keys
        ' whose ToString gives A and B produce
        ' root\CimV2:Win32_NTLogEventUser.Record="A",User="B", with backslashes and double
        ' quotes in the values escaped.
        strPath = (strPath + ( ".Record=""" _
                    + (keyRecord.ToString.Replace("\", "\\").Replace("""", "\""") + (""",User=""" _
                    + keyUser.ToString.Replace("\", "\\").Replace("""", "\""") + """"))))
        Return strPath
    End Function
    
    'Enumerates all the Instance objects of this class and
    'initializes a collection object with references to these instances
    'Returns a collection of Wmi objects
    Public Shared Function GetInstances() As NTLogEventUserCollection
        ' With no scope and no options, this uses StaticScope or the local root\CimV2
        ' namespace and forces EnsureLocatable.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    'Enumerates the instance objects of this class that
    'meet the conditions specified by the WHERE clause
    'Returns a collection of Wmi objects
    Public Shared Function GetInstances(ByVal condition As String) As NTLogEventUserCollection 
        Return GetInstances(Nothing,condition,Nothing)
    End Function
    
    'Enumerates all the instance objects of this class with the selected properties
    Public Shared Function GetInstances(ByVal selectedProperties As String()) As NTLogEventUserCollection 
        Return GetInstances(Nothing,Nothing,selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As NTLogEventUserCollection 
        Return GetInstances(Nothing,condition,selectedProperties)
    End Function
    
     'Enumerates all the instance objects of this class and
     'initializes a collection object with references to these instances
    'Returns a collection of Wmi objects
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As NTLogEventUserCollection
        ' Scope is resolved in this order: the argument, then StaticScope, then a new
        ' local-machine scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim tempMgmtPath As ManagementPath
        tempMgmtPath = New ManagementPath
        tempMgmtPath.ClassName = "Win32_NTLogEventUser"
        tempMgmtPath.NamespacePath = "root\CimV2"
        
        Dim TempClass As ManagementClass
        TempClass = New ManagementClass(mgmtScope, tempMgmtPath, Nothing)
        
        ' Options passed by the caller are used unchanged, so EnsureLocatable is only forced
        ' when no options are given.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        
        ' The wrapper holds the WMI collection. NTLogEventUser objects are created only as
        ' items are enumerated or copied.
        Return New NTLogEventUserCollection(TempClass.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As NTLogEventUserCollection 
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties As String()) As NTLogEventUserCollection 
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    'Enumerates the instance objects of this class that
    'meet the conditions specified by the condition parameter
    'Returns a collection of Wmi objects
    Public Shared Function GetInstances( _
        ByVal mgmtScope As ManagementScope, _
        ByVal condition As String, _
        ByVal selectedProperties As String()) As NTLogEventUserCollection

        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        
        Dim ObjectSearcher As ManagementObjectSearcher
        ' A Nothing condition gives a query with no WHERE clause, and Nothing
        ' selectedProperties selects every property. When only some properties are selected,
        ' Record or User can come back Nothing.
        ObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_NTLogEventUser", condition, selectedProperties))
        
        Dim enumOptions As EnumerationOptions
        ' This overload always builds its own options with EnsureLocatable set.
        ' EnsureLocatable makes WMI fill in __PATH, __RELPATH and __SERVER, which the Path and
        ' SystemProperties members read.
        enumOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = True
        
        ObjectSearcher.Options = enumOptions
        
        Return New NTLogEventUserCollection(ObjectSearcher.Get)
    End Function

    'Creates a new instance of the WMI class.
    
    <Browsable(True)> _
    Public Shared Function CreateInstance() As NTLogEventUser

        Dim mgmtPath As ManagementPath
        Dim tmpMgmtClass As ManagementClass
        Dim currentMgmtScope As ManagementScope
        currentMgmtScope = Nothing
        
        ' Use the current management scope set statically
        If (statMgmtScope Is Nothing = True) Then
            currentMgmtScope = New ManagementScope()
            currentMgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            currentMgmtScope = statMgmtScope
        End If
        
        mgmtPath = New ManagementPath(CreatedClassName)
        
        tmpMgmtClass = New ManagementClass(currentMgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the bound constructor
        ' is chosen and the result is not embedded. The new instance exists only in memory
        ' until CommitObject calls Put.
        Return New NTLogEventUser(tmpMgmtClass.CreateInstance)
    End Function
    
    'Deletes the bound WMI object.
    <Browsable(True)> _
    Public Sub Delete()
        PrivateLateBoundObject.Delete
    End Sub
    
    'Enumerator implementation to enumerate instances of the
    'Win32_NTLogEventUser class
    Public Class NTLogEventUserCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub
        
        ReadOnly Property Count() As Integer Implements ICollection.Count
            Get    
                Return ObjectCollection.Count
            End Get
        End Property
        
        ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return objectCollection.IsSynchronized 
            End Get
        End Property
        
        ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot 
            Get
                ' The lock object is this wrapper, not the underlying
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            Dim I As Integer
            ' Each copied element of the target array is replaced by a wrapper, so the array must be
            ' able to hold NTLogEventUser values.
            ObjectCollection.CopyTo(array, index)
            For  I = index To index + ObjectCollection.Count - 1
                array.SetValue(New NTLogEventUser(CType(array.GetValue(I),ManagementObject)), I)
            Next
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New NTLogEventUserEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        ''' <summary>
        ''' This adapts the WMI enumerator so that For Each yields NTLogEventUser objects
        ''' instead of raw ManagementObject values.
        ''' </summary>
        Public Class NTLogEventUserEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection. _
                ManagementObjectEnumerator
                
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As object Implements IEnumerator.Current
                Get
                    ' Each read of Current builds a new wrapper, so two reads return different
                    ' objects around the same WMI instance.
                    Return New NTLogEventUser(CType(ObjectEnumerator.Current, ManagementObject))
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
    
    'TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            ' Every member except ConvertTo forwards to the default converter for baseType.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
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
        
        Public Overloads Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overloads Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar As Attribute()) As PropertyDescriptorCollection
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
        
        Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When a context is given, its PropertyDescriptor must be set. A value that should
            ' not be serialized is shown as an empty string instead of being passed to the
            ' base converter.
            If ((Not (context) Is Nothing) AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    'Embedded class to represent WMI system Properties.
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        
        'Private variable to hold the embedded property representing the instance.
        Private PrivateLateBoundObject As ManagementBaseObject
        
        'The constructor assigns the passed embedded object to the private field.
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            ' This holds the same object the owner wraps, so these properties always show its
            ' current system values.
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType of a null value to Integer gives 0, so a missing __GENUS reads as 0,
                ' not Nothing.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer )
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String )
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String )
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String )
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String )
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' As with GENUS, a missing __PROPERTY_COUNT reads as 0.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer )
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION is cast straight to String(), so a null value gives Nothing.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String() )
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String )
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String )
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String )
            End Get
        End Property
    End Class
End Class
