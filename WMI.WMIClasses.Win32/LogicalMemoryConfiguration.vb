' Wraps one WMI instance of the Win32_LogicalMemoryConfiguration class in the root\CimV2 namespace
' as a designer-friendly component, exposing its values as typed read-only properties. Instances
' come from the constructors (by key, path or existing object), from the shared GetInstances
' queries, whose collection wraps each ManagementObject only when it is enumerated or copied, or
' from CreateInstance. Every property read goes through curObj, which points either at a bound
' ManagementObject or at an embedded ManagementBaseObject; the isEmbedded flag makes Scope, Path
' and CommitObject do nothing in the embedded case. A shared StaticScope, when set, replaces the
' default root\CimV2 scope for the shared query and creation methods. The nested
' ManagementSystemProperties reads the double-underscore system properties, and
' WMIValueTypeConverter delegates to the underlying type's converter but shows empty text for
' values that are null in WMI.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

Public Class LogicalMemoryConfiguration
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built in every constructor over the same object that curObj refers to, so its values always
    ''' describe the wrapped instance.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Set only by the path-based and ManagementObject constructors and left Nothing for embedded
    ''' objects; Scope, Path and CommitObject test isEmbedded before touching it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    Private AutoCommitProp As Boolean = True
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor, where there is no WMI path to bind to.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject
    
    ''' <summary>
    ''' The single object every property getter reads from; it is either PrivateLateBoundObject or
    ''' embeddedObj, depending on the constructor used.
    ''' </summary>
    Private curObj As ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor; it switches Scope and Path to return
    ''' Nothing and makes their setters and CommitObject silent no-ops.
    ''' </summary>
    Private isEmbedded As Boolean = False
    
    ''' <summary>
    ''' Used by CreateInstance to build its default scope; GetInstances and OriginatingNamespace
    ''' repeat the same literal instead.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' The fallback for ManagementClassName and the class CreateInstance instantiates.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_LogicalMemoryConfiguration"
    
    ''' <summary>
    ''' Shared by all instances and threads; when Nothing, every shared query or creation call
    ''' builds a new scope for root\CimV2.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    Public Sub New()
        ' A Nothing path skips the class check, so this yields a wrapper over an unbound
        ' ManagementObject.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    Public Sub New(ByVal keyName As String)
        ' ConstructPath calls keyName.Replace, so a Nothing key throws NullReferenceException
        ' before any WMI access.
        Me.New(Nothing, New ManagementPath(LogicalMemoryConfiguration.ConstructPath(keyName)), Nothing)
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyName As String)
        Me.New(mgmtScope, New ManagementPath(LogicalMemoryConfiguration.ConstructPath(keyName)), Nothing)
    End Sub
    
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    Public Sub New(ByVal path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    ''' <summary>
    ''' All non-object constructors end here; the class check runs before the ManagementObject is
    ''' built, and only when a path is given.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        ' curObj is still Nothing at this point, so ManagementClassName inside the check returns
        ' the fixed class name rather than anything read from WMI.
        If (Not (path) Is Nothing) _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
            ' Raised when neither the path's class name nor the fetched object's class or
            ' ancestors match this class.
            Throw New ArgumentException("Class name does not match.")
        End If
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        ' Accepts the exact class or any class whose __DERIVATION lists it, so instances of
        ' derived classes are wrapped too.
        If Me.CheckIfProperClass(theObject) = True Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        If Me.CheckIfProperClass(theObject) = True Then
            ' The embedded object has no path of its own, so Scope and Path report Nothing and
            ' changes cannot be committed.
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed literal, not read from the object, so it stays root\CimV2 even when the
            ' wrapper was bound through another scope.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Example: an unbound wrapper returns Win32_LogicalMemoryConfiguration; a wrapper over
            ' an object whose __CLASS names a derived class returns that derived name instead.
            Dim strRet As String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) _
                        AndAlso (Not (Me.curObj.ClassPath) Is Nothing) Then
                strRet = CType(Me.curObj("__CLASS"),String)
                ' A Nothing or empty __CLASS falls back to the fixed class name, so callers such
                ' as CheckIfProperClass never compare against an empty string.
                If ((Not (strRet) Is Nothing) _
                            AndAlso (Not (strRet) = String.Empty)) = False Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(False), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns the live underlying object, so changes made through it are the ones
            ' CommitObject later writes back.
            Return Me.curObj
        End Get
    End Property
    
    <Browsable(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            If (Me.isEmbedded = False) Then
                ' Delegates to the bound ManagementObject, so the scope belongs to this instance
                ' and is independent of StaticScope.
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' For embedded objects the assigned value is discarded without an error.
            If (Me.isEmbedded = False) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(False), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(True)> _
    Public Property Path() As ManagementPath
        Get
            If (Me.isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' A new path is checked before assignment; when its class name differs from this
            ' class, the check fetches the object with a default scope to inspect its derivation.
            If (Me.isEmbedded = False) Then
                If (Me.CheckIfProperClass(Nothing, value, Nothing) = True) Then
                    Me.PrivateLateBoundObject.Path = value
                Else
                    Throw New ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property
    
    <Browsable(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return LogicalMemoryConfiguration.statMgmtScope
        End Get
        Set
            LogicalMemoryConfiguration.statMgmtScope = value
        End Set
    End Property
    
    <Browsable(False), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAvailableVirtualMemoryNull() As Boolean
        Get
            ' Pairs with AvailableVirtualMemory, whose getter hides null as 0; this is the only
            ' way to tell a missing value from a real zero.
            If (Me.curObj("AvailableVirtualMemory") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("The AvailableVirtualMemory property indicates the available (unreserved or uncommitted) amount of memory that a calling process can use. This property has been deprecated in favor of the FreeVirtualMemory property in CIM_OperatingSystem class."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property AvailableVirtualMemory() As UInt32
        Get
            ' A null WMI value is reported as 0 here, so 0 alone does not prove the value was
            ' present.
            If (Me.curObj("AvailableVirtualMemory") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(Me.curObj("AvailableVirtualMemory"),UInt32)
            End If
        End Get
    End Property
    
    <Browsable(True), _
     DescriptionAttribute("A short textual description (one-line string) of the CIM_Setting object."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Caption() As String
        Get
            ' The string getters perform no null substitution, so a missing value comes back as
            ' Nothing.
            Return CType(Me.curObj("Caption"),String)
        End Get
    End Property
    
    <Browsable(True), _
     DescriptionAttribute("A textual description of the CIM_Setting object."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(Me.curObj("Description"),String)
        End Get
    End Property
    
    <Browsable(True), _
     DescriptionAttribute("The Name property indicates that this class represents a logical memory configuration." & ChrW(10) & "Example: LogicalMemoryConfiguration.  This property has been deprecated in favor of the inherited name property in CIM_OperatingSystem class."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(Me.curObj("Name"),String)
        End Get
    End Property
    
    <Browsable(True), _
     DescriptionAttribute("The identifier by which the CIM_Setting object is known."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SettingID() As String
        Get
            Return CType(Me.curObj("SettingID"),String)
        End Get
    End Property
    
    <Browsable(False), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTotalPageFileSpaceNull() As Boolean
        Get
            ' Pairs with TotalPageFileSpace so callers can tell a missing value from a real zero.
            If (Me.curObj("TotalPageFileSpace") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("The TotalPageFileSpace property indicates the total amount of memory that can be stored in the paging file. This property has been deprecated in favor of the SizeStoredInPagingFiles property in CIM_OperatingSystem class."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property TotalPageFileSpace() As UInt32
        Get
            ' Same null-to-0 substitution as AvailableVirtualMemory.
            If (Me.curObj("TotalPageFileSpace") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(Me.curObj("TotalPageFileSpace"),UInt32)
            End If
        End Get
    End Property
    
    <Browsable(False), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTotalPhysicalMemoryNull() As Boolean
        Get
            ' Pairs with TotalPhysicalMemory so callers can tell a missing value from a real zero.
            If (Me.curObj("TotalPhysicalMemory") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("The TotalPhysicalMemory property indicates the total amount of physical memory as available to the operating system. This property has been deprecated in favor of the TotalVisibleMemorySize property in CIM_OperatingSystem class."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property TotalPhysicalMemory() As UInt32
        Get
            ' Same null-to-0 substitution; check IsTotalPhysicalMemoryNull when 0 is returned.
            If (Me.curObj("TotalPhysicalMemory") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(Me.curObj("TotalPhysicalMemory"),UInt32)
            End If
        End Get
    End Property
    
    <Browsable(False), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTotalVirtualMemoryNull() As Boolean
        Get
            ' Pairs with TotalVirtualMemory so callers can tell a missing value from a real zero.
            If (Me.curObj("TotalVirtualMemory") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("The TotalVirtualMemory property indicates the total amount of memory available to a calling process. This property has been deprecated in favor of the TotalVirtualMemorySize property in CIM_OperatingSystem class."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property TotalVirtualMemory() As UInt32
        Get
            ' Same null-to-0 substitution; check IsTotalVirtualMemoryNull when 0 is returned.
            If (Me.curObj("TotalVirtualMemory") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(Me.curObj("TotalVirtualMemory"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Fast path: the path's class name is compared case-insensitively with the invariant culture,
    ''' so win32_logicalmemoryconfiguration also matches without any WMI call. Otherwise a
    ''' ManagementObject is built for the path and its __CLASS and __DERIVATION are read, which
    ''' requires the object to be retrieved.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Accepts an object whose own __CLASS matches or whose __DERIVATION array names this class
    ''' anywhere in its ancestry.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        End If
        
        'Get the inheritance hierarchy
        'If one of them is this class, return true
        Dim parents As Array = CType(theObj("__DERIVATION"),Array)
                    
        ' When __DERIVATION is Nothing, only the direct class comparison above can succeed, so the
        ' method returns False.
        If (Not (parents) Is Nothing) Then
            Dim count As Integer = 0
            
            count = 0
            Do While (count < parents.Length)
                ' Each ancestor is compared with the same case-insensitive invariant rule, so the
                ' position of this class in the chain does not matter.
                If (String.Compare(CType(parents.GetValue(count),String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                    Return True
                End If
                count = count + 1
            Loop
        End If
        
        Return False
    End Function
    
    ''' <summary>
    ''' Found by the component model through the ShouldSerialize plus property name convention;
    ''' PropertyDescriptor.ShouldSerializeValue calls it, and WMIValueTypeConverter.ConvertTo relies
    ''' on that result.
    ''' </summary>
    Private Function ShouldSerializeAvailableVirtualMemory() As Boolean
        If (Me.IsAvailableVirtualMemoryNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Returns False when TotalPageFileSpace is null in WMI, which makes the converter display it
    ''' as empty text.
    ''' </summary>
    Private Function ShouldSerializeTotalPageFileSpace() As Boolean
        If (Me.IsTotalPageFileSpaceNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Returns False when TotalPhysicalMemory is null in WMI, which makes the converter display it
    ''' as empty text.
    ''' </summary>
    Private Function ShouldSerializeTotalPhysicalMemory() As Boolean
        If (Me.IsTotalPhysicalMemoryNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Returns False when TotalVirtualMemory is null in WMI, which makes the converter display it
    ''' as empty text.
    ''' </summary>
    Private Function ShouldSerializeTotalVirtualMemory() As Boolean
        If (Me.IsTotalVirtualMemoryNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    <Browsable(True)> _
    Public Sub CommitObject()
        ' Put writes the bound object's current values back to WMI; embedded objects have nothing
        ' to write to, so the call does nothing for them.
        If (Me.isEmbedded = False) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath(ByVal keyName As String) As String
        Dim strPath As String = "root\CimV2:Win32_LogicalMemoryConfiguration"
        ' Example: key X gives root\CimV2:Win32_LogicalMemoryConfiguration.Name="X". Backslashes
        ' and quotes in the key are escaped.
        strPath = String.Concat(strPath, String.Concat(".Name=", String.Concat("""", String.Concat(keyName.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As LogicalMemoryConfigurationCollection
        ' The typed Nothing casts pick the ManagementScope and EnumerationOptions overload, since
        ' a bare Nothing would also fit the string and string-array overloads.
        Return LogicalMemoryConfiguration.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As LogicalMemoryConfigurationCollection
        ' A Nothing selectedProperties selects all properties; the condition is passed through
        ' unchanged as the WHERE text.
        Return LogicalMemoryConfiguration.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As LogicalMemoryConfigurationCollection
        Return LogicalMemoryConfiguration.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LogicalMemoryConfigurationCollection
        Return LogicalMemoryConfiguration.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As LogicalMemoryConfigurationCollection
        ' Scope resolution order: the argument, then StaticScope, then a new scope for root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (LogicalMemoryConfiguration.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = LogicalMemoryConfiguration.statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath
        pathObj.ClassName = "Win32_LogicalMemoryConfiguration"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObj As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Default options ask for locatable results, so each returned object carries a path that
        ' CommitObject and Delete can use.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' Nothing is wrapped here; the collection creates LogicalMemoryConfiguration wrappers only
        ' when items are enumerated or copied.
        Return New LogicalMemoryConfigurationCollection(clsObj.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As LogicalMemoryConfigurationCollection
        Return LogicalMemoryConfiguration.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As LogicalMemoryConfigurationCollection
        Return LogicalMemoryConfiguration.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As LogicalMemoryConfigurationCollection
        ' Scope resolution order is the same as in the enumeration overload: the argument, then
        ' StaticScope, then a new scope for root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (LogicalMemoryConfiguration.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = LogicalMemoryConfiguration.statMgmtScope
            End If
        End If
        ' Builds a query of the form select from the class with an optional WHERE condition and an
        ' optional property list; Nothing for either leaves that part out.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_LogicalMemoryConfiguration", condition, selectedProperties))
        ' This overload takes no options argument, so its results are always requested as
        ' locatable.
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New LogicalMemoryConfigurationCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(True)> _
    Public Shared Function CreateInstance() As LogicalMemoryConfiguration
        Dim mgmtScope As ManagementScope = Nothing
        ' Uses StaticScope when one is set; otherwise it builds a new scope from
        ' CreatedWmiNamespace.
        If (LogicalMemoryConfiguration.statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = LogicalMemoryConfiguration.CreatedWmiNamespace
        Else
            mgmtScope = LogicalMemoryConfiguration.statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(LogicalMemoryConfiguration.CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a new, unsaved ManagementObject, so the
        ' ManagementObject constructor is chosen and its class check passes; nothing reaches WMI
        ' until CommitObject calls Put.
        Return New LogicalMemoryConfiguration(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(True)> _
    Public Sub Delete()
        ' Deletes the instance in WMI through the bound object's path; the wrapper's in-memory
        ' values remain readable afterwards.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Keeps the raw ManagementObjectCollection and creates wrappers on demand, so every
    ''' enumeration or copy produces new wrapper objects over the same underlying items.
    ''' </summary>
    Public Class LogicalMemoryConfigurationCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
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
                ' Returns the wrapper itself rather than the inner collection, so locking on
                ' SyncRoot does not coordinate with code that locks the
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' The raw ManagementObjects are copied first, then every copied slot is replaced with a wrapper.
        ''' The array's element type must therefore accept both ManagementObject and
        ''' LogicalMemoryConfiguration.
        ''' </summary>
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            ' Example: index 2 with a Count of 3 replaces slots 2, 3 and 4, which are exactly the
            ' slots the raw copy filled.
            Do While (i < (index + Me.ObjectCollection.Count))
                array.SetValue(New LogicalMemoryConfiguration(CType(array.GetValue(i),ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Wraps the inner enumerator, so MoveNext and Reset behave exactly as the underlying
            ' ManagementObjectCollection enumerator does.
            Return New LogicalMemoryConfigurationEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class LogicalMemoryConfigurationEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new wrapper, with its class check, is created on every read of Current, so
                    ' reading it twice gives two distinct objects.
                    Return New LogicalMemoryConfiguration(CType(Me.ObjectEnumerator.Current,ManagementObject))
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
    ''' Reads each system property live from the object it was given; ExpandableObjectConverter lets
    ''' a property grid expand it into these values.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' The __GENUS value is cast straight to Integer, so a missing value is not
                ' replaced with a default here.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The __DERIVATION ancestor list is cast straight to a String array;
                ' CheckIfProperClass reads the same value as a plain Array.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(True)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Attached through TypeConverter attributes on the UInt32 properties; the component model
    ''' builds it through the constructor that takes the property's Type.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            ' For the UInt32 properties this resolves to the standard converter for UInt32, which
            ' every override below delegates to.
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' Example: when TotalPageFileSpace is null in WMI its getter returns 0, but
            ' ShouldSerializeTotalPageFileSpace is False, so a property grid shows empty text
            ' instead of a misleading 0.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            ' Values that are present in WMI, and calls made without a context, are converted
            ' normally by the base converter.
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
End Class
