' Wraps one WMI Win32_Trustee object from root\CimV2 in a component with typed properties, reading
' and writing values by name on a late-bound WMI object. An instance holds either a live
' ManagementObject that can be saved with Put and deleted, or an embedded ManagementBaseObject
' whose changes stay in memory. curObj points at whichever one is in use, and isEmbedded picks the
' branch taken by Scope, Path, CommitObject and every setter. Setters write into curObj and call
' Put at once only for a live object with AutoCommit on. The shared GetInstances and
' CreateInstance methods choose a scope from the argument, then StaticScope, then a new root\CimV2
' scope, and TrusteeCollection wraps each result in a Trustee only as it is read.
Imports System.Management
Imports System.ComponentModel
Imports System.Globalization

Public Class Trustee
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Typed view of the double-underscore system properties of the wrapped object. Every
    ''' constructor that completes sets it, and SystemProperties returns it.
    ''' </summary>
    Private PrivateSystemProperties as ManagementSystemProperties
    
    ''' <summary>
    ''' Live object that Put, Delete, Scope and Path work on. It stays Nothing when the instance
    ''' wraps an embedded object.
    ''' </summary>
    Private PrivateLateBoundObject as System.Management.ManagementObject
    
    ''' <summary>
    ''' When true, each setter and Reset method calls Put right after changing curObj. Every
    ''' constructor sets it to true.
    ''' </summary>
    Private AutoCommitProp as Boolean
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor.
    ''' </summary>
    Private embeddedObj as System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Object that all typed property reads and writes go through: PrivateLateBoundObject for a
    ''' live instance, embeddedObj for an embedded one.
    ''' </summary>
    Private curObj as System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor. It turns off Put, Scope and Path.
    ''' </summary>
    Private isEmbedded as Boolean = false
    
    ''' <summary>
    ''' Namespace that CreateInstance uses when it has to build a new scope.
    ''' </summary>
    Private Shared CreatedWmiNamespace as String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback class name for ManagementClassName, and the class that CreateInstance instantiates.
    ''' </summary>
    Private Shared CreatedClassName as String = "Win32_Trustee"
    
    ''' <summary>
    ''' Process-wide default scope for the shared methods. Nothing means each call builds a fresh
    ''' root\CimV2 scope.
    ''' </summary>
    Private Shared statMgmtScope as System.Management.ManagementScope = Nothing
    
    Public Sub New()
        ' With a Nothing path the class check is skipped, so this yields an unbound
        ' ManagementObject.
        Me.New(CType(Nothing,System.Management.ManagementScope),CType(Nothing,System.Management.ManagementPath),CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(path as System.Management.ManagementPath, getOptions as System.Management.ObjectGetOptions)
        Me.New(CType(Nothing,System.Management.ManagementScope),path,getOptions)
    End Sub
    
    Public Sub New(mgmtScope as System.Management.ManagementScope, path as System.Management.ManagementPath)
        Me.New(mgmtScope,path,CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(path as System.Management.ManagementPath)
        Me.New(CType(Nothing,System.Management.ManagementScope),path,CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Target of every other path-based constructor. When a path is given, the class check runs
    ''' before curObj is set, so ManagementClassName compares against Win32_Trustee.
    ''' </summary>
    Public Sub New(mgmtScope as System.Management.ManagementScope, path as System.Management.ManagementPath, getOptions as System.Management.ObjectGetOptions)
        
        AutoCommitProp = true
        if(Not (path) is Nothing) then
            ' A case-insensitive class-name match on the path passes without contacting WMI.
            ' Otherwise the object is loaded and its __CLASS and __DERIVATION are checked.
            if(CheckIfProperClass(mgmtScope, path, getOptions) <> true) then
                throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        ' The ManagementObject takes the original scope, path and options, even when they are
        ' Nothing.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Overload resolution picks this constructor for a ManagementObject argument, so the wrapper
    ''' is live. It is accepted if its class is Win32_Trustee or derives from it.
    ''' </summary>
    Public Sub New(theObject as System.Management.ManagementObject)
        
        AutoCommitProp = true
        if(CheckIfProperClass(theObject) = true) then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Embedded wrapper: Scope and Path return Nothing, setters never call Put, and CommitObject
    ''' does nothing.
    ''' </summary>
    Public Sub New(theObject as System.Management.ManagementBaseObject)
        
        AutoCommitProp = true
        if(CheckIfProperClass(theObject) = true) then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A constant, not read from the wrapped object.
            OriginatingNamespace = "root\CimV2"
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from Win32_Trustee and switches to the object's real __CLASS only when curObj
            ' exists and has a class path. A null or empty __CLASS falls back again, so the result
            ' is never empty.
            Dim strRet as String = CreatedClassName
            if(Not (curObj) is Nothing) then
                if(Not (curObj.ClassPath) is Nothing) then
                    strRet = CStr(curObj("__CLASS"))
                    if((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            ManagementClassName = strRet
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            SystemProperties = PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns the raw object in use, live or embedded, for property access that has no
            ' typed wrapper here.
            LateBoundObject = curObj
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no scope of its own.
            if (isEmbedded = false) then
                Scope = PrivateLateBoundObject.Scope
            Else
                Scope = Nothing
            End If
        End Get
        Set
            if (isEmbedded = false) then
                ' Setting is silently ignored for an embedded object.
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            AutoCommit = AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            if (isEmbedded = false) then
                ' For an embedded object the getter yields Nothing, and the setter ignores the
                ' value.
                Path = PrivateLateBoundObject.Path
            Else
                Path = Nothing
            End If
        End Get
        Set
            if (isEmbedded = false) then
                ' By now curObj is set, so the new path is compared with the class of the object
                ' currently wrapped. If the names differ, the lookup falls back to a default
                ' scope, because Nothing is passed for scope and options.
                If CheckIfProperClass(Nothing, value, Nothing) <> True Then 
                    throw New System.ArgumentException("Class name does not match.")
                End If
                ' Assigning a new path makes the ManagementObject point at a different WMI
                ' instance.
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            StaticScope = statMgmtScope
        End Get
        Set
            ' Changing this affects every later shared call in the process that passes no scope.
            statMgmtScope = value
        End Set
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Description("The domain portion of the account")>  _
    Public Property Domain() As String
        Get
            Domain = CStr(curObj("Domain"))
        End Get
        Set
            ' The value always reaches curObj first. For embedded objects, or when AutoCommit is
            ' off, it stays local until CommitObject is called.
            curObj("Domain") = value
            if ((false = isEmbedded)  _
                        AndAlso (AutoCommitProp = true)) then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Description("The name portion of the account")>  _
    Public Property Name() As String
        Get
            Name = CStr(curObj("Name"))
        End Get
        Set
            ' Same write-then-maybe-Put pattern as Domain.
            curObj("Name") = value
            if ((false = isEmbedded)  _
                        AndAlso (AutoCommitProp = true)) then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Description("The SID of the trustee")>  _
    Public Property SID() As Byte()
        Get
            ' The SID comes back as a raw byte array.
            SID = CType(curObj("SID"),Byte())
        End Get
        Set
            ' Same write-then-maybe-Put pattern as Domain.
            curObj("SID") = value
            if ((false = isEmbedded)  _
                        AndAlso (AutoCommitProp = true)) then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    <Browsable(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSidLengthNull() As Boolean
        Get
            ' Needed because the SidLength getter maps a missing value to 0. This is the only way
            ' to tell null apart from a real length of 0.
            if (curObj("SidLength") Is Nothing) then
                IsSidLengthNull = true
            Else
                IsSidLengthNull = false
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The length of the SID in BYTES")>  _
    Public Property SidLength() As UInt32
        Get
            ' A null SidLength reads as 0. For example, an unset value and an explicit 0 both
            ' return 0 here.
            if (curObj("SidLength") Is Nothing) then
                SidLength = CType(0,UInt32)
            Else
                SidLength = CType(curObj("SidLength"),UInt32)
            End If
        End Get
        Set
            ' Same write-then-maybe-Put pattern as Domain.
            curObj("SidLength") = value
            if ((false = isEmbedded)  _
                        AndAlso (AutoCommitProp = true)) then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Description("The SID of the trustee in string format (e.g., S-1-1-0)")>  _
    Public Property SIDString() As String
        Get
            SIDString = CStr(curObj("SIDString"))
        End Get
        Set
            ' Same write-then-maybe-Put pattern as Domain.
            curObj("SIDString") = value
            if ((false = isEmbedded)  _
                        AndAlso (AutoCommitProp = true)) then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    Private Function CheckIfProperClass(ByVal mgmtScope as System.Management.ManagementScope, ByVal path as System.Management.ManagementPath, ByVal OptionsParam as System.Management.ObjectGetOptions) As Boolean
        ' Fast path: it succeeds on the path's class name alone, compared without regard to case
        ' under the invariant culture.
        if ((Not (path) is Nothing)  _
                    AndAlso (String.Compare(path.ClassName,ManagementClassName,true, CultureInfo.InvariantCulture) = 0)) then
            CheckIfProperClass = true
            Exit Function
        End If
        
        ' Slow path: it builds a ManagementObject for the path and checks it by content. Reading
        ' its properties makes the library fetch it, so WMI errors come out of this call as
        ' exceptions.
        CheckIfProperClass = CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
    End Function
    
    ''' <summary>
    ''' Accepts the object if its own class matches, or if any ancestor listed in __DERIVATION does.
    ''' For example, __CLASS "X" with derivation {"Win32_Trustee"} returns true, so subclasses are
    ''' allowed.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj as System.Management.ManagementBaseObject) As Boolean
        Dim _dervArray as System.Array
        
        if ((Not (theObj) is Nothing)  _
                    AndAlso (String.Compare(CStr(theObj("__CLASS")),ManagementClassName,true, CultureInfo.InvariantCulture) = 0)) then
            CheckIfProperClass = true
            Exit Function
        End If
        _dervArray = CType(theObj("__DERIVATION"),System.Array)
        if (Not (_dervArray) is Nothing) then
            Dim i as Integer
            ' Linear scan of the ancestor names, with the same case-insensitive comparison as the
            ' __CLASS test.
            For i = 0 To _dervArray.Length - 1
                if (String.Compare(CStr(_dervArray.GetValue(i)),ManagementClassName,true, CultureInfo.InvariantCulture) = 0) then
                    CheckIfProperClass = true
                    Exit Function
                End If
            Next
        End If
        ' No class or ancestor matched.
        CheckIfProperClass = false
    End Function
    
    ''' <summary>
    ''' ResetX and ShouldSerializeX are found by name through component-model reflection, even
    ''' though they are private. Reset stores null and commits under the same rule as the setters.
    ''' </summary>
    Private Sub ResetDomain()
        curObj("Domain") = Nothing
        if ((false = isEmbedded)  _
                    AndAlso (AutoCommitProp = true)) then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Sub ResetName()
        curObj("Name") = Nothing
        if ((false = isEmbedded)  _
                    AndAlso (AutoCommitProp = true)) then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Sub ResetSID()
        curObj("SID") = Nothing
        if ((false = isEmbedded)  _
                    AndAlso (AutoCommitProp = true)) then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' The designer persists SidLength only when it has a value. WMIValueTypeConverter.ConvertTo
    ''' also checks this through ShouldSerializeValue to show null as blank.
    ''' </summary>
    Private Function ShouldSerializeSidLength() As Boolean
        if (IsSidLengthNull = false) then
            ShouldSerializeSidLength = true
        Else
            ShouldSerializeSidLength = false
        End If
    End Function
    
    Private Sub ResetSidLength()
        curObj("SidLength") = Nothing
        if ((false = isEmbedded)  _
                    AndAlso (AutoCommitProp = true)) then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Sub ResetSIDString()
        curObj("SIDString") = Nothing
        if ((false = isEmbedded)  _
                    AndAlso (AutoCommitProp = true)) then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' The only way to save changes when AutoCommit is off. It does nothing for an embedded
        ' object.
        if (isEmbedded = false) then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath() As String
        ' Namespace-qualified class path, in the form namespace:class.
        return "root\CimV2:Win32_Trustee"
    End Function
    
    ''' <summary>
    ''' The convenience overloads all funnel into two workers: an enumeration over the class with
    ''' options, and a WQL query with a condition and property list.
    ''' </summary>
    Public Shared Function GetInstances() As TrusteeCollection
        
        GetInstances = GetInstances(CType(Nothing,System.Management.ManagementScope),CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition as String) As TrusteeCollection
        
        GetInstances = GetInstances(CType(Nothing,System.Management.ManagementScope),condition,CType(Nothing,String()))
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() as String) As TrusteeCollection
        
        GetInstances = GetInstances(CType(Nothing,System.Management.ManagementScope),CType(Nothing,String),selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition as String, ByVal selectedProperties() as String) As TrusteeCollection
        
        GetInstances = GetInstances(CType(Nothing,System.Management.ManagementScope),condition,selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope as System.Management.ManagementScope, ByVal enumOptions as System.Management.EnumerationOptions) As TrusteeCollection
        
        ' Scope order: the argument, then StaticScope, then a new scope pointed at root\CimV2.
        if ((mgmtScope) Is Nothing) then
            if (statMgmtScope Is Nothing) then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj as ManagementPath = New ManagementPath()
        pathObj.ClassName = "Win32_Trustee"
        pathObj.NamespacePath = "root\CimV2"
        ' The class is bound in the chosen scope, and its instances are enumerated.
        Dim clsObject as ManagementClass = New ManagementClass(mgmtScope,pathObj,Nothing)
        if ((enumOptions) Is Nothing) then
            enumOptions = New EnumerationOptions()
            ' Default options request locatable results, so each returned object carries the path
            ' information that Put and Delete on the wrapper rely on.
            enumOptions.EnsureLocatable = true
        End If
        GetInstances = New TrusteeCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope as System.Management.ManagementScope, ByVal condition as String) As TrusteeCollection
        
        GetInstances = GetInstances(mgmtScope,condition,CType(Nothing,String()))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope as System.Management.ManagementScope, ByVal selectedProperties() as String) As TrusteeCollection
        
        GetInstances = GetInstances(mgmtScope,CType(Nothing,String),selectedProperties)
    End Function
    
    ''' <summary>
    ''' Worker for query-based listing. A Nothing condition omits the WHERE clause, and a Nothing
    ''' property list selects all properties.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope as System.Management.ManagementScope, ByVal condition as String, ByVal selectedProperties() as String) As TrusteeCollection
        
        if ((mgmtScope) Is Nothing) then
            if (statMgmtScope Is Nothing) then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' For example, condition "Name='x'" with no property list makes SelectQuery produce SELECT
        ' * FROM Win32_Trustee WHERE Name='x'.
        Dim ObjectSearcher as ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope,New SelectQuery("Win32_Trustee",condition,selectedProperties))
        ' Unlike the enumeration worker, this one always uses fresh options with EnsureLocatable
        ' set, and callers cannot supply their own.
        Dim enumOptions as EnumerationOptions = New EnumerationOptions()
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        GetInstances = New TrusteeCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As Trustee
        Dim mgmtScope as System.Management.ManagementScope = Nothing
        if (statMgmtScope Is Nothing) then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath as System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass as System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope,mgmtPath,Nothing)
        CreateInstance = New Trustee(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the WMI instance that the live object points at.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Read-only ICollection over query results. It holds the raw ManagementObjectCollection and
    ''' converts elements to Trustee only when they are copied or enumerated.
    ''' </summary>
    Public Class TrusteeCollection
        Implements ICollection
        
        Private ObjectCollection as ManagementObjectCollection
        
        Public Sub New(objCollection as ManagementObjectCollection)
            
            ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements  _
                    ICollection.Count
            Get
                ' Delegates to the underlying ManagementObjectCollection.
                Count = ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements  _
                    ICollection.IsSynchronized
            Get
                IsSynchronized = ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As Object Implements  _
                    ICollection.SyncRoot
            Get
                ' The wrapper itself serves as the lock object, not the inner collection.
                SyncRoot = Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array as System.Array, ByVal index as Integer) Implements  _
                    ICollection.CopyTo
            ' Copies raw ManagementObjects first, then replaces each copied slot in place with a
            ' Trustee. For example, index 2 and 3 items give slots 2 to 4. The array's element
            ' type must accept both, such as Object().
            ObjectCollection.CopyTo(array,index)
            Dim i as Integer
            For i = index To index + ObjectCollection.Count - 1
                array.SetValue(New Trustee(CType(array.GetValue(i),System.Management.ManagementObject)),i)
            Next i
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements  _
                    IEnumerable.GetEnumerator
            ' Each enumeration wraps a new enumerator taken from the underlying collection.
            GetEnumerator = New TrusteeEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        ''' <summary>
        ''' Adapts the ManagementObject enumerator so that each element is seen as a Trustee.
        ''' </summary>
        Public Class TrusteeEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator as ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(objEnum as ManagementObjectCollection.ManagementObjectEnumerator)
                
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements  _
                        IEnumerator.Current
                Get
                    ' A new Trustee is built on every read, so two reads of Current give distinct
                    ' wrappers over the same object.
                    Current = New Trustee(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements  _
                        IEnumerator.MoveNext
                ' Delegates to the underlying enumerator.
                MoveNext = ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements  _
                        IEnumerator.Reset
                ' Delegates to the underlying enumerator.
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Type converter for SidLength. Every member delegates to the standard converter for the
    ''' property's type, except ConvertTo.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter as System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType as System.Type)
            
            ' The component model passes the property's type to this constructor, so baseConverter
            ' is the usual converter for UInt32 here.
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context as System.ComponentModel.ITypeDescriptorContext, ByVal srcType as System.Type) As Boolean
            
            CanConvertFrom = baseConverter.CanConvertFrom(context,srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context as System.ComponentModel.ITypeDescriptorContext, ByVal destinationType as System.Type) As Boolean
            
            CanConvertTo = baseConverter.CanConvertTo(context,destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context as System.ComponentModel.ITypeDescriptorContext, ByVal culture as System.Globalization.CultureInfo, ByVal value as Object) As Object
            
            ConvertFrom = baseConverter.ConvertFrom(context,culture,value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context as System.ComponentModel.ITypeDescriptorContext, ByVal dictionary as System.Collections.IDictionary) As Object
            
            CreateInstance = baseConverter.CreateInstance(context,dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context as System.ComponentModel.ITypeDescriptorContext) As Boolean
            
            GetCreateInstanceSupported = baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context as System.ComponentModel.ITypeDescriptorContext, ByVal value as Object, ByVal attributeVar() as System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            
            GetProperties = baseConverter.GetProperties(context,value,attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(ByVal context as System.ComponentModel.ITypeDescriptorContext) As Boolean
            
            GetPropertiesSupported = baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(ByVal context as System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            
            GetStandardValues = baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context as System.ComponentModel.ITypeDescriptorContext) As Boolean
            
            GetStandardValuesExclusive = baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context as System.ComponentModel.ITypeDescriptorContext) As Boolean
            
            GetStandardValuesSupported = baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context as System.ComponentModel.ITypeDescriptorContext, ByVal culture as System.Globalization.CultureInfo, ByVal value as Object, ByVal destinationType as System.Type) As Object
            
            ' When the property says its value should not be serialized, the text is empty instead
            ' of the number. For SidLength, a null value shows as "" rather than "0".
            if ((Not (context) is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) then
                return ""
            End If
            
            ' All other cases use the standard conversion.
            return baseConverter.ConvertTo(context,culture,value,destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Read-only, typed access to the WMI double-underscore system properties of one object. The
    ''' expandable converter lets a property grid open it as a sub-tree.
    ''' </summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject as System.Management.ManagementBaseObject
        
        Public Sub New(ManagedObject as System.Management.ManagementBaseObject)
            
            ' Keeps a reference to the object it reads, so values reflect that object's current
            ' state.
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each getter reads and casts the property on every call. Nothing is cached.
                GENUS = CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                [CLASS] = CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                SUPERCLASS = CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                DYNASTY = CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                RELPATH = CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                PROPERTY_COUNT = CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Names of the ancestor classes, the same list CheckIfProperClass scans.
                DERIVATION = CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                SERVER = CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                [NAMESPACE] = CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' Full object path as a string. For an instance not yet saved, it may have no
                ' value.
                PATH = CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
