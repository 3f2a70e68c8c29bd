' Wraps one instance of the WMI class Win32_Proxy in the root\CimV2 namespace as a component with
' typed read-only data properties, plus shared helpers that enumerate or create instances. Each
' wrapper holds either a bound ManagementObject, which supports Scope, Path, CommitObject and the
' SetProxySetting method call, or an embedded ManagementBaseObject, for which those members return
' Nothing or 0 or do nothing. All data getters read through curObj, which points at whichever
' object was supplied. The shared GetInstances and CreateInstance methods use the scope argument
' first, then StaticScope, then a new root\CimV2 scope. They return their results through
' ProxyCollection and its enumerator, which build a new Proxy for each item they hand out.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

'''<summary>The Win32_Proxy CIM class describes the association between a specific Windows NT user to the Web proxy server configuration.</summary>
Public Class Proxy
    Inherits System.ComponentModel.Component
    '''<summary>Private property to hold the embedded property representing the WMI system properties.</summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    '''<summary>
    '''Internal property to hold the 'actual' management object that will be invoked.
    '''</summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Set to true by every constructor; only the AutoCommit property reads or changes it.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    '''<summary>
    '''The WMI namespace this class was created for.
    '''</summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    '''<summary>
    '''The name of the class within the WMI namespace.
    '''</summary>
    Private Shared CreatedClassName As String = "Win32_Proxy"
    
    '''<summary>
    '''The default scope for the static methods of this class.
    '''</summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ''' <summary>
    ''' Holds the object passed to the ManagementBaseObject constructor and stays Nothing for bound
    ''' instances.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject
    
    ''' <summary>
    ''' The object that every data property and ManagementClassName read from; it is the same
    ''' reference as PrivateLateBoundObject or embeddedObj, depending on which constructor ran.
    ''' </summary>
    Private curObj As ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor; in that case PrivateLateBoundObject is
    ''' Nothing, so Scope and Path return Nothing, their setters are ignored, and CommitObject and
    ''' SetProxySetting skip the WMI call.
    ''' </summary>
    Private isEmbedded As Boolean
    
    ''' <summary>
    ''' Passes a null path, so the class check is skipped and the wrapper holds a ManagementObject
    ''' with no path and no key.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Turns the key into a full object path with ConstructPath and uses the default scope; a
    ''' Nothing key throws NullReferenceException from the Replace call inside ConstructPath.
    ''' </summary>
    Public Sub New(ByVal keyServerName As String)
        Me.New(CType(Nothing,System.Management.ManagementScope), New System.Management.ManagementPath(Proxy.ConstructPath(keyServerName)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Same as the key-only constructor, but the object is bound against the given scope.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyServerName As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(Proxy.ConstructPath(keyServerName)), CType(Nothing,System.Management.ObjectGetOptions))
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
    ''' Every path-based overload ends here. The class check runs before curObj is set, so
    ''' ManagementClassName still returns CreatedClassName and the path is compared against
    ''' Win32_Proxy. A path naming another class throws ArgumentException unless the object it names
    ''' lists Win32_Proxy in its __DERIVATION.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' A null path skips the check entirely; the resulting object has no path until Path is
        ' set.
        If (Not (path) Is Nothing) Then
            If (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        ' curObj is assigned only after the bound object and its system-properties view exist, so
        ' every getter then reads the bound object.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Accepts an already-retrieved object, such as those produced by GetInstances, the collection
    ''' enumerator and CreateInstance; only the reference is stored, so changes made through
    ''' LateBoundObject affect the caller's object too.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Used for objects whose static type is ManagementBaseObject, such as embedded values; Visual
    ''' Basic overload resolution picks the ManagementObject constructor instead whenever the
    ''' argument's static type is ManagementObject.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            ' PrivateLateBoundObject is never set on this path, which is why the members that need
            ' it test isEmbedded first.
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
            ' Returns the literal namespace rather than the scope the object was bound to, so an
            ' object reached through a remote or different scope still reports root\CimV2.
            Return "root\CimV2"
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' When curObj is Nothing (as during construction), when its ClassPath is Nothing, or
            ' when __CLASS is Nothing or empty, the shared CreatedClassName is returned; otherwise
            ' the live __CLASS value is used, for example Win32_Proxy for a normal instance.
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
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Gives callers direct access to the wrapped object, for example to read properties
            ' that have no typed getter here.
            Return Me.curObj
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope, so the getter returns Nothing and the setter does
            ' nothing without raising an error.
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
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' The new path is validated before it is assigned: a path whose ClassName matches
            ' passes at once; otherwise CheckIfProperClass builds a ManagementObject for it with
            ' the default scope, checks that object's __CLASS and __DERIVATION, and throws
            ' ArgumentException on a mismatch.
            If (Me.isEmbedded = false) Then
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Shared by all Proxy instances; GetInstances and CreateInstance use it whenever no scope
    ''' argument is passed, so setting it redirects every later call that omits a scope.
    ''' </summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return Proxy.statMgmtScope
        End Get
        Set
            Proxy.statMgmtScope = value
        End Set
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("A short textual description (one-line string) of the CIM_Setting object.")>  _
    Public ReadOnly Property Caption() As String
        Get
            ' Each data getter reads the named property from curObj at call time, so values
            ' reflect the wrapped object's current state; a WMI null comes back as Nothing.
            Return CType(Me.curObj("Caption"),String)
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("A textual description of the CIM_Setting object.")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(Me.curObj("Description"),String)
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The ProxyPortNumber property refers to the Port number configured to access the proxy server for the user on the machine.")>  _
    Public ReadOnly Property ProxyPortNumber() As String
        Get
            ' The port is exposed as a String, and SetProxySetting also takes it as a String; no
            ' numeric parsing happens in this class.
            Return CType(Me.curObj("ProxyPortNumber"),String)
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The ProxyServer property refers to the Proxy server name configured for the user on the machine.")>  _
    Public ReadOnly Property ProxyServer() As String
        Get
            Return CType(Me.curObj("ProxyServer"),String)
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The ServerName property uniquely identifies the system whose WPA properties and methods are to be accessed.")>  _
    Public ReadOnly Property ServerName() As String
        Get
            ' ServerName is the key that ConstructPath writes into the object path, so it is the
            ' value that picks out one instance.
            Return CType(Me.curObj("ServerName"),String)
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The identifier by which the CIM_Setting object is known.")>  _
    Public ReadOnly Property SettingID() As String
        Get
            Return CType(Me.curObj("SettingID"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The path-based check first compares the path's ClassName with ManagementClassName, ignoring
    ''' case under the invariant culture, so win32_proxy also passes. Otherwise it builds a
    ''' ManagementObject for the path and hands it to the object-based overload.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' The object-based check returns true if __CLASS equals ManagementClassName ignoring case, or
    ''' if any entry of __DERIVATION does. For example, an object of a class derived from
    ''' Win32_Proxy, whose __DERIVATION starts with Win32_Proxy, fails the first test but matches at
    ''' index 0 of the loop.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' If __DERIVATION is Nothing or empty, no loop runs and the method returns false.
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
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
    
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Put writes the wrapped object's current property values back to WMI, which also creates
        ' an instance made by CreateInstance; embedded wrappers are skipped because they have no
        ' bound object.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath(ByVal keyServerName As String) As String
        ' Backslashes are doubled before quotes are escaped; in the other order, the backslash
        ' added for a quote would itself be doubled. For example, the key a"b must become
        ' ServerName="a\"b", not ServerName="a\\"b".
        Dim strPath As String = "root\CimV2:Win32_Proxy"
        ' Builds the object path from the key value. For example, "HOST1" gives
        ' root\CimV2:Win32_Proxy.ServerName="HOST1". The value is placed between the quotes, with
        ' backslashes and quotes escaped.
        strPath = String.Concat(strPath, String.Concat(".ServerName=", String.Concat("""", String.Concat(keyServerName.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function
    
    'This function returns a collection that represents a set of objects within the Win32 namespace.
    Public Overloads Shared Function GetInstances() As ProxyCollection
        ' Passes Nothing for both scope and options, so the scope falls back as described below
        ' and EnsureLocatable is turned on.
        Return Proxy.GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    'This function returns a collection that represents a set of objects within the Win32 namespace.
    '<param name="condition">The condition on which to query.</param>
    Public Overloads Shared Function GetInstances(ByVal condition As String) As ProxyCollection
        ' Routes through the query-based overload, with the default scope and all properties
        ' selected.
        Return Proxy.GetInstances(Nothing, condition, Nothing)
    End Function
    
    'This function returns a collection that represents a set of objects within the Win32 namespace.
    '<param name="selectedProperties">Array of property names to be loaded for each object in the result set.</param>
    Public Overloads Shared Function GetInstances(ByVal selectedProperties As String()) As ProxyCollection
        Return Proxy.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    'This function returns a collection that represents a set of objects within the Win32 namespace.
    '<param name="condition">The condition on which to query.</param>
    '<param name="selectedProperties">Array of property names to be loaded for each object in the result set.</param>
    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As ProxyCollection
        Return Proxy.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    'This function returns a collection that represents a set of objects within the Win32 namespace.
    '<param name="mgmtScope">The Scope in which to perform the operation.</param>
    '<param name="enumOptions">EnumerationOptions to be used.</param>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ProxyCollection
        ' The argument wins, then StaticScope, then a new scope whose namespace is set to
        ' root\CimV2 on the local machine.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath
        mgmtPath.ClassName = "Win32_Proxy"
        mgmtPath.NamespacePath = CreatedWmiNamespace
        Dim ClsObj As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Only a missing options object gets EnsureLocatable; options supplied by the caller are
        ' used unchanged. EnsureLocatable asks WMI to fill in path system properties such as
        ' __PATH on each result.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' Class-based enumeration has no condition, so every Win32_Proxy instance visible in the
        ' scope is returned.
        Return New ProxyCollection(ClsObj.GetInstances(enumOptions))
    End Function
    
    'This function returns a collection that represents a set of objects within the Win32 namespace.
    '<param name="mgmtScope">The Scope in which to perform the operation.</param>
    '<param name="condition">The condition on which to query.</param>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ProxyCollection
        Return Proxy.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    'This function returns a collection that represents a set of objects within the Win32 namespace.
    '<param name="mgmtScope">The Scope in which to perform the operation.</param>
    '<param name="selectedProperties">Array of property names to be loaded for each object in the result set.</param>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties As String()) As ProxyCollection
        Return Proxy.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    'This function returns a collection that represents a set of objects within the Win32 namespace.
    '<param name="mgmtScope">The Scope in which to perform the operation.</param>
    '<param name="condition">The condition on which to query.</param>
    '<param name="selectedProperties">Array of property names to be loaded for each object in the result set.</param>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As ProxyCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' Builds a WQL SELECT on Win32_Proxy. For example, the condition ServerName='HOST1' limits
        ' the result to that key; a null condition leaves the query unfiltered, and a null
        ' selectedProperties selects all properties.
        Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_Proxy", condition, selectedProperties))
        ' Unlike the enumeration overload, this one always sets the searcher's options to a fresh
        ' set with EnsureLocatable on, so callers cannot pass their own options here.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New ProxyCollection(objectSearcher.Get)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As Proxy
        ' There is no scope parameter, so the new instance's scope comes from StaticScope or a new
        ' root\CimV2 scope.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only in memory until CommitObject calls Put.
        ' ManagementClass.CreateInstance returns a ManagementObject, so this wrapper is bound, not
        ' embedded, and can be committed.
        Return New Proxy(tmpMgmtClass.CreateInstance)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Deletes the WMI instance named by the bound object's path; afterwards the wrapper still
        ' holds the same object.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Invokes the WMI method SetProxySetting on the bound instance and returns its ReturnValue.
    ''' For an embedded wrapper no call is made and 0 is returned, so a 0 result alone does not show
    ''' that the method ran.
    ''' </summary>
    Public Function SetProxySetting(ByVal ProxyPortNumber As String, ByVal ProxyServer As String) As UInt32
        If (Me.isEmbedded = false) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' GetMethodParameters returns the method's input object, whose fields are then filled
            ' by name; these names must match the WMI method's parameter names exactly.
            inParams = Me.PrivateLateBoundObject.GetMethodParameters("SetProxySetting")
            inParams("ProxyPortNumber") = ProxyPortNumber
            inParams("ProxyServer") = ProxyServer
            Dim outParams As System.Management.ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("SetProxySetting", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function
    
    '<summary>A class that represents a collection of all objects on a particular computer system.</summary>
    Public Class ProxyCollection
        Implements ICollection
        
        ''' <summary>
        ''' The wrapped WMI result set; every member delegates to it, and items are wrapped in Proxy
        ''' objects only when they are read.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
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
                ' Returns the wrapper itself, not the inner collection's SyncRoot, so locking on
                ' it does not coordinate with code that locks the ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' Copies the raw objects first, then replaces slots index through index + Count - 1 with
        ''' Proxy wrappers; for example, index 2 with 3 results rewrites slots 2, 3 and 4. The
        ''' array's element type must accept both ManagementObject and Proxy values, such as Object,
        ''' because both are stored in it in turn.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + Me.ObjectCollection.Count - 1)
                array.SetValue(New Proxy(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' The enumerator wraps each item only when Current is read.
            Return New ProxyEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        '<summary>An enumerator that allows iteration of a ProxyCollection.</summary>
        Public Class ProxyEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new Proxy is built on every read of Current, so two reads at the same
                    ' position give two different wrappers around the same ManagementObject.
                    Return New Proxy(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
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
    
    ''' <summary>
    ''' Type converter that hands every operation to the standard converter for the type given to
    ''' its constructor, found with TypeDescriptor.GetConverter. The only exception is ConvertTo,
    ''' which can return an empty string instead of converting.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When a descriptor context is present and ShouldSerializeValue reports false for its
            ' instance, the value is shown as an empty string; in every other case the base
            ' converter does the conversion.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Exposes the WMI system properties of the wrapped object, the ones whose names start with two
    ''' underscores; ExpandableObjectConverter lets a property grid expand it into these fields.
    ''' Each getter reads the object again on every call.
    ''' </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' In Visual Basic, CType of a null value to Integer gives 0, so GENUS and
                ' PROPERTY_COUNT read 0 when the property is null, while the String getters return
                ' Nothing.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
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
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Casting to String() requires the stored value to be a string array;
                ' CheckIfProperClass reads this same property as a plain Array.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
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
                ' Unlike Proxy.Path, which returns Nothing for embedded wrappers, this getter
                ' reads __PATH as a string from whichever object is wrapped.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
