Option Strict On
Option Explicit On


Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Globalization




'''<summary>
'''The Win32_ProcessStartTrace 
'''</summary>
'''<remarks>
'''To work with classes that do not exist in root\cimv2 you
'''will need to set the scope to the appropriate namespace before performing
'''a get. 
'''<P>
'''{Set your-class-variable.Scope.Path.NamespacePath = [WmiNamespace]}</P>
'''<P>
'''Alternatively, you may set the StaticScope to your WMI namespace.
''' This work the same way but will set the scope for *all* classes in this assembly:</P>
'''<P>
''' {YourClassName.StaticScope.Path.NamespacePath = [WmiNamespace]}</P>
'''</remarks>
Public Class ProcessStartTrace
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' This is created in each constructor over the same object later stored in curObj.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Because this defaults to true, each setter and Reset call sends the whole object to WMI
    ''' at once. Set it to false to batch changes and finish with CommitObject.
    ''' </summary>
    Private AutoCommitProp As Boolean = true
    
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' All property getters read this object. It is either PrivateLateBoundObject or
    ''' embeddedObj, depending on the constructor used.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' This is set only by the ManagementBaseObject constructor. When it is true,
    ''' PrivateLateBoundObject remains Nothing.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    Private Shared CreatedClassName As String = "Win32_ProcessStartTrace"
    
    ''' <summary>
    ''' This is shared by every ProcessStartTrace in the AppDomain, and setting it changes all
    ''' later queries and CreateInstance calls. Nothing means a new default scope on
    ''' CreatedWmiNamespace is used.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    Public Sub New()
        ' With no path this creates an unbound ManagementObject, and no class check is made.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        ' This check runs before curObj is assigned, so ManagementClassName still returns the
        ' fixed class name here. A Nothing path skips the check and leaves the object unbound
        ' to any instance.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        ' Throws ArgumentException when neither __CLASS nor any __DERIVATION entry matches the
        ' class name.
        If CheckIfProperClass(theObject) = true Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Objects built from a ManagementBaseObject are marked embedded and have no
    ''' PrivateLateBoundObject. Scope and Path return Nothing, their setters are ignored, and
    ''' Put is never called, so writes stay in the object.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        If CheckIfProperClass(theObject) = true Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' This value is fixed and does not follow Scope or StaticScope, even when those
            ' point at another namespace.
            Return "root\CimV2"
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' The class name comes from the current object's __CLASS when the object has a
            ' class path. It falls back to the fixed name when there is no object or __CLASS
            ' is Nothing.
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
    
    <BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property [Scope]() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope. This getter returns Nothing for them and the
            ' setter does nothing.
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
    
    <BrowsableAttribute(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    <BrowsableAttribute(true)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' A path naming a different class throws ArgumentException before anything is
            ' changed. The check runs with no scope and no options. On an embedded object the
            ' new path is ignored.
            If (Me.isEmbedded = false) Then
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return ProcessStartTrace.statMgmtScope
        End Get
        Set
            ProcessStartTrace.statMgmtScope = value
        End Set
    End Property
    
    <BrowsableAttribute(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPageDirectoryBaseNull() As Boolean
        Get
            ' This is true when the property is absent from the object, including when it was
            ' not selected.
            If (Me.curObj("PageDirectoryBase") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''Gets or sets the PageDirectoryBase property of the WMI class
    '''<P>
    ''' Property Qualifier Data</P>
    '''<P>
    ''' Description: The PageDirectoryBase property identifies the process' page directory base.</P>
    '''<P>
    ''' Value type is System.UInt64</P>
    '''<P>
    ''' Access rights: Read-only</P>
    '''</summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(true), _
     DescriptionAttribute("The PageDirectoryBase property identifies the process' page directory base."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property PageDirectoryBase() As ULong
        Get
            ' A missing value is returned as 0, so 0 cannot be told apart from an absent
            ' property. Use IsPageDirectoryBaseNull to make that distinction.
            If (Me.curObj("PageDirectoryBase") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("PageDirectoryBase"),ULong)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The designer finds ShouldSerialize methods by name. A null WMI value returns false,
    ''' which makes WMIValueTypeConverter show it as blank.
    ''' </summary>
    Private Function ShouldSerializePageDirectoryBase() As Boolean
        If (Me.IsPageDirectoryBaseNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    <BrowsableAttribute(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsParentProcessIDNull() As Boolean
        Get
            ' This is true when ParentProcessID is absent, so a 0 from the getter is not a
            ' real id.
            If (Me.curObj("ParentProcessID") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''Gets or sets the ParentProcessID property of the WMI class
    '''<P>
    ''' Property Qualifier Data</P>
    '''<P>
    ''' Description: The ParentProcessID property identifies of the process that actuallycaused the event to happen.</P>
    '''<P>
    ''' Value type is System.UInt32</P>
    '''<P>
    ''' Access rights: Read-only</P>
    '''</summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(true), _
     DescriptionAttribute("The ParentProcessID property identifies of the process that actuallycaused th"& _
        "e event to happen."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ParentProcessID() As UInteger
        Get
            ' Returns 0 when the property is null. Check IsParentProcessIDNull before treating
            ' 0 as a real process id.
            If (Me.curObj("ParentProcessID") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("ParentProcessID"),UInteger)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Returns false while ParentProcessID is null, so the converter displays blank instead of
    ''' 0.
    ''' </summary>
    Private Function ShouldSerializeParentProcessID() As Boolean
        If (Me.IsParentProcessIDNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    <BrowsableAttribute(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsProcessIDNull() As Boolean
        Get
            ' This is true when ProcessID is absent, so a 0 from the getter is not a real id.
            If (Me.curObj("ProcessID") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''Gets or sets the ProcessID property of the WMI class
    '''<P>
    ''' Property Qualifier Data</P>
    '''<P>
    ''' Description: The ProcessID property identifies the process involved in the event.</P>
    '''<P>
    ''' Value type is System.UInt32</P>
    '''<P>
    ''' Access rights: Read-only</P>
    '''</summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(true), _
     DescriptionAttribute("The ProcessID property identifies the process involved in the event."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ProcessID() As UInteger
        Get
            ' Returns 0 when the property is null, for example when ProcessID was left out of
            ' selectedProperties. IsProcessIDNull tells the two cases apart.
            If (Me.curObj("ProcessID") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("ProcessID"),UInteger)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Returns false while ProcessID is null, so the converter displays blank instead of 0.
    ''' </summary>
    Private Function ShouldSerializeProcessID() As Boolean
        If (Me.IsProcessIDNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>
    '''Gets or sets the ProcessName property of the WMI class
    '''<P>
    ''' Property Qualifier Data</P>
    '''<P>
    ''' Description: The ProcessName property contains the name of the process.</P>
    '''<P>
    ''' Value type is System.String</P>
    '''<P>
    ''' Access rights: Read-only</P>
    '''</summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(true), _
     DescriptionAttribute("The ProcessName property contains the name of the process.")> _
    Public ReadOnly Property ProcessName() As String
        Get
            ' Returns Nothing when the property is absent, because a reference type gets no
            ' default value.
            Return CType(curObj("ProcessName"),String)
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SECURITY_DESCRIPTOR() As Byte()
        Get
            ' Returns Nothing when the property is not set.
            Return CType(curObj("SECURITY_DESCRIPTOR"),Byte())
        End Get
        Set
            ' The value is written to curObj first. Put runs only if the object is not
            ' embedded and AutoCommit is true. If Put throws, the local value has already
            ' changed.
            curObj("SECURITY_DESCRIPTOR") = value
            If ((Not (Me.isEmbedded)  _
                        AndAlso Me.AutoCommitProp) = true) Then
                Me.PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The designer finds Reset methods by name. This clears the value to Nothing and commits
    ''' under the same rule as the setter.
    ''' </summary>
    Private Sub ResetSECURITY_DESCRIPTOR()
        Me.curObj("SECURITY_DESCRIPTOR") = Nothing
        If ((Not (Me.isEmbedded)  _
                    AndAlso Me.AutoCommitProp) = true) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    <BrowsableAttribute(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSessionIDNull() As Boolean
        Get
            ' This is true when SessionID is absent, so a 0 from the getter is only the
            ' fallback.
            If (Me.curObj("SessionID") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''Gets or sets the SessionID property of the WMI class
    '''<P>
    ''' Property Qualifier Data</P>
    '''<P>
    ''' Description: The SessionID property identifies the session under which the process exists.</P>
    '''<P>
    ''' Value type is System.UInt32</P>
    '''<P>
    ''' Access rights: Read-only</P>
    '''</summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(true), _
     DescriptionAttribute("The SessionID property identifies the session under which the process exists."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property SessionID() As UInteger
        Get
            ' Returns 0 when the property is null, and 0 is also a valid session number. Use
            ' IsSessionIDNull to distinguish them.
            If (Me.curObj("SessionID") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("SessionID"),UInteger)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Returns false while SessionID is null, so the converter displays blank instead of 0.
    ''' </summary>
    Private Function ShouldSerializeSessionID() As Boolean
        If (Me.IsSessionIDNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>
    '''Gets or sets the Sid property of the WMI class
    '''<P>
    ''' Property Qualifier Data</P>
    '''<P>
    ''' Description: The Sid property is the security identifier representing the user context under which the event happened.</P>
    '''<P>
    ''' Value type is System.Byte[]</P>
    '''<P>
    ''' Access rights: Read-only</P>
    '''</summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(true), _
     DescriptionAttribute("The Sid property is the security identifier representing the user context unde"& _
        "r which the event happened.")> _
    Public ReadOnly Property Sid() As Byte()
        Get
            ' Returns Nothing when the property is absent or was not selected in the query.
            Return CType(curObj("Sid"),Byte())
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTIME_CREATEDNull() As Boolean
        Get
            ' This is true when TIME_CREATED is absent, so a 0 from the getter is only the
            ' fallback.
            If (Me.curObj("TIME_CREATED") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''Gets or sets the TIME_CREATED property of the WMI class
    '''<P>
    ''' Value type is System.UInt64</P>
    '''</summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(true), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
    Public Property TIME_CREATED() As ULong
        Get
            ' Returns 0 when the property is null. IsTIME_CREATEDNull distinguishes a missing
            ' value from a stored 0.
            If (Me.curObj("TIME_CREATED") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("TIME_CREATED"),ULong)
            End If
        End Get
        Set
            ' The same commit rule as SECURITY_DESCRIPTOR applies. With AutoCommit false, the
            ' change stays local until CommitObject.
            curObj("TIME_CREATED") = value
            If ((Not (Me.isEmbedded)  _
                        AndAlso Me.AutoCommitProp) = true) Then
                Me.PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Returns false while TIME_CREATED is null, so the converter displays blank instead of 0.
    ''' </summary>
    Private Function ShouldSerializeTIME_CREATED() As Boolean
        If (Me.IsTIME_CREATEDNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' This clears TIME_CREATED to Nothing. It is committed immediately only when the object is
    ''' not embedded and AutoCommit is true.
    ''' </summary>
    Private Sub ResetTIME_CREATED()
        Me.curObj("TIME_CREATED") = Nothing
        If ((Not (Me.isEmbedded)  _
                    AndAlso Me.AutoCommitProp) = true) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    <BrowsableAttribute(true)> _
    Public Sub CommitObject()
        ' For embedded objects this does nothing, so their changes are never sent to WMI.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''<summary>
    '''This property enables to query for instances of this WMI class
    '''<P>
    ''' Note that to work with these helper properties, you need to add
    '''the namespace to your class. Right click References > Add Reference, and 
    '''choose System.Management from the dialog box.</P>
    '''<P>
    ''' Then add this declaration to the top of your WMI helper file(s): </P>
    '''<P>
    '''Imports System.Management</P>
    '''</summary>
    Public Shared Function GetInstances() As ProcessStartTraceCollection
        ' Enumerates every instance, using StaticScope if it is set and the default namespace
        ' otherwise.
        Return ProcessStartTrace.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    '''<summary>
    '''Enables to query for a specific instance
    '''<P>
    ''' Note that to work with these helper properties, you need to add
    '''the namespace to your class. Right click References > Add Reference, and 
    '''choose System.Management from the dialog box.</P>
    '''<P>
    ''' Then add this declaration to the top of your WMI helper file(s): </P>
    '''<P>
    '''Imports System.Management</P>
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String) As ProcessStartTraceCollection
        ' The condition becomes the WHERE clause of the query, and all properties are
        ' returned.
        Return ProcessStartTrace.GetInstances(Nothing, condition, Nothing)
    End Function
    
    '''<summary>
    '''Enables to query for a specific instance
    '''<P>
    ''' Note that to work with these helper properties, you need to add
    '''the namespace to your class. Right click References > Add Reference, and 
    '''choose System.Management from the dialog box.</P>
    '''<P>
    ''' Then add this declaration to the top of your WMI helper file(s): </P>
    '''<P>
    '''Imports System.Management</P>
    '''</summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ProcessStartTraceCollection
        ' Only the named properties are filled in, so the others read as null.
        Return ProcessStartTrace.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    '''<summary>
    '''Enables to query for a specific instance
    '''<P>
    ''' Note that to work with these helper properties, you need to add
    '''the namespace to your class. Right click References > Add Reference, and 
    '''choose System.Management from the dialog box.</P>
    '''<P>
    ''' Then add this declaration to the top of your WMI helper file(s): </P>
    '''<P>
    '''Imports System.Management</P>
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ProcessStartTraceCollection
        Return ProcessStartTrace.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    '''<summary>
    '''Enables to query for a specific instance
    '''<P>
    ''' Note that to work with these helper properties, you need to add
    '''the namespace to your class. Right click References > Add Reference, and 
    '''choose System.Management from the dialog box.</P>
    '''<P>
    ''' Then add this declaration to the top of your WMI helper file(s): </P>
    '''<P>
    '''Imports System.Management</P>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ProcessStartTraceCollection
        ' The scope is chosen in this order: the argument, then StaticScope, then a new local
        ' scope on CreatedWmiNamespace.
        If (mgmtScope Is Nothing) Then
            If (ProcessStartTrace.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = ProcessStartTrace.statMgmtScope
            End If
        End If
        Dim ClassObj As ManagementClass
        Dim mgmtPath As ManagementPath = New ManagementPath
        ' The class path always names Win32_ProcessStartTrace in root\CimV2, whatever scope
        ' was chosen above.
        mgmtPath.ClassName = "Win32_ProcessStartTrace"
        mgmtPath.NamespacePath = "root\CimV2"
        ClassObj = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Default options ask WMI to include locating data such as __PATH in each result.
        ' Options passed in by the caller are used unchanged, even if EnsureLocatable is
        ' false.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New ProcessStartTraceCollection(ClassObj.GetInstances(enumOptions))
    End Function
    
    '''<summary>
    '''Enables to query for a specific instance
    '''<P>
    ''' Note that to work with these helper properties, you need to add
    '''the namespace to your class. Right click References > Add Reference, and 
    '''choose System.Management from the dialog box.</P>
    '''<P>
    ''' Then add this declaration to the top of your WMI helper file(s): </P>
    '''<P>
    '''Imports System.Management</P>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ProcessStartTraceCollection
        ' The scope falls back to StaticScope or the default when Nothing is passed.
        Return ProcessStartTrace.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    '''<summary>
    '''Enables to query for a specific instance
    '''<P>
    ''' Note that to work with these helper properties, you need to add
    '''the namespace to your class. Right click References > Add Reference, and 
    '''choose System.Management from the dialog box.</P>
    '''<P>
    ''' Then add this declaration to the top of your WMI helper file(s): </P>
    '''<P>
    '''Imports System.Management</P>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ProcessStartTraceCollection
        ' A Nothing scope falls back as in the other overloads, and unselected properties read
        ' as null.
        Return ProcessStartTrace.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    '''<summary>
    '''Enables to query for a specific instance
    '''<P>
    ''' Note that to work with these helper properties, you need to add
    '''the namespace to your class. Right click References > Add Reference, and 
    '''choose System.Management from the dialog box.</P>
    '''<P>
    ''' Then add this declaration to the top of your WMI helper file(s): </P>
    '''<P>
    '''Imports System.Management</P>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ProcessStartTraceCollection
        If (mgmtScope Is Nothing) Then
            If (ProcessStartTrace.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = ProcessStartTrace.statMgmtScope
            End If
        End If
        ' A Nothing condition produces a query with no WHERE clause, and Nothing
        ' selectedProperties selects every property. When only some properties are selected,
        ' the others read as Nothing. Their numeric getters then return 0 and their IsXNull
        ' properties return true.
        Dim objectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ProcessStartTrace", condition, selectedProperties))
        ' These options are always created fresh and set to EnsureLocatable. This differs from
        ' the EnumerationOptions overload, which uses caller options exactly as given.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New ProcessStartTraceCollection(objectSearcher.Get)
    End Function
    
    <BrowsableAttribute(true)> _
    Public Shared Function CreateInstance() As ProcessStartTrace
        ' Unlike GetInstances, this takes no scope argument. Only StaticScope or the default
        ' scope is used.
        Dim mgmtScope As ManagementScope = Nothing
        If (ProcessStartTrace.statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = ProcessStartTrace.statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(ProcessStartTrace.CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the ManagementObject
        ' overload is chosen and the wrapper is not embedded. The new instance exists only
        ' locally until CommitObject or a committing setter calls Put.
        Return New ProcessStartTrace(tmpMgmtClass.CreateInstance)
    End Function
    
    <BrowsableAttribute(true)> _
    Public Sub Delete()
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    Private Shared Function ConstructPath() As String
        Return "root\CimV2:Win32_ProcessStartTrace"
    End Function
    
    ''' <summary>
    ''' A path whose class name already matches is accepted without contacting WMI. Otherwise
    ''' the path is bound to a new ManagementObject, and that object's __CLASS and __DERIVATION
    ''' decide the result. This is how a path to a subclass is still accepted.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((path Is Nothing)  _
                    OrElse (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) <> 0)) Then
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        Else
            Return true
        End If
    End Function
    
    ''' <summary>
    ''' An object is accepted if its __CLASS matches the class name, or if any entry in its
    ''' __DERIVATION ancestor list does. The comparison ignores case and uses the invariant
    ''' culture, so instances of derived classes pass as well.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' This wraps a ManagementObjectCollection and turns each item into a ProcessStartTrace
    ''' only when it is enumerated or copied.
    ''' </summary>
    Public Class ProcessStartTraceCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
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
                ' The lock target is this wrapper, not the wrapped ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' The raw ManagementObjects are copied first and then each slot is replaced by a
        ''' wrapper. The array element type must therefore accept both ManagementObject and
        ''' ProcessStartTrace, for example Object().
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To (index + Me.ObjectCollection.Count - 1)
                array.SetValue(New ProcessStartTrace(CType(array.GetValue(i),System.Management.ManagementObject)), i)
            Next i
        End Sub
        
        ''' <summary>
        ''' Each call wraps a new enumerator from the underlying collection.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New ProcessStartTraceCollection.ProcessStartTraceEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class ProcessStartTraceEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is created on every read. Two reads of Current give
                    ' different wrapper objects, so compare them by their data rather than by
                    ' reference.
                    Return New ProcessStartTrace(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            ''' <summary>
            ''' Reset is passed straight to the underlying enumerator.
            ''' </summary>
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
        
    End Class
    
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As TypeConverter
        
        ''' <summary>
        ''' TypeDescriptor passes the property's type to this constructor, for example UInteger
        ''' for ProcessID. Every member except ConvertTo delegates to the default converter for
        ''' that type.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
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
            ' When the descriptor reports the value should not be serialized, an empty string
            ' is shown instead of the converted value. The ShouldSerialize methods return
            ' false when the WMI value is null, so a missing value appears blank rather than
            ' as 0.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    <TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        ''' <summary>
        ''' The object passed at construction is kept for the wrapper's lifetime, so
        ''' SystemProperties always reads the same object that curObj reads.
        ''' </summary>
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' The double-underscore names are WMI system properties present on every
                ' object. CType turns a missing value into 0 here.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' When __DERIVATION is present, it lists the ancestor classes of this object's
                ' class.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
