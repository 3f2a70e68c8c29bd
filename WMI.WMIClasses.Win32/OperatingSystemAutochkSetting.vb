' Wraps instances of the WMI class Win32_OperatingSystemAutochkSetting in the root\CimV2 namespace
' as a designer-visible component, with typed access to its two reference keys, Element and
' Setting. An instance holds either a live ManagementObject, bound by path or passed in, or an
' embedded ManagementBaseObject, and curObj always points at whichever one is in use. Scope, Path,
' CommitObject and Delete work through PrivateLateBoundObject, which only the non-embedded
' constructors set. The shared GetInstances overloads choose a scope: the argument first, then the
' shared StaticScope, then a new root\CimV2 scope. They then enumerate or query, and return a
' collection whose enumerator and CopyTo wrap each ManagementObject in this class. Constructors
' and the Path setter use CheckIfProperClass to reject objects of other classes, while accepting
' subclasses.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization
Imports System.ComponentModel.TypeConverter
Imports System.Collections
Imports Microsoft.VisualBasic


Public Class OperatingSystemAutochkSetting
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Typed view of the WMI system properties, built over the same object that curObj refers to.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' The live WMI object; it stays Nothing when the instance is built from a
    ''' ManagementBaseObject.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Every constructor sets this to true; within this class only the AutoCommit property reads or
    ''' writes it.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor, together with isEmbedded.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The object that every property read goes through; it is the same reference as either
    ''' PrivateLateBoundObject or embeddedObj.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' When true, the Scope and Path getters return Nothing, their setters do nothing, and
    ''' CommitObject skips Put.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    ''' <summary>
    ''' ManagementClassName and CreateInstance read these two fields, but GetInstances,
    ''' ConstructPath and OriginatingNamespace repeat the same text as literals, so a rename has to
    ''' touch each place.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    Private Shared CreatedClassName As String = "Win32_OperatingSystemAutochkSetting"
    
    ''' <summary>
    ''' Shared by every instance and thread; GetInstances and CreateInstance fall back to it when no
    ''' scope is passed.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	OperatingSystemAutochkSetting constructor
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub New()
        ' With a Nothing path the class check is skipped, and the ManagementObject is created
        ' without being bound to any instance.
        Me.New(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	OperatingSystemAutochkSetting constructor
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub New(keyElement As System.Management.ManagementPath, keySetting As System.Management.ManagementPath)
        ' ConstructPath turns the two key references into an instance path of this class, so the
        ' class-name check in the main constructor succeeds on the path alone, with no call to
        ' WMI.
        Me.New(CType(Nothing,System.Management.ManagementScope), New System.Management.ManagementPath(OperatingSystemAutochkSetting.ConstructPath(keyElement, keySetting)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	OperatingSystemAutochkSetting constructor
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub New(mgmtScope As System.Management.ManagementScope, keyElement As System.Management.ManagementPath, keySetting As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(OperatingSystemAutochkSetting.ConstructPath(keyElement, keySetting)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	OperatingSystemAutochkSetting constructor
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub New(path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
        ' These convenience overloads all funnel into the three-argument constructor, passing
        ' Nothing for whatever they omit.
        Me.New(CType(Nothing,System.Management.ManagementScope), path, getOptions)
    End Sub
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	OperatingSystemAutochkSetting constructor
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	OperatingSystemAutochkSetting constructor
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub New(path As System.Management.ManagementPath)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	OperatingSystemAutochkSetting constructor
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        ' Set before the class check so the flag is in place even though validation may throw.
        AutoCommitProp = true
        ' At this point curObj is still Nothing, so ManagementClassName yields CreatedClassName
        ' and the path is compared against the fixed class name. A path naming another class falls
        ' through to fetching the object and checking its class and ancestors.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' The object is created only after validation; PrivateSystemProperties and curObj both
        ' share this reference.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	OperatingSystemAutochkSetting constructor
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub New(theObject As System.Management.ManagementObject)
        MyBase.New
        AutoCommitProp = true
        ' The supplied object is kept as it is, not copied; it is accepted when its __CLASS or any
        ' entry of __DERIVATION matches this class.
        If (Me.CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	OperatingSystemAutochkSetting constructor
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub New(theObject As System.Management.ManagementBaseObject)
        ' An embedded object is never bound to PrivateLateBoundObject, so scope, path and commit
        ' features are disabled for it through isEmbedded.
        MyBase.New
        AutoCommitProp = true
        If (Me.CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace As String
        Get
            ' Always returns the fixed namespace, not the namespace of the wrapped object.
            Return "root\CimV2"
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public ReadOnly Property ManagementClassName As String
        Get
            ' Starts from the fixed class name and replaces it with __CLASS only when curObj
            ' exists and has a ClassPath. An empty or Nothing __CLASS falls back again, so the
            ' result is never Nothing or empty.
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
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public ReadOnly Property SystemProperties As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject As System.Management.ManagementBaseObject
        Get
            ' Gives raw access to the wrapped object in both modes, live and embedded.
            Return curObj
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope As System.Management.ManagementScope
        Get
            ' An embedded object has no scope of its own, so Nothing is returned for it.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            if (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = value
            End If 
        End Set
    End Property
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <BrowsableAttribute(true)>  _
    Public Property Path As System.Management.ManagementPath
        Get
            ' Embedded objects report no path.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' The new path is validated with default scope and options; a path whose class
                ' name differs causes a lookup in WMI before the exception.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope As System.Management.ManagementScope
        Get
            ' Changing this affects later GetInstances and CreateInstance calls made from anywhere
            ' in the process.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <DescriptionAttribute("The Element reference represents the role of the CIM_ManagedSystemElemen"& _ 
        "t object of the CIM_ElementSetting association. Role: The associated managed syst"& _ 
        "em element provides the element that implements the element setting."),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Element As System.Management.ManagementPath
        Get
            ' WMI stores a reference property as an object path string, which is parsed here into
            ' a ManagementPath; a null reference yields Nothing.
            If (Not (curObj.Item("Element")) Is Nothing) Then
                
                'Obtain the object on the left using the path from the reference property
                Return New System.Management.ManagementPath(curObj.Item("Element").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <DescriptionAttribute("The CIM_Setting reference represents the role of the CIM_Setting object "& _ 
        "of the CIM_ElementSetting association. Role: The associated setting provides the "& _ 
        "setting that implements the element setting."),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Setting As System.Management.ManagementPath
        Get
            ' Same conversion as Element: the stored path string becomes a new ManagementPath, or
            ' Nothing when the reference is null.
            If (Not (curObj.Item("Setting")) Is Nothing) Then
                
                'Obtain the object on the left using the path from the reference property
                Return New System.Management.ManagementPath(curObj.Item("Setting").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	Check if the path given can return an instance of this class
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function CheckIfProperClass(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' The comparison ignores case and uses the invariant culture, so a path whose ClassName is
        ' win32_operatingsystemautochksetting passes at once. Only a mismatch costs a WMI round
        ' trip, through the object overload.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	Check if the given object can represent an instance of this class
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function CheckIfProperClass(theObj As System.Management.ManagementBaseObject) As Boolean
        ' A direct __CLASS match passes first; otherwise the __DERIVATION array, which lists
        ' ancestor class names, is searched, so instances of subclasses are also accepted.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If ((Not (parents) Is Nothing)) Then
                Dim count As Integer = 0
                ' Each ancestor is compared with the same case-insensitive invariant rule; the
                ' first match ends the search.
                For count = 0 To (parents.Length - 1)
                    If (String.Compare(CType(parents.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next
            End If
        End If
        ' Reached when neither __CLASS nor any ancestor matches, or when __DERIVATION is Nothing.
        Return false
    End Function
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	Commits the object to the WMI repository (saving current values)
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Put writes the current property values back to WMI; for an embedded object the call
        ' returns without doing anything.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	Construct path for the given key properties
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Shared Function ConstructPath(keyElement As System.Management.ManagementPath, keySetting As System.Management.ManagementPath) As String
        ' Key values are wrapped in double quotes, with backslashes and double quotes inside
        ' them escaped by a backslash. For example, Element A and Setting B give
        ' root\CimV2:Win32_OperatingSystemAutochkSetting.Element="A",Setting="B". Neither key
        ' may be Nothing, because ToString is called on both.
        Dim strPath As String = "root\CimV2:Win32_OperatingSystemAutochkSetting"
        strPath = String.Concat(strPath, String.Concat(".Element=", String.Concat(QuoteKey(keyElement.ToString), String.Concat(",Setting=", QuoteKey(keySetting.ToString)))))
        Return strPath
    End Function
    
    Private Shared Function QuoteKey(value As String) As String
        ' Backslashes are doubled before quotes are escaped; in the reverse order, the backslash
        ' added before a quote would itself be doubled, turning a"b into "a\\"b" instead of
        ' "a\"b".
        Return String.Concat("""", value.Replace("\", "\\").Replace("""", "\"""), """")
    End Function
    
    '''''''''''''''''''''''''''''''''''''''''''''''
''	GetInstances
    ''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetInstances() As OperatingSystemAutochkSettingCollection
        ' Passes Nothing for both scope and options, so the overload below picks the scope and
        ' builds locatable enumeration options.
        Return OperatingSystemAutochkSetting.GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    '''''''''''''''''''''''''''''''''''''''''''''''''
''	GetInstances
    '''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetInstances(condition As String) As OperatingSystemAutochkSettingCollection
        ' Any overload that takes a condition or property list goes through the WQL query path
        ' rather than plain class enumeration.
        Return OperatingSystemAutochkSetting.GetInstances(Nothing, condition, Nothing)
    End Function
    
    '''''''''''''''''''''''''''''''''''''''''''''''''
''	GetInstances
    '''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetInstances(selectedProperties As String()) As OperatingSystemAutochkSettingCollection
        Return OperatingSystemAutochkSetting.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    '''''''''''''''''''''''''''''''''''''''''''''''''
''	GetInstances
    '''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetInstances(condition As String, selectedProperties As String()) As OperatingSystemAutochkSettingCollection
        Return OperatingSystemAutochkSetting.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    '''''''''''''''''''''''''''''''''''''''''''''''''
''	GetInstances
    '''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, enumOptions As System.Management.EnumerationOptions) As OperatingSystemAutochkSettingCollection
        ' Scope precedence is the argument, then StaticScope, then a new scope on root\CimV2; a
        ' scope created here is not stored in StaticScope.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The class path names both class and namespace, so the ManagementClass is bound to this
        ' exact class.
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_OperatingSystemAutochkSetting"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Options supplied by the caller are used unchanged; only the default options request
        ' locatable results.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' EnsureLocatable asks WMI to return objects that carry their paths, so wrappers built
            ' from the results can later be committed or deleted by path.
            enumOptions.EnsureLocatable = true
        End If
        ' The returned collection wraps the results only when they are enumerated or copied.
        Return New OperatingSystemAutochkSettingCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    '''''''''''''''''''''''''''''''''''''''''''''''''
''	GetInstances
    '''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String) As OperatingSystemAutochkSettingCollection
        Return OperatingSystemAutochkSetting.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    '''''''''''''''''''''''''''''''''''''''''''''''''
''	GetInstances
    '''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, selectedProperties As String()) As OperatingSystemAutochkSettingCollection
        Return OperatingSystemAutochkSetting.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    '''''''''''''''''''''''''''''''''''''''''''''''''
''	GetInstances
    '''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String, selectedProperties As String()) As OperatingSystemAutochkSettingCollection
        ' Same scope precedence as the enumeration overload.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds a WQL SELECT on this class; a Nothing condition means no WHERE
        ' clause, and Nothing properties means all properties. For example, the condition X
        ' produces a query ending in WHERE X.
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_OperatingSystemAutochkSetting", condition, selectedProperties))
        ' Unlike the enumeration overload, this path always uses fresh options, and the caller
        ' cannot supply any.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New OperatingSystemAutochkSettingCollection(ObjectSearcher.Get)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As OperatingSystemAutochkSetting
        ' Takes no scope argument; it uses StaticScope or a new scope on the namespace held in
        ' CreatedWmiNamespace.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a new ManagementObject that is not yet stored in
        ' WMI, so the ManagementObject constructor is chosen and CommitObject is needed to persist
        ' it.
        Return New OperatingSystemAutochkSetting(tmpMgmtClass.CreateInstance)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Removes the WMI instance that PrivateLateBoundObject refers to.
        PrivateLateBoundObject.Delete
    End Sub
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	Enumerator implementation to enable looping
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Class OperatingSystemAutochkSettingCollection
        Implements System.Collections.ICollection
        
        ''' <summary>
        ''' The raw WMI results; each element is wrapped only when it is read.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized As Boolean Implements System.Collections.ICollection.IsSynchronized
           Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot As Object Implements System.Collections.ICollection.SyncRoot
           Get
                ' Returns this wrapper as the lock object rather than the SyncRoot of the inner
                ' collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(array As System.Array, index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Copies the raw ManagementObjects first, then overwrites the same slots with
            ' wrappers. For example, index 2 with three results fills slots 2, 3 and 4. The target
            ' array must therefore accept both ManagementObject and this class, as an Object array
            ' does.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            Dim lastIndex As Integer = (index + ObjectCollection.Count)
            i = index
            Do While (i < lastIndex)
                array.SetValue(New OperatingSystemAutochkSetting(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
            ' Wraps the inner enumerator, so a For Each loop yields instances of this class
            ' instead of ManagementObject.
            Return New OperatingSystemAutochkSettingEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class OperatingSystemAutochkSettingEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read of Current builds a new wrapper, which reruns the class check; two
                    ' reads return different wrappers over the same object.
                    Return New OperatingSystemAutochkSetting(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Moving and resetting are passed straight to the inner WMI enumerator.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
''	TypeConverter to handle null values for ValueType properties
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(baseType As System.Type)
            MyBase.New
            ' The converter is fetched once for baseType, and every member below except ConvertTo
            ' passes straight through to it.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar As System.Attribute()) As PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
            ' When the property descriptor reports that the value should not be serialized, an
            ' empty string is shown in place of the converted value; without a context, conversion
            ' always goes to the base converter.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' A separate field from the outer class's field of the same name; it holds whatever object
        ''' the outer constructor passed in.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS As Integer
            Get
                ' The Object value is cast with CType; a null Object converts to 0 for the Integer
                ' properties.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS] As String
            Get
                ' Each property reads the double-underscore WMI system property of the same name
                ' at the time it is read; nothing is cached.
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION As String()
            Get
                ' Cast to a String array; this is the same list CheckIfProperClass searches for
                ' ancestor names.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [SERVER] As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE] As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH As String
            Get
                ' Returns the full object path string reported by WMI, as distinct from the
                ' ManagementPath exposed by the outer Path property.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
