Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports System.CodeDom
Imports System.Globalization

''' <summary>
''' Wraps one Win32_ModuleLoadTrace instance in root\CimV2 and exposes its properties with typed
''' getters. The instance is either bound to WMI through a ManagementObject or held as an embedded
''' ManagementBaseObject.
''' </summary>
Public Class ModuleLoadTrace
    Inherits System.ComponentModel.Component

    '''<summary>
    ''' The System class hosts the properties globally defined in WMI for the current object
    '''</summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    Private PrivateSystemProperties As ManagementSystemProperties

    '''<summary>
    ''' The LateBoundObject property deals with the WMI object that is bound dynamically late, at runtime.
    '''</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    '''<summary>
    ''' The Scope property contains the management scope of the WMI object.
    '''</summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' Only a bound object has a scope; an embedded one reports Nothing.
            If isEmbedded = False Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementScope)
            If isEmbedded = False Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    '''<summary>
    ''' Property that controls the automatic commit of the object into WMI.
    '''</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = Value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to True, so every setter call issues its own Put. Set it to False to change several
    ''' properties, then write them once with CommitObject.
    ''' </summary>
    Private AutoCommitProp As Boolean = True


    '''<summary>
    ''' The Path property contains the path information for the WMI object.
    '''</summary>
    <Browsable(True)> _
    Public Property Path() As ManagementPath
        Get
            If isEmbedded = False Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementPath)
            If isEmbedded = False Then
                ' A path to a different class is refused with ArgumentException before it replaces
                ' the current one.
                If CheckIfProperClass(Nothing, Value, Nothing) <> True Then
                    Throw (New ArgumentException("Class name does not match."))
                End If
                PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    '''<summary>
    ''' The FileName property indicates the filename of the loaded module.
    '''</summary>
    <Description("The FileName property indicates the filename of the loaded module.")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True)> _
        Public ReadOnly Property FileName() As String
        Get
            Return CType(curObj("FileName"), String)
        End Get
    End Property

    '''<summary>
    ''' The ImageBase property indicates the base address where the module was loaded into process memory.
    '''</summary>
    <Description("The ImageBase property indicates the base address where the module was loaded into process memory."), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True)> _
    Public ReadOnly Property [ImageBase]() As ULong
        Get
            ' A missing value reads as 0, which cannot be told apart from a real 0;
            ' IsImageBaseNull makes that distinction. DirectCast needs the boxed value to be
            ' exactly a ULong, so any other boxed type throws InvalidCastException.
            If curObj("ImageBase") Is Nothing Then
                Return Convert.ToUInt64(0)
            Else
                Return DirectCast(curObj("ImageBase"), ULong)
            End If
        End Get
    End Property

    '''<summary>
    ''' The ImageSize property indicates the size in bytes of the loaded module.
    '''</summary>
    <Description("The ImageSize property indicates the size in bytes of the loaded module."), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True)> _
    Public ReadOnly Property [ImageSize]() As UInteger
        Get
            If curObj("ImageSize") Is Nothing Then
                Return Convert.ToUInt32(0)
            Else
                Return DirectCast(curObj("ImageSize"), UInteger)
            End If
        End Get
    End Property

    '''<summary>
    ''' The ProcessID property indentifies the process that loaded the module.
    '''</summary>
    <Description("The ProcessID property indentifies the process that loaded the module."), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True)> _
    Public ReadOnly Property [ProcessID]() As UInteger
        Get
            If curObj("ProcessID") Is Nothing Then
                Return Convert.ToUInt32(0)
            Else
                Return DirectCast(curObj("ProcessID"), UInteger)
            End If
        End Get
    End Property

    '''<summary>
    ''' The SECURITY_DESCRIPTOR property is used to specify a trustee's access permissions on an object.
    '''</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True)> _
    Public Property [SECURITY_DESCRIPTOR]() As Byte()
        Get
            Return CType(curObj("SECURITY_DESCRIPTOR"), Byte())
        End Get
        Set(ByVal Value As Byte())
            curObj("SECURITY_DESCRIPTOR") = Value
            ' The value goes into curObj first. It is written back only for a bound object with
            ' AutoCommit on; otherwise the change stays local until CommitObject. For an embedded
            ' object this class never writes it.
            If ((Me.isEmbedded = False) AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True)> _
    Public Property [TIME_CREATED]() As ULong
        Get
            If curObj("TIME_CREATED") Is Nothing Then
                Return Convert.ToUInt64(0)
            Else
                Return DirectCast(curObj("TIME_CREATED"), ULong)
            End If
        End Get
        Set(ByVal Value As ULong)
            ' Same commit rule as the other setters: the value is stored locally, then written
            ' only for a bound object with AutoCommit on.
            curObj("TIME_CREATED") = Value
            If ((Me.isEmbedded = False) AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal Value As ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    Private PrivateLateBoundObject As ManagementObject

    'The embedded WMI object
    Private embeddedObj As ManagementBaseObject

    'The current WMI object used
    Private curObj As ManagementBaseObject

    'Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean = False

    'Static scope for static methods. Win32 classes are all in root\CimV2
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    Private Shared CreatedClassName As String = "Win32_ModuleLoadTrace"
    ''' <summary>
    ''' Nothing means each static call builds its own scope on root\CimV2.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing

#Region "Private methods"

    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' A path that names the class directly is accepted without looking anything up. The
        ' comparison ignores case and uses the invariant culture, so results do not depend on the
        ' thread culture. Any other path is turned into a ManagementObject and judged by its class
        ' and ancestry.
        If ((path IsNot Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((theObj IsNot Nothing) AndAlso (String.Compare(CType(theObj ("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Dim ancestors As System.Array
            ' __DERIVATION lists the ancestor classes, so an instance of any class derived from
            ' this one also passes the check.
            ancestors = CType(theObj ("__DERIVATION"), System.Array)
            If (ancestors IsNot Nothing) Then
                Dim ancestorIndex As Integer = 0
                For ancestorIndex = 0 To ancestors.Length - 1
                    If (String.Compare(CType(ancestors.GetValue(ancestorIndex), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next
            End If
            Return False
        End If
    End Function
#End Region

    '''<summary>
    '''Check if the optional property ImageBase in the WMI object has been set or not
    '''</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsImageBaseNull() As Boolean
        Get
            If (curObj("ImageBase") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '''<summary>
    '''Returns true if the optional property ImageBase in the WMI object has been set
    '''</summary>
    Private Function ShouldSerializeImageBase() As Boolean
        ' Follows the ShouldSerialize naming pattern that the component model finds by reflection.
        ' A property grid shows the value as set, and designers serialize it, only when the WMI
        ' value is present.
        If (Me.IsImageBaseNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''<summary>
    '''Check if the optional property ImageSize in the WMI object has been set or not
    '''</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property IsImageSizeNull() As Boolean
        Get
            If (curObj("ImageSize") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '''<summary>
    '''Returns true if the optional property ImageSize in the WMI object has been set
    '''</summary>
    Private Function ShouldSerializeImageSize() As Boolean
        If (Me.IsImageSizeNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''<summary>
    '''Check if the optional property ProcessID in the WMI object has been set or not
    '''</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property IsProcessIDNull() As Boolean
        Get
            If (curObj("ProcessID") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '''<summary>
    '''Returns true if the optional property ProcessID in the WMI object has been set
    '''</summary>
    Private Function ShouldSerializeProcessID() As Boolean
        If (Me.IsProcessIDNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''<summary>
    '''Resets the optional property SECURITY_DESCRIPTOR in the WMI object
    '''</summary>
    Private Sub ResetSECURITY_DESCRIPTOR()
        ' Follows the Reset naming pattern the component model uses for a property grid's Reset
        ' command. Storing Nothing clears the value, which is then committed under the same rule
        ' as the setter.
        curObj("SECURITY_DESCRIPTOR") = Nothing
        If ((Me.isEmbedded = False) AndAlso (AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    '''<summary>
    '''Check if the optional property TIME_CREATED in the WMI object has been set or not
    '''</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property IsTIME_CREATEDNull() As Boolean
        Get
            If (curObj("TIME_CREATED") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '''<summary>
    '''Returns true if the optional property TIME_CREATED in the WMI object has been set
    '''</summary>
    Private Function ShouldSerializeTIME_CREATED() As Boolean
        If (Me.IsTIME_CREATEDNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''<summary>
    '''Resets the optional property TIME_CREATED in the WMI object
    '''</summary>
    Private Sub ResetTIME_CREATED()
        curObj("TIME_CREATED") = Nothing
        If ((Me.isEmbedded = False) AndAlso (AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

#Region "Constructors"
    '''<summary>
    '''Helper property that returns the name of the WMI namespace the object is created in. 
    '''This property is used as parameter for the static methods of the class.
    '''</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Always the literal namespace, even when the object was loaded through a scope
            ' pointing elsewhere.
            Return "root\CimV2"
        End Get
    End Property

    '''<summary>
    '''Helper property that returns the WMI class name of the object. 
    '''This property is used as parameter for the static methods of the class.
    '''</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' The constant class name is used before an object is bound and whenever __CLASS is
            ' missing. Once bound, the object's own __CLASS wins. For an instance of a subclass
            ' this returns the subclass name, and later Path checks compare against it.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj ("__CLASS"), String)
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    '''<summary>
    '''Initializes a new instance of the ModuleLoadTrace class.
    '''</summary>
    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    '''<summary>
    '''Initializes a new instance of the ModuleLoadTrace class.
    '''</summary>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub

    '''<summary>
    '''Initializes a new instance of the ModuleLoadTrace class.
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    '''<summary>
    '''Initializes a new instance of the ModuleLoadTrace class.
    '''</summary>
    Public Sub New(ByVal path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    '''<summary>
    '''Initializes a new instance of the ModuleLoadTrace class.
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' The class check runs before curObj is assigned, so ManagementClassName still yields the
        ' Win32_ModuleLoadTrace constant here. A Nothing path skips the check and leaves an object
        ' with no path.
        If ((path IsNot Nothing) AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        ' SystemProperties wraps the same object rather than a copy of its values, so it reflects
        ' the object's current state.
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    '''<summary>
    '''Initializes a new instance of the ModuleLoadTrace class.
    '''</summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        If (Me.CheckIfProperClass(theObject) = True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<summary>
    '''Initializes a new instance of the ModuleLoadTrace class.
    '''</summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        ' This overload puts the wrapper in embedded mode. PrivateLateBoundObject stays Nothing,
        ' Scope and Path read as Nothing, and their setters do nothing. Property setters change
        ' only the in-memory object without committing. A ManagementObject argument binds to the
        ' more specific overload above instead.
        MyBase.New()
        If (Me.CheckIfProperClass(theObject) = True) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

#End Region

#Region "Static Methods"

    '''<summary>
    '''Helper structures to handle the __PATH property. It is a helper to be used when constructing 
    '''the Path property. It can also be used by the Path class to initialize a brand new WMI object.
    '''</summary>
    Private Shared Function ConstructPath() As String
        Return "root\CimV2:Win32_ModuleLoadTrace"
    End Function

    '''<summary>
    '''Returns a collection of  objects of the class.
    '''</summary>
    Public Shared Function GetInstances() As ModuleLoadTraceCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    '''<summary>
    '''Returns a collection of  objects of the class that satisfy the condition specified by the WHERE clause.
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String) As ModuleLoadTraceCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '''<summary>
    '''Returns a collection of  objects of the class with specific properties.
    '''</summary>
    Public Shared Function GetInstances(ByVal selectedProperties As String()) As ModuleLoadTraceCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '''<summary>
    '''Returns a collection of  objects of the class that satisfy the condition specified by the WHERE clause and with specific properties.
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As ModuleLoadTraceCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '''<summary>
    '''Returns a collection of  objects of the class based on the mgmtScope and enumOptions.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As ModuleLoadTraceCollection
        ' The scope comes from the argument first, then from the shared StaticScope, then from a
        ' new scope on root\CimV2. StaticScope is shared by every instance and every caller.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath
        mgmtPath.ClassName = CreatedClassName
        mgmtPath.NamespacePath = CreatedWmiNamespace
        Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Default options set EnsureLocatable so each returned object carries its path, which Put
        ' and Delete on it rely on. Options passed in by the caller are used as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        Return New ModuleLoadTraceCollection(ClassObj.GetInstances(enumOptions))
    End Function

    '''<summary>
    '''Returns a collection of  objects of the class that satisfy the condition specified by the WHERE clause. based on the mgmtScope and enumOptions.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As ModuleLoadTraceCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    '''<summary>
    '''Returns a collection of  objects of the class with specific properties. based on the mgmtScope and enumOptions.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties As String()) As ModuleLoadTraceCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '''<summary>
    '''Returns a collection of  objects of the class that satisfy the condition specified by the WHERE clause and with specific properties. based on the mgmtScope and enumOptions.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As ModuleLoadTraceCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' A Nothing condition gives a query with no WHERE clause, and Nothing selectedProperties
        ' selects every property. Properties left out of the selection are absent on the results,
        ' so their typed getters return 0 or Nothing.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery(CreatedClassName, condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New ModuleLoadTraceCollection(ObjectSearcher.Get)
    End Function

    <Browsable(True)> _
    Public Shared Function CreateInstance() As ModuleLoadTrace
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ClassObj.CreateInstance returns a ManagementObject, so the bound constructor is chosen
        ' and the new instance can be committed. Nothing is written to WMI until Put runs, either
        ' through a setter with AutoCommit on or through CommitObject.
        Return New ModuleLoadTrace(ClassObj.CreateInstance())
    End Function

#End Region

    '''<summary>
    '''Delete the WMI object
    '''</summary>
    <Browsable(True)> _
    Public Sub Delete()
        ' Removes the instance from WMI itself, not only this wrapper.
        PrivateLateBoundObject.Delete()
    End Sub

    '''<summary>
    '''Commits object in WMI
    '''</summary>
    <Browsable(True)> _
    Public Sub CommitObject()
        ' Does nothing for an embedded object, which has no path to write to.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    '''<summary>
    '''The ManagementSystemProperties type exposes the globally defined read-only Windows Management Instrumentation
    '''(WMI) system properties as normal properties. Type conversions are handled automatically, as in normal properties, and
    '''additional semantic information is supplied through the BrowsableAttribute. 
    '''Instances of this type are contained in a WMI object as the property "SystemProperties".
    '''</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        'The holder of the properties.
        Private PrivateLateBoundObject As ManagementBaseObject

        '''<summary>
        '''The constructor takes an underlying ManagementObject as a parameter. This object holds
        '''the scope and path information used to get/set the system properties.
        '''</summary>
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub
        '''<summary>
        '''Read-only property that returns the version of the WMI schema.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' CType turns a missing system property into 0 for numeric results and into
                ' Nothing for strings and arrays.
                Return CType(PrivateLateBoundObject ("__GENUS"), Integer)
            End Get
        End Property

        '''<summary>
        '''Read-only property that returns the name of the class.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject ("__CLASS"), String)
            End Get
        End Property

        '''<summary>
        '''Read-only property that returns the name of the dynasty.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(PrivateLateBoundObject ("__SUPERCLASS"), String)
            End Get
        End Property

        '''<summary>
        '''Read-only property that returns the relative path to the dynasty.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(PrivateLateBoundObject ("__DYNASTY"), String)
            End Get
        End Property

        '''<summary>
        '''Read-only property that returns the relative path to the object.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(PrivateLateBoundObject ("__RELPATH"), String)
            End Get
        End Property

        '''<summary>
        '''Read-only property that returns the number of properties of the object.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get
                Return CType(PrivateLateBoundObject ("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        '''<summary>
        '''Read-only property that returns the derivation of the object.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property [DERIVATION]() As String()
            Get
                Return CType(PrivateLateBoundObject ("__DERIVATION"), String())
            End Get
        End Property

        '''<summary>
        '''Read-only property that returns the server hosting the WMI namespace.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject ("__SERVER"), String)
            End Get
        End Property

        '''<summary>
        '''Read-only property that returns the namespace the object resides in.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject ("__NAMESPACE"), String)
            End Get
        End Property

        '''<summary>
        '''Read-only property that returns the the full path to the object.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property [PATH]() As String
            Get
                Return CType(PrivateLateBoundObject ("__PATH"), String)
            End Get
        End Property

    End Class

    '''<summary>
    '''The WMIValueTypeConverter is used to handle timestamp, non-integer numeric and Boolean values 
    '''from WMI. WMI timestamps are converted to DateTime, and type conversion is handled automatically. 
    '''Additional semantic information is supplied through the BrowsableAttribute.
    '''Only used when the underlying property from WMI is a non-integer numeric or Boolean value or timestamp.
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        Private baseConverter As TypeConverter

        ''' <summary>
        ''' The component model builds this converter with the property's type. All work is
        ''' delegated to the standard converter for that type; only ConvertTo adds behavior.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            MyBase.New()
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function 'CanConvertFrom

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function 'CanConvertTo

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function 'ConvertFrom

        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function 'CreateInstance

        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function 'GetCreateInstanceSupported

        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar As Attribute()) As PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function 'GetProperties

        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function 'GetPropertiesSupported

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function 'GetStandardValues

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function 'GetStandardValuesExclusive

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function 'GetStandardValuesSupported

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If Not context Is Nothing Then
                ' For a property with no value, ShouldSerializeValue reports false. The text shown
                ' is then empty rather than the 0 the getter returns. Without a context, every
                ' value is converted.
                If Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
                    Return ""
                End If
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function 'ConvertTo
    End Class

    '''<summary>
    ''' Represents a strongly typed collection of  objects.
    '''</summary>
    Public Class ModuleLoadTraceCollection
        Implements ICollection

        Private ObjectCollection As ManagementObjectCollection

        '''<summary>
        '''Initializes a new instance of the ModuleLoadTraceCollection class.
        '''</summary>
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
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        ''' <summary>
        ''' Returns the wrapper rather than the inner collection's sync root, so locking on it does
        ''' not lock the ManagementObjectCollection.
        ''' </summary>
        ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property

        Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' The raw ManagementObjects are copied first, then each slot is replaced by a
            ' ModuleLoadTrace. The array must therefore have an element type that can hold both,
            ' such as Object.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To index + ObjectCollection.Count - 1 Step 1
                array.SetValue(New ModuleLoadTrace(CType(array.GetValue(i), ManagementObject)), i)
            Next i
        End Sub

        Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New ModuleLoadTraceEnumerator(ObjectCollection.GetEnumerator)
        End Function

        Public Class ModuleLoadTraceEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads give two
                    ' distinct ModuleLoadTrace instances over the same underlying object. The cast
                    ' to ManagementObject selects the bound constructor.
                    Return New ModuleLoadTrace(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class

    End Class

End Class
