' Wraps WMI objects of class Win32_ComputerSystemProcessor in root\CimV2 as a typed component that
' reads its two reference keys and its system properties, and can commit or delete the instance.
' Constructors either bind a ManagementObject from a scope and path, or adopt an existing object,
' after checking that its class, or a class it derives from, matches. Shared GetInstances
' overloads query WMI and return a collection whose enumerator and CopyTo wrap each result in a
' new instance. A shared StaticScope, when set, is used by the static query and create methods in
' place of a fresh root\CimV2 scope. An object adopted as a plain ManagementBaseObject is treated
' as embedded, so Scope, Path and CommitObject do nothing for it.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom


Public Class ComputerSystemProcessor 
    Inherits System.ComponentModel.Component
    
    ' Private variables to hold the embedded property representing the WMI object
    Private PrivateSystemProperties As ManagementSystemProperties 
    ''' <summary>
    ''' Bound object used for Scope, Path, Put and Delete; stays Nothing when the instance was built
    ''' from a plain ManagementBaseObject.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject 
    Private AutoCommitProp As Boolean = True
    ''' <summary>
    ''' Holds the adopted object only in the embedded case; curObj then points at it as well.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject 
    ''' <summary>
    ''' Object that every property read goes through, whichever constructor ran; it is Nothing until
    ''' a constructor assigns it, which matters to ManagementClassName.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject 
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor; it makes Scope and Path return Nothing
    ''' and turns their setters and CommitObject into no-ops.
    ''' </summary>
    Private isEmbedded As Boolean = False
    
    ' The name of the WMI namespace in which the class is defined
    Private Shared CreatedWmiNamespace As String = "root\CimV2" 
    ' The name of the WMI class from which this managed component was generated
    Private Shared CreatedClassName As String = "Win32_ComputerSystemProcessor" 
    ''' <summary>
    ''' Shared by all instances and static methods; when Nothing, each static call builds its own
    ''' scope on root\CimV2.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    Public Sub New() 
        ' With every argument Nothing, the class check is skipped and the ManagementObject is
        ' created with no path, so it is not tied to any instance until Path is set.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyGroupComponent As System.Management.ManagementPath, ByVal keyPartComponent As System.Management.ManagementPath) 
        ' Builds the object path from both reference keys through ConstructPath, so both keys must
        ' be non-Nothing.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ComputerSystemProcessor.ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyGroupComponent As System.Management.ManagementPath, ByVal keyPartComponent As System.Management.ManagementPath) 
        Me.New(mgmtScope, New System.Management.ManagementPath(ComputerSystemProcessor.ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions) 
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath) 
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath) 
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' The class check runs only when a path is given; it may itself create a ManagementObject to
    ''' read the class and derivation, separate from the one kept below.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions) 
        MyBase.New
        ' curObj is still Nothing at this point, so ManagementClassName yields
        ' "Win32_ComputerSystemProcessor" and the path is checked against that name.
        If ((Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' Created only after validation passes, so a mismatching path raises ArgumentException
        ' before any state is stored.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Chosen by overload resolution for ManagementObject arguments, including those from the
    ''' collection and CreateInstance, so the result is not embedded.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject) 
        MyBase.New
        ' The object's __CLASS or __DERIVATION must name Win32_ComputerSystemProcessor, compared
        ' case-insensitively; otherwise ArgumentException.
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Used for objects that are not full ManagementObjects; they have no path or scope here, so
    ''' the instance is marked embedded.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject) 
        MyBase.New
        If CheckIfProperClass(theObject) = True Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    <BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' Falls back to the fixed class name when no object is held yet, when it has no
            ' ClassPath, or when its __CLASS is empty or Nothing.
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    ' For an instance of a derived class this returns the derived name, so later
                    ' Path checks compare against that name.
                    strRet = CStr(curObj("__CLASS"))
                    If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    <BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no scope of its own, so Nothing is returned.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Assignments are silently ignored for embedded objects.
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <BrowsableAttribute(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Embedded objects report Nothing because they hold no ManagementObject path.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' For embedded objects the new value is discarded without any check.
            If (isEmbedded = false) Then
                ' Scope and options are passed as Nothing; if the path's class name differs, the
                ' check may bind to the path to read its class and derivation.
                If CheckIfProperClass(Nothing, Value, Nothing) <> true Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Read by GetInstances and CreateInstance when no scope is passed; changing it affects
            ' later calls from every caller.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The GroupComponent reference represents the Win32_ComputerSystem containing the properties of the computer system on which the processor is r"& _
        "unning.")>  _
    Public ReadOnly Property GroupComponent() As System.Management.ManagementPath
        Get
            ' The reference is read as text and parsed into a new ManagementPath on each call; an
            ' unset reference yields Nothing.
            If (Not (curObj("GroupComponent")) Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("GroupComponent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The PartComponent reference represents the Win32_Processor containing the properties of a processor which is running the computer system."& _
        "")>  _
    Public ReadOnly Property PartComponent() As System.Management.ManagementPath
        Get
            ' Same handling as GroupComponent: a new ManagementPath from the reference text, or
            ' Nothing if unset.
            If (Not (curObj("PartComponent")) Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("PartComponent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Quick path: a matching ClassName on the path returns True without contacting WMI.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' The comparison is case-insensitive and culture-invariant, so
        ' "win32_computersystemprocessor" also matches.
        If ((Not (path) Is Nothing)  _
                    AndAlso (System.String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise the decision is left to the object overload, which reads __CLASS and
            ' __DERIVATION from a new object built on the same scope, path and options.
            Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Exact class match first; for example an object whose __CLASS is
        ' "Win32_ComputerSystemProcessor" returns True here.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (System.String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise the derivation list of ancestor classes is scanned, so an instance of a
            ' subclass whose ancestors include Win32_ComputerSystemProcessor is also accepted.
            Dim parentArray As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentArray) Is Nothing) Then
                Dim count As Integer = 0
                For count = 0 To (parentArray.Length - 1)
                    If (System.String.Compare(CStr(parentArray.GetValue(count)), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next
            End If
        End If
        ' Reached when neither the class nor any ancestor matches, or when the object has no
        ' derivation list.
        Return false
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject() 
        ' Writes the bound object back to WMI with Put; for embedded objects nothing is written.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Both keys must be non-Nothing because ToString is called on each. The result has the
    ''' form "root\CimV2:Win32_ComputerSystemProcessor.GroupComponent=&lt;group
    ''' path&gt;,PartComponent=&lt;part path&gt;", with each key's text escaped and quoted.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyGroupComponent As System.Management.ManagementPath, ByVal keyPartComponent As System.Management.ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_ComputerSystemProcessor"
        ' Backslashes are doubled before quotes are escaped; in the other order the backslash
        ' added before each quote would be doubled too. For example, key text
        ' Win32_Processor.DeviceID="CPU0" becomes Win32_Processor.DeviceID=\"CPU0\" inside the
        ' outer quotes.
        strPath = String.Concat(strPath, String.Concat(".GroupComponent=", String.Concat("""", keyGroupComponent.ToString.Replace("\", "\\").Replace("""", "\"""), """")))
        ' The part key is escaped the same way and appended after a comma, giving the two-key form
        ' of the path.
        strPath = String.Concat(strPath, String.Concat(",PartComponent=", String.Concat("""", keyPartComponent.ToString.Replace("\", "\\").Replace("""", "\"""), """")))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As ComputerSystemProcessorCollection 
        ' Goes through the ManagementClass overload, so all instances are enumerated with default
        ' options.
        Return ComputerSystemProcessor.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As ComputerSystemProcessorCollection 
        Return ComputerSystemProcessor.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ComputerSystemProcessorCollection 
        Return ComputerSystemProcessor.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ComputerSystemProcessorCollection 
        Return ComputerSystemProcessor.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ComputerSystemProcessorCollection 
        ' Scope precedence: the argument, then StaticScope, then a new scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath
        mgmtPath.ClassName = "Win32_ComputerSystemProcessor"
        mgmtPath.NamespacePath = "root\CimV2"
        ' The class object is used only to enumerate its instances; the results come back as
        ' ManagementObjects.
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Default options set EnsureLocatable so that each returned object carries the path needed
        ' for later Put or Delete; caller-supplied options are used as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' The raw collection is wrapped, so each item becomes a ComputerSystemProcessor only when
        ' enumerated or copied.
        Return New ComputerSystemProcessorCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ComputerSystemProcessorCollection 
        Return ComputerSystemProcessor.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ComputerSystemProcessorCollection 
        Return ComputerSystemProcessor.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Scope is resolved in the same order as the enumeration overload before the query is built.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ComputerSystemProcessorCollection 
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The condition becomes the WHERE clause and selectedProperties the select list; a
        ' restricted list leaves other properties, such as GroupComponent, unset on the results.
        Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_ComputerSystemProcessor", condition, selectedProperties))
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        ' Unlike the enumeration overload, these options are always created here and cannot be
        ' supplied by the caller.
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New ComputerSystemProcessorCollection(objectSearcher.Get)
    End Function
    
    ''' <summary>
    ''' Builds a new, unsaved instance in StaticScope or in a fresh root\CimV2 scope; its properties
    ''' are empty until set, and CommitObject writes it.
    ''' </summary>
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As ComputerSystemProcessor 
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance returns a ManagementObject, so the wrapper is not embedded and Put is
        ' available.
        Return New ComputerSystemProcessor(clsObject.CreateInstance)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub Delete() 
        ' Removes the WMI instance that the bound object refers to; it acts on
        ' PrivateLateBoundObject and not on curObj.
        PrivateLateBoundObject.Delete
    End Sub
    
    ' Summary of ComputerSystemProcessorCollection.
    Public Class ComputerSystemProcessorCollection 
        Implements ICollection
        
        ''' <summary>
        ''' Raw query results; items are wrapped lazily by the enumerator and by CopyTo.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection 
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection) 
            MyBase.New
            ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                ' Count is delegated to the underlying collection and may require enumerating the
                ' results.
                Return ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Locking uses this wrapper, not the underlying collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Raw ManagementObjects are copied first, then each copied slot is replaced by a
            ' wrapper; for example index 2 with 3 results rewrites slots 2 to 4.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To (index + ObjectCollection.Count - 1)
                ' Each element must be a ManagementObject matching the class, or the wrapper
                ' constructor throws ArgumentException.
                array.SetValue(New ComputerSystemProcessor(CType(array.GetValue(i),System.Management.ManagementObject)), i)
            Next i
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' The enumerator wraps the library enumerator, so the items are
            ' ComputerSystemProcessor objects, not raw ManagementObjects.
            Return New ComputerSystemProcessorEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class ComputerSystemProcessorEnumerator 
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator 
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator) 
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads at the same
                    ' position give different wrapper objects over the same ManagementObject.
                    Return New ComputerSystemProcessor(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Movement and position are fully delegated; this class keeps no index of its own.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
            
        End Class
        
    End Class
    
    ' TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter 
        Inherits TypeConverter
        
        ''' <summary>
        ''' Converter for the given type, obtained from TypeDescriptor; every member except
        ''' ConvertTo forwards to it unchanged.
        ''' </summary>
        Private baseConverter As TypeConverter 
        
        Public Sub New(ByVal baseType As System.Type) 
            MyBase.New
            ' The wrapped converter is fixed at construction; the base type decides every
            ' conversion rule.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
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
        
        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As PropertyDescriptorCollection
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
            ' When the property descriptor reports that the value should not be serialized, an
            ' empty string is shown in place of the converted value; without a context the base
            ' converter always runs.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            ' All other cases use the base converter with the same context, culture and
            ' destination type.
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ' Embedded class to represent WMI system Properties.
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties 
        
        ''' <summary>
        ''' Object whose system properties are read; it is the same object the outer wrapper holds,
        ''' so reads reflect its current state.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject 
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject) 
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each property reads the matching double-underscore system property live on every
                ' access, with no caching.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' Reads the count of properties that WMI reports for the object.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' List of ancestor classes; CheckIfProperClass scans this same property to accept
                ' derived classes.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' Full object path as text; for an unbound or newly created object it may be
                ' empty.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
End Class
