' Wraps one Win32_PrinterSetting instance from WMI as a designer-visible component, exposing its
' two reference keys, Element and Setting, as ManagementPath values. Constructors either bind a
' live ManagementObject (from a path, from the two keys, or from an existing object) or wrap an
' embedded ManagementBaseObject, and curObj points at whichever was chosen so that Element,
' Setting and ManagementClassName read through it. The shared GetInstances and CreateInstance
' methods pick a scope in a fixed order: the argument, then the shared StaticScope, then a new
' scope on root\CimV2. Results come back in PrinterSettingCollection, whose enumerator and CopyTo
' wrap each raw object as a PrinterSetting. Scope, Path and CommitObject act only on the live
' form, and ManagementSystemProperties exposes the double-underscore system properties of the
' wrapped object.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


Public Class PrinterSetting
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built over the same object that curObj holds, so system property reads always reflect the
    ''' wrapped instance.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set only by the live constructors and left Nothing for embedded objects, which is why Scope,
    ''' Path and CommitObject test isEmbedded before touching it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Every constructor sets this to true, and it is read and written only through AutoCommit.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Holds the object only when the instance was built from a ManagementBaseObject rather than a
    ''' ManagementObject.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The single object that data reads go through. It is either PrivateLateBoundObject or
    ''' embeddedObj, whichever the constructor filled.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Becomes true only in the ManagementBaseObject constructor and then gates every member that
    ''' needs a live WMI object.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Serves as the fallback answer of ManagementClassName and as the class that CreateInstance
    ''' instantiates.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_PrinterSetting"
    
    ''' <summary>
    ''' Shared by all instances. When it is Nothing, GetInstances and CreateInstance build a fresh
    ''' root\CimV2 scope on each call.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    Public Sub New()
        ' With every argument Nothing, the main constructor skips the class check and creates an
        ' unbound ManagementObject.
        Me.New(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        ' ConstructPath calls ToString on both keys, so neither may be Nothing. The resulting path
        ' then goes through the same class check as any other path.
        Me.New(CType(Nothing,System.Management.ManagementScope), New System.Management.ManagementPath(PrinterSetting.ConstructPath(keyElement, keySetting)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(PrinterSetting.ConstructPath(keyElement, keySetting)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' The main constructor that every path-based overload funnels into. A Nothing path skips
    ''' validation, while a non-Nothing path must name Win32_PrinterSetting or a class derived from
    ''' it, or ArgumentException is thrown before any field is set.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        Me.AutoCommitProp = true
        ' curObj is still Nothing at this point, so ManagementClassName inside the check returns
        ' the Win32_PrinterSetting fallback.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        ' The live object doubles as curObj, so property reads and Put or Delete act on the same
        ' instance.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' VB overload resolution picks this constructor over the ManagementBaseObject one whenever the
    ''' argument is typed ManagementObject, which is how the enumerator, CopyTo and CreateInstance
    ''' get the live form.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        Me.AutoCommitProp = true
        If (CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Wraps an object that is not bound to a path, for example one nested inside another WMI
    ''' object. Scope and Path then return Nothing, and their setters and CommitObject do nothing.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        Me.AutoCommitProp = true
        If (CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns a fixed namespace rather than reading __NAMESPACE from the wrapped object.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Prefers the live __CLASS of curObj and falls back to the constant when curObj is
            ' Nothing, has no ClassPath, or reports a null or empty class. For example, a subclass
            ' instance yields the subclass name, not Win32_PrinterSetting.
            Dim strRet As String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' For embedded instances this is the embedded object, so callers can still reach raw
            ' properties even though Path and Scope are Nothing.
            Return Me.curObj
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' The getter returns Nothing for embedded objects, and the setter ignores assignments
            ' to them without raising an error.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' A new path is validated with no scope or options before it is assigned. For embedded
            ' objects the assignment is dropped silently.
            If (Me.isEmbedded = false) Then
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Changing this value affects only later GetInstances and CreateInstance calls.
            ' Existing instances keep the scope they were built with.
            Return PrinterSetting.statMgmtScope
        End Get
        Set
            PrinterSetting.statMgmtScope = value
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Element reference represents the printer that can be configured with the Se"& _ 
        "ttings member.")>  _
    Public ReadOnly Property Element() As System.Management.ManagementPath
        Get
            ' Reads the reference property as text and parses it into a new ManagementPath on each
            ' call. It returns Nothing when the property value is null.
            If (Not (Me.curObj("Element")) Is Nothing) Then
                Return New System.Management.ManagementPath(Me.curObj("Element").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Setting reference represents the printer configuration settings that can be "& _ 
        "applied to the associated printer.")>  _
    Public ReadOnly Property Setting() As System.Management.ManagementPath
        Get
            ' Works like Element, but for the configuration side of the association.
            If (Not (Me.curObj("Setting")) Is Nothing) Then
                Return New System.Management.ManagementPath(Me.curObj("Setting").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The fast path compares the path's class name case-insensitively under the invariant culture,
    ''' so a path naming WIN32_PRINTERSETTING passes. Any other name, for example a subclass,
    ''' triggers a fetch of the object so that its derivation chain can be checked.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Accepts the object when __CLASS matches ManagementClassName, or when any entry of
    ''' __DERIVATION does. Both comparisons ignore case.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the ancestor classes, so an instance of a class derived from
            ' Win32_PrinterSetting is accepted here.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Put writes local changes back to WMI only for the live form. For embedded objects the
        ' call does nothing.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Key order is fixed, Element first and then Setting, and both keys are required.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath) As String
        ' Builds the two-key path, with each reference's text escaped and quoted. For example,
        ' Element "A" and Setting "B" give
        ' "root\CimV2:Win32_PrinterSetting.Element="A",Setting="B"".
        Dim strPath As String = "root\CimV2:Win32_PrinterSetting"
        strPath = String.Concat(strPath, String.Concat(".Element=", QuoteKey(keyElement.ToString())))
        strPath = String.Concat(strPath, String.Concat(",Setting=", QuoteKey(keySetting.ToString())))
        Return strPath
    End Function
    
    Private Shared Function QuoteKey(ByVal value As String) As String
        ' Backslashes are doubled before quotes are escaped. Reversing the order would double the
        ' backslash added before each quote. For example, C:\x"y becomes "C:\\x\"y".
        Return String.Concat("""", value.Replace("\", "\\").Replace("""", "\"""), """")
    End Function
    
    Public Shared Function GetInstances() As PrinterSettingCollection
        Return PrinterSetting.GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As PrinterSettingCollection
        Return PrinterSetting.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As PrinterSettingCollection
        Return PrinterSetting.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As PrinterSettingCollection
        Return PrinterSetting.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Enumerates all instances of the class with no query. Caller-supplied options are used
    ''' unchanged, and only a Nothing value gets the EnsureLocatable default.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As PrinterSettingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                ' A new scope otherwise targets the default namespace, so it is pointed at
                ' root\CimV2 explicitly.
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath()
        pathObj.ClassName = "Win32_PrinterSetting"
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            ' EnsureLocatable asks WMI to return objects that carry their path, which the wrapped
            ' instances need for Path, Put and Delete.
            enumOptions.EnsureLocatable = true
        End If
        Return New PrinterSettingCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As PrinterSettingCollection
        Return PrinterSetting.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As PrinterSettingCollection
        Return PrinterSetting.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Builds a SelectQuery on Win32_PrinterSetting, with condition as its filter and
    ''' selectedProperties as its property list. Scope resolution matches the enumeration overload.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As PrinterSettingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_PrinterSetting", condition, selectedProperties))
        ' This overload always uses fresh options with EnsureLocatable set, because it has no
        ' parameter for caller-supplied options.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions()
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New PrinterSettingCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As PrinterSetting
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the live constructor is
        ' chosen and CommitObject can save the result.
        Return New PrinterSetting(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the bound instance from WMI through the live object, not through curObj.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Wraps a ManagementObjectCollection lazily: raw objects become PrinterSetting instances only
    ''' as they are enumerated or copied.
    ''' </summary>
    Public Class PrinterSettingCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns the wrapper itself, not the SyncRoot of the inner collection.
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' Copies the raw objects first and then replaces each copied slot in place with a wrapper.
        ''' The array's element type must therefore accept both ManagementObject and PrinterSetting,
        ''' as Object does. For example, index 2 with three items rewrites slots 2, 3 and 4.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + Me.ObjectCollection.Count - 1)
                array.SetValue(New PrinterSetting(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
            ' Each call gets a new inner enumerator, so separate loops do not share a position.
            Return New PrinterSettingEnumerator(Me.ObjectCollection.GetEnumerator())
        End Function
        
        Public Class PrinterSettingEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new wrapper is built on every read, so two reads at the same position
                    ' return distinct PrinterSetting objects over the same ManagementObject.
                    Return New PrinterSetting(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Delegates every operation to the converter that TypeDescriptor reports for baseType. Only
    ''' ConvertTo adds behaviour of its own.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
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
            ' When a context is given and its property descriptor says the value should not be
            ' serialized, the result is an empty string whatever destinationType is. The context
            ' is then expected to carry a property descriptor.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand this object into the system properties
    ''' below. Each getter reads its value live from the wrapped object and casts it with CType.
    ''' </summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' __GENUS is cast to Integer, while most other getters here cast to String.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The same ancestor list that CheckIfProperClass scans, returned here as a String
                ' array.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [PATH]() As String
            Get
                ' The full object path as text. Path on the outer class instead returns the live
                ' object's ManagementPath.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
