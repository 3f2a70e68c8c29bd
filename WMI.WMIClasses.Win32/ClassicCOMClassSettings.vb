' Wraps instances of the WMI class Win32_ClassicCOMClassSettings in root\CimV2 as a component that
' designers can browse; each instance links a COM class reference (Element) to a settings
' reference (Setting). Each constructor takes a scope and path, the two key references, a
' ManagementObject or an embedded ManagementBaseObject. Each one checks that the object's WMI
' class, or an ancestor listed in __DERIVATION, matches the expected name, then stores the object
' in curObj, which every property getter reads. The shared GetInstances overloads query or
' enumerate instances and return a collection whose enumerator and CopyTo wrap each
' ManagementObject in this class on demand. When the shared StaticScope is set, GetInstances and
' CreateInstance use it in place of a new root\CimV2 scope. Changes reach WMI only through
' CommitObject or Delete.
Imports System.ComponentModel
Imports System.Management


Public Class ClassicCOMClassSettings
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Exposes the WMI system properties (__CLASS, __PATH and the rest) of whichever object is
    ''' wrapped, whether embedded or bound.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' The bound WMI object for non-embedded wrappers. It stays Nothing when an embedded object is
    ''' wrapped, so Scope, Path, CommitObject and Delete all depend on isEmbedded being false.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    Private AutoCommitProp As Boolean = true
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The object every property getter reads: PrivateLateBoundObject normally, embeddedObj when
    ''' isEmbedded is true. It is still Nothing while a constructor runs its class check, and
    ''' ManagementClassName relies on that.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' When true, Scope and Path read as Nothing, their setters do nothing, and CommitObject skips
    ''' the Put.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    Private Shared CreatedClassName As String = "Win32_ClassicCOMClassSettings"
    
    ''' <summary>
    ''' Shared by every instance and thread. GetInstances and CreateInstance read it only when no
    ''' scope is passed; the constructors never read it.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    Public Sub New()
        ' With a Nothing path the class check is skipped and the ManagementObject starts unbound;
        ' setting Path later gives it a target.
        Me.New(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
        ' Builds a full object path from the two key references; both must be non-Nothing, because
        ' ConstructPath calls ToString on each.
        Me.New(CType(Nothing,System.Management.ManagementScope), New ManagementPath(ClassicCOMClassSettings.ConstructPath(keyElement, keySetting)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ClassicCOMClassSettings.ConstructPath(keyElement, keySetting)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        ' A Nothing path bypasses the check. Otherwise, when the class in the path does not match,
        ' CheckIfProperClass fetches the object and accepts it if its class or any ancestor
        ' matches, so a path to a subclass passes while a path to an unrelated class throws.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) = false)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' Uses the caller's scope and options as given, even when they are Nothing; StaticScope is
        ' not used here.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        ' curObj is assigned last, so during the check above ManagementClassName still falls back
        ' to the constant class name.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        ' Resolves to the ManagementBaseObject overload of CheckIfProperClass, which reads __CLASS
        ' and __DERIVATION from the given object itself.
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' For objects held inside a property of another WMI object. Such a wrapper has no scope or
    ''' path of its own, and CommitObject does nothing for it.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A constant, independent of the scope the object was actually read from.
            Return "root\CimV2"
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the constant name and returns it unchanged while curObj is Nothing, for
            ' example inside a constructor's class check.
            Dim strRet As System.String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    ' Once an object is wrapped, the name comes from its own __CLASS, so for a
                    ' subclass instance later Path checks compare against the subclass name.
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet Is System.String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(false)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Not binds more loosely than =, so this test is true exactly when isEmbedded is true.
            If (Not (Me.isEmbedded) = false) Then
                Return Nothing
            Else
                Return Me.PrivateLateBoundObject.Scope
            End If
        End Get
        Set
            ' For embedded wrappers the assignment is silently ignored.
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    <BrowsableAttribute(true)>  _
    Public Property Path() As ManagementPath
        Get
            If (Not (Me.isEmbedded) = false) Then
                Return Nothing
            Else
                Return Me.PrivateLateBoundObject.Path
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' As in Scope, the precedence of Not makes this pass exactly when
                ' CheckIfProperClass returns true. The check runs with Nothing scope and options,
                ' so any fallback lookup uses the default scope rather than this object's Scope.
                If (Not (Me.CheckIfProperClass(Nothing, value, Nothing)) = false) Then
                    Me.PrivateLateBoundObject.Path = value
                Else
                    Throw New System.ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return ClassicCOMClassSettings.statMgmtScope
        End Get
        Set
            ClassicCOMClassSettings.statMgmtScope = value
        End Set
    End Property
    
    <DescriptionAttribute("The Element reference represents the COM class where the settings ar"& _
        "e applied."),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Element() As ManagementPath
        Get
            ' The property holds a reference as an object path string. Each read parses it into a
            ' new ManagementPath, and a missing value, such as one left out by a
            ' selectedProperties query, gives Nothing.
            If (Not (Me.curObj("Element")) Is Nothing) Then
                Return New ManagementPath(Me.curObj("Element").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <DescriptionAttribute("The Setting reference represents configuration settings associated w"& _
        "ith the COM class."),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Setting() As ManagementPath
        Get
            ' Parsed the same way as Element, so a new ManagementPath is built on each read and a
            ' missing value gives Nothing.
            If (Not (Me.curObj("Setting")) Is Nothing) Then
                Return New ManagementPath(Me.curObj("Setting").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The cheap test comes first: a path whose ClassName equals ManagementClassName, ignoring case
    ''' under the invariant culture, is accepted without contacting WMI.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise the object is built from the path and the overload below reads its
            ' properties, which makes WMI retrieve it; the object must therefore exist and be
            ' reachable through the given scope.
            Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Accepts the object when its __CLASS, or any entry of __DERIVATION (the chain of parent
    ''' classes), equals ManagementClassName ignoring case. For example, __CLASS
    ''' Win32_ClassicCOMClassSettings matches directly, while a class derived from it matches
    ''' through __DERIVATION.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Reached when __CLASS does not match. A Nothing derivation array leaves no parent to
            ' try, so the result is false.
            Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parents) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                ' A linear scan of the parent names that stops at the first match.
                Do While (count < parents.Length)
                    If (String.Compare(CType(parents.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Put writes the current property values to WMI through the bound object. Embedded
        ' wrappers are skipped because they have no bound object.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath) As String
        ' Example: keys whose text is A and B give
        ' root\CimV2:Win32_ClassicCOMClassSettings.Element="A",Setting="B", with backslashes and
        ' quotes in the key text escaped. ToString is called on both keys, so neither may be Nothing.
        Dim strPath As System.String = "root\CimV2:Win32_ClassicCOMClassSettings"
        strPath = String.Concat(strPath, String.Concat(".Element=", QuoteKey(keyElement.ToString)))
        strPath = String.Concat(strPath, String.Concat(",Setting=", QuoteKey(keySetting.ToString)))
        Return strPath
    End Function
    
    ''' <summary>
    ''' Example: key text C:\x"y becomes "C:\\x\"y". Backslashes are doubled before quotes are
    ''' escaped, so the backslashes added in front of quotes are not doubled again.
    ''' </summary>
    Private Shared Function QuoteKey(ByVal keyValue As String) As String
        Return String.Concat("""", keyValue.Replace("\", "\\").Replace("""", "\"""), """")
    End Function
    
    Public Shared Function GetInstances() As ClassicCOMClassSettingsCollection
        Return ClassicCOMClassSettings.GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As ClassicCOMClassSettingsCollection
        Return ClassicCOMClassSettings.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ClassicCOMClassSettingsCollection
        Return ClassicCOMClassSettings.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ClassicCOMClassSettingsCollection
        Return ClassicCOMClassSettings.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ClassicCOMClassSettingsCollection
        ' The scope is chosen in order: the argument, then StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (ClassicCOMClassSettings.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = ClassicCOMClassSettings.statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_ClassicCOMClassSettings"
        pathObj.NamespacePath = CreatedWmiNamespace
        ' The class object serves only as a handle for enumerating every instance; options
        ' supplied by the caller are used exactly as given.
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' EnsureLocatable makes each returned object carry its path information, so the
            ' wrappers can later be put or deleted.
            enumOptions.EnsureLocatable = true
        End If
        ' Wrapping is lazy: the collection converts each ManagementObject only when it is
        ' enumerated or copied.
        Return New ClassicCOMClassSettingsCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ClassicCOMClassSettingsCollection
        Return ClassicCOMClassSettings.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ClassicCOMClassSettingsCollection
        Return ClassicCOMClassSettings.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ClassicCOMClassSettingsCollection
        If (mgmtScope Is Nothing) Then
            If (ClassicCOMClassSettings.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = ClassicCOMClassSettings.statMgmtScope
            End If
        End If
        ' A Nothing condition omits the WHERE clause, and Nothing selectedProperties selects every
        ' property. With a narrowed list, getters for the properties that were left out return
        ' Nothing. The condition is WQL text and is inserted as given.
        Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ClassicCOMClassSettings", condition, selectedProperties))
        ' Unlike the enumeration overload, these options are always new, so callers cannot supply
        ' their own.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New ClassicCOMClassSettingsCollection(objectSearcher.Get)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As ClassicCOMClassSettings
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (ClassicCOMClassSettings.statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = ClassicCOMClassSettings.statMgmtScope
        End If
        ' Only the class name is given; the namespace comes from mgmtScope.
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only in memory until CommitObject puts it. It goes through the
        ' ManagementObject constructor, so the class check applies.
        Return New ClassicCOMClassSettings(tmpMgmtClass.CreateInstance)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Removes the WMI instance at the bound path. This needs a non-embedded wrapper, because
        ' PrivateLateBoundObject is unset for embedded ones.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Wraps the ManagementObjectCollection returned by a query or enumeration. It stores no
    ''' wrappers; every access builds new ones.
    ''' </summary>
    Public Class ClassicCOMClassSettingsCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                ' Reads the count from the underlying collection.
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
                ' Returns the wrapper itself rather than the SyncRoot of the underlying
                ' collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Copies the raw ManagementObjects first, then overwrites the same slots with
            ' wrappers, so the array must accept both types, for example an Object array. With
            ' index 2 and three results, slots 2, 3 and 4 are filled.
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            ' This is an exclusive end: slots from index up to, but not including, last are
            ' rewrapped.
            Dim last As Integer = (index + Me.ObjectCollection.Count)
            Do While (i < last)
                array.SetValue(New ClassicCOMClassSettings(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New ClassicCOMClassSettingsEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function

        ''' <summary>
        ''' Adapts the ManagementObject enumerator so that consumers see ClassicCOMClassSettings
        ''' objects.
        ''' </summary>
        Public Class ClassicCOMClassSettingsEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads give distinct
                    ' objects over the same ManagementObject, and each read repeats the class
                    ' check.
                    Return New ClassicCOMClassSettings(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Position and Reset are handled entirely by the underlying enumerator.
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Forwards every operation to the default TypeConverter of the given base type; only ConvertTo
    ''' adds its own behavior.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' The converter for baseType is looked up once, at construction, and reused by every
            ' override.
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
            ' In a designer context, a property whose value should not be serialized is shown as
            ' an empty string instead of being converted by the base converter.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand this object into its separate system
    ''' properties.
    ''' </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' The same object the owning wrapper reads through curObj, whether embedded or bound.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each getter reads the value live from the wrapped object; a missing value
                ' converts to 0, because CType turns Nothing into the Integer default.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),System.Int32)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),System.String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),System.String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),System.String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                ' The relative path (class and keys only), in contrast to PATH below, which
                ' includes the server and namespace.
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),System.String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' Like GENUS, a missing count reads as 0.
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),System.Int32)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The parent classes of the wrapped object, the same array CheckIfProperClass
                ' scans when matching subclasses.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),System.String())
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),System.String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),System.String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),System.String)
            End Get
        End Property
    End Class
End Class
