' Wraps instances of the WMI class Win32_SessionProcess in root\CimV2, which links a session
' reference (Antecedent) to a process reference (Dependent), as a designer-friendly Component. An
' instance is built either from a path or from an existing object. A path is checked to name this
' class or a subclass before the wrapper stores a ManagementObject for it. Antecedent, Dependent
' and ManagementClassName then read through the current object curObj. Shared GetInstances and
' CreateInstance resolve a scope from their argument, then the shared StaticScope, then a fresh
' root\CimV2 scope, and return results through the nested collection and enumerator, which wrap
' each ManagementObject only when it is read.
Option Strict Off
Option Explicit On

Imports System
Imports System.Management
Imports System.ComponentModel
Imports System.Collections
Imports System.Globalization

''' <summary>
''' Holds either a late-bound ManagementObject or an embedded ManagementBaseObject, and isEmbedded
''' records which; Scope, Path and CommitObject return Nothing or do nothing in the embedded case.
''' </summary>
Public Class SessionProcess
    Inherits System.ComponentModel.Component
    
    'Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    'Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_SessionProcess"
    
    'Private member variable to hold the ManagementScope which is used by the various methods.
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    ''' <summary>
    ''' Built over the same object that curObj is set to in each constructor, so system-property
    ''' reads reflect the wrapped instance.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    'Underlying lateBound WMI object.
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    'Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean = true
    
    'Private variable to hold the embedded property representing the instance.
    Private embeddedObj As System.Management.ManagementBaseObject
    
    'The current WMI object used
    Private curObj As System.Management.ManagementBaseObject
    
    'Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean = false
    
    'Below are different overloads of constructors to initialize an instance of the class 
    'with a WMI object.
    Public Sub New()
        ' Passes Nothing for the path, so no class check runs and the wrapper holds a
        ' ManagementObject with no path until Path is assigned.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(keyAntecedent As ManagementPath, keyDependent As ManagementPath)
        ' The key constructors build a path whose class name is Win32_SessionProcess, so the check
        ' in the main constructor succeeds on the class name alone without fetching anything from
        ' WMI.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(SessionProcess.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(mgmtScope As ManagementScope, keyAntecedent As ManagementPath, keyDependent As ManagementPath)
        ' The scope is handed to ManagementObject unchanged; no constructor consults StaticScope.
        Me.New(mgmtScope, New ManagementPath(SessionProcess.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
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
    
    ''' <summary>
    ''' Every other path-based constructor funnels here, and a Nothing scope is passed through as
    ''' Nothing rather than replaced by StaticScope.
    ''' </summary>
    Public Sub New(mgmtScope As ManagementScope, path As ManagementPath, getOptions As ObjectGetOptions)
        MyBase.New
        'Check if the path passed is null or the class name specified in the path is null...then it is assumed to represent the default path.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            ' Thrown before any ManagementObject is stored; when the path's class name differs,
            ' the check itself may already have fetched the object from WMI to inspect its class.
            Throw New ArgumentException("Class name does not match.")
        End If
        ' When path is Nothing the check above is skipped entirely and this object is unbound.
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        ' curObj is what ManagementClassName, Antecedent, Dependent and LateBoundObject read.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    Public Sub New(theObject As ManagementObject)
        MyBase.New
        ' Accepts the object if its __CLASS, or any entry of its __DERIVATION, matches the
        ' expected class name, ignoring case.
        If (Me.CheckIfProperClass(theObject) = True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' A ManagementObject argument resolves to the constructor above as the more specific overload,
    ''' so this one is reached for other ManagementBaseObject values.
    ''' </summary>
    Public Sub New(theObject As ManagementBaseObject)
        MyBase.New
        If (Me.CheckIfProperClass(theObject) = True) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            ' This switches Scope, Path and CommitObject to their embedded branches, which return
            ' Nothing or do nothing.
            Me.isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed text, not read from the object, so it stays root\CimV2 even when Scope points
            ' elsewhere.
            Return "root\CimV2"
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' During construction curObj is still Nothing, so the constructors' class checks
            ' compare against Win32_SessionProcess; afterwards the wrapped object's __CLASS is
            ' used, which for a subclass instance is the subclass name.
            Dim strRet As String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                ' Only an object that reports a class path is asked for __CLASS.
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"),String)
                    ' A missing or empty __CLASS also falls back to the generated class name.
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns whatever curObj holds, which is a plain ManagementBaseObject in the embedded
            ' case.
            Return Me.curObj
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects have no scope of their own, so Nothing is returned and assignments
            ' are ignored.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' Passed straight to the late-bound object; StaticScope is not changed.
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    'Property that enables or disables the 'automatic commit' behavior.
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    'Property that returns the WMI object path of this object
    <BrowsableAttribute(true)>  _
    Public Property Path() As ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' The new path is checked with no scope, not the object's current Scope; a path
                ' naming another class makes the check fetch that object and compare its __CLASS
                ' and __DERIVATION.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                ' Assigned only after the check passes, so a rejected path leaves the previous one
                ' in place.
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Shared by all instances; only the shared GetInstances overloads and CreateInstance use it,
    ''' and only when they have no explicit scope.
    ''' </summary>
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    ' The Antecedent reference represents the session which is related to the process.
    <BrowsableAttribute(true), _
     DescriptionAttribute("The Antecedent reference represents the session which is re"& _
        "lated to the process."),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Antecedent() As ManagementPath
        Get
            ' Reference properties come back as path strings, and each read builds a fresh
            ' ManagementPath from that text, so changing the returned path does not change the
            ' object.
            If (Not (Me.curObj.Item("Antecedent")) Is Nothing) Then
                Return New ManagementPath(Me.curObj.Item("Antecedent").ToString)
            Else
                ' Nothing when the property value is null.
                Return Nothing
            End If
        End Get
    End Property
    
    ' The Dependent reference represents the process associated with the session.
    <BrowsableAttribute(true), _
     DescriptionAttribute("The Dependent reference represents the process associated w"& _
        "ith the session."),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Dependent() As ManagementPath
        Get
            If (Not (Me.curObj.Item("Dependent")) Is Nothing) Then
                ' Built from the string form of the reference, as for Antecedent.
                Return New ManagementPath(Me.curObj.Item("Dependent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    'Check to see if the class is the proper type.
    Private Function CheckIfProperClass(mgmtScope As ManagementScope, path As ManagementPath, OptionsParam As ObjectGetOptions) As Boolean
        ' Fast path: a path whose class name matches, ignoring case under the invariant culture,
        ' is accepted without contacting WMI; a path with class win32_sessionprocess passes here.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise the object at the path is fetched with the given scope and options and
            ' tested by the object overload, so a subclass path can pass through __DERIVATION,
            ' while a path to an unreachable object fails when its properties are read.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    'Check to see if the class is the proper type.
    Private Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean
        Dim parentClass As String
        ' Direct match on the object's own class name.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the superclasses of the object's class, so an instance of a class
            ' derived from Win32_SessionProcess passes even though its __CLASS differs.
            Dim arrClasses As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (arrClasses) Is Nothing) Then
                Dim iCounter As Integer = 0
                For iCounter = 0 To (arrClasses.Length - 1)
                    parentClass = CType(arrClasses.GetValue(iCounter),String)
                    If (String.Compare(parentClass, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next
            End If
        End If
        ' Reached when no name matches or __DERIVATION is null.
        Return false
    End Function
    
    'Helps to commit object.
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Put writes the late-bound object's current values back to WMI; for embedded objects
        ' nothing is written.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    'Construct path from key properties.
    Private Shared Function ConstructPath(keyAntecedent As ManagementPath, keyDependent As ManagementPath) As String
        ' For example, keys A and B give
        ' "root\CimV2:Win32_SessionProcess.Antecedent="A",Dependent="B"", with backslashes and
        ' quotes inside A and B escaped. Both keys are required, since ToString is called on each.
        Dim strPathBuilder As String = "root\CimV2:Win32_SessionProcess"
        ' Backslashes are doubled before quotes are escaped; in the other order, the backslash
        ' added before each quote would itself be doubled and break the quoting.
        strPathBuilder = (strPathBuilder + (".Antecedent=""" + keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        ' Keys are always written in the order Antecedent, then Dependent.
        strPathBuilder = (strPathBuilder + (",Dependent=""" + keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPathBuilder
    End Function
    
    'Below are various static methods available in the class 
    'Enumerator implementation to enumerate instances of the class.
    Public Shared Function GetInstances() As SessionProcessCollection
        ' Uses the scope-and-options overload with both left as Nothing, so every instance in the
        ' resolved scope is returned.
        Return SessionProcess.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    ' Enumerator implementation to enumerate instances of the class based on a condition.
    Public Shared Function GetInstances(condition As String) As SessionProcessCollection
        ' The condition and property-list overloads all end in the query-based overload, which
        ' sets its own enumeration options.
        Return SessionProcess.GetInstances(Nothing, condition, Nothing)
    End Function
    
    ' Enumerator implementation to enumerate instances of the class based on a set of properties to fetch.
    Public Shared Function GetInstances(selectedProperties() As String) As SessionProcessCollection
        Return SessionProcess.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    ' Enumerator implementation to enumerate instances of the class based on a condition and set of properties to fetch.
    Public Shared Function GetInstances(condition As String, selectedProperties() As String) As SessionProcessCollection
        Return SessionProcess.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    'Enumerator implementation to enumerate instances of the class based on the enumeration options.
    Public Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As SessionProcessCollection
        ' Scope resolution: an explicit scope wins, then StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim PathObj As New ManagementPath
        PathObj.ClassName = "Win32_SessionProcess"
        PathObj.NamespacePath = "root\CimV2"
        Dim classObj As New ManagementClass(mgmtScope, PathObj, Nothing)
        ' When options are supplied, they are used unchanged, including their EnsureLocatable
        ' setting.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            ' EnsureLocatable asks WMI to return objects that carry their path, which Path, Delete
            ' and CommitObject depend on.
            enumOptions.EnsureLocatable = true
        End If
        ' Each ManagementObject becomes a SessionProcess only when it is read through the
        ' collection's enumerator or CopyTo.
        Return New SessionProcessCollection(classObj.GetInstances(enumOptions))
    End Function
    
    ' Enumerator implementation to enumerate instances of the class based on the condition.
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String) As SessionProcessCollection
        Return SessionProcess.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    ' Enumerator implementation to enumerate instances of the class based on the set of properties to fetch.
    Public Shared Function GetInstances(mgmtScope As ManagementScope, selectedProperties() As String) As SessionProcessCollection
        Return SessionProcess.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ' Enumerator implementation to enumerate instances of the class based on the condition and set of properties to fetch.
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties() As String) As SessionProcessCollection
        ' Same scope resolution as the options overload.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds WQL from the class name, the optional WHERE condition and the
        ' optional property list; a Nothing condition selects all instances and a Nothing list
        ' selects all properties.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SessionProcess", condition, selectedProperties))
        ' Options are always created here, so this overload takes no caller options;
        ' EnsureLocatable is set as in the other overload.
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New SessionProcessCollection(ObjectSearcher.Get)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As SessionProcess
        ' Only StaticScope or a new root\CimV2 scope can be used here, because there is no scope
        ' parameter.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' The path holds only the class name; the namespace comes from the scope.
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim mgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a new ManagementObject, so the non-embedded
        ' constructor is chosen and its __CLASS passes the check; the instance is saved to WMI
        ' only when CommitObject calls Put.
        Return New SessionProcess(mgmtClass.CreateInstance)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Deletes the WMI instance that the late-bound object refers to.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    'Below are the classes used in the implementation of different properties 
    
    'The helper class to implement the collection enumerator. This class is used as a wrapper 
    'over the IEnumerator interface returned by the WMI framework.
    Public Class SessionProcessCollection
        Implements System.Collections.ICollection
        
        ''' <summary>
        ''' The WMI result set; its items stay ManagementObjects inside it and are wrapped only on
        ''' the way out.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(objCollection As ManagementObjectCollection)
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the wrapper itself, so locking on it does not lock the inner
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Two passes: the ManagementObjects are copied in first, then each copied slot is
            ' replaced by a SessionProcess wrapping it, so the array's element type must accept
            ' both, such as Object().
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = 0
            Do While (i < Me.ObjectCollection.Count)
                ' Slots are offset by index; with index 2 and three results, slots 2, 3 and 4 are
                ' rewrapped and slots 0 and 1 are left alone.
                Dim j As Integer = (i + index)
                array.SetValue(New SessionProcess(CType(array.GetValue(j),ManagementObject)), j)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Wraps the WMI enumerator so items come out as SessionProcess instead of
            ' ManagementObject.
            Return New SessionProcessCollection.SessionProcessEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        'Inner class to implement the IEnumerator interface.
        Public Class SessionProcessEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is created on each read of Current, so two reads at one
                    ' position give distinct SessionProcess objects over the same
                    ' ManagementObject.
                    Return New SessionProcess(CType(Me.ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' MoveNext and Reset pass straight through; this wrapper keeps no position of its
                ' own.
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    'Implementation of the ValueType converter class
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        'Private member to hold the base converter for the type
        Private baseConverter As System.ComponentModel.TypeConverter
        
        'Constructor to initialize the ValueType converter
        Public Sub New(baseType As Type)
            MyBase.New
            ' All conversion work is delegated to the standard converter for baseType, looked up
            ' once here.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overloads Overrides Function CanConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, srcType As Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overloads Overrides Function CanConvertTo(context As System.ComponentModel.ITypeDescriptorContext, destinationType As Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overloads Overrides Function ConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overloads Overrides Function CreateInstance(context As System.ComponentModel.ITypeDescriptorContext, dictionary As IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overloads Overrides Function GetCreateInstanceSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overloads Overrides Function GetProperties(context As System.ComponentModel.ITypeDescriptorContext, value As Object, attributeVar() As Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overloads Overrides Function GetPropertiesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValues(context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesExclusive(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overloads Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
            ' When the property descriptor reports that the value should not be serialized, an
            ' empty string is returned instead of the base converter's text; with no context the
            ' base converter always runs.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    'Embedded class to represent WMI system Properties.
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ManagedObject As ManagementBaseObject)
            MyBase.New
            ' Every getter below reads this object at call time; nothing is cached.
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' With Option Strict Off, a null __GENUS converts to 0, while the string getters
                ' return Nothing for a null value.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                ' Read directly, with none of the fallback that ManagementClassName applies to a
                ' null or empty value.
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                ' __RELPATH is the class name with key values, without server or namespace.
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' A null value converts to 0, as for GENUS.
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' This is the same superclass list that the outer class's type check walks.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' __PATH is the full object path including server and namespace, unlike RELPATH.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
