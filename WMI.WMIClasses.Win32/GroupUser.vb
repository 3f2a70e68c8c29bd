' Wraps one WMI Win32_GroupUser instance from root\CimV2, which links a group reference
' (GroupComponent) to an account reference (PartComponent), as a component that a designer can
' show. Constructors either bind a new ManagementObject to a path or adopt an existing object.
' Before keeping anything, they check that its class is Win32_GroupUser or derives from it, then
' set curObj, the object that every property read goes through. The shared GetInstances overloads
' pick a scope in a fixed order: the argument, then StaticScope, then a new root\CimV2 scope. They
' then query WMI and return a GroupUserCollection, which wraps each result in a GroupUser only
' when it is read. The nested ManagementSystemProperties exposes the double-underscore system
' properties, and WMIValueTypeConverter passes type conversion on to the converter for a given
' base type.
Option Strict Off
Option Explicit On

Imports System
Imports System.Management
Imports System.ComponentModel
Imports System.Collections
Imports System.Globalization


''' <summary>
''' An instance holds either a server-bound ManagementObject (PrivateLateBoundObject) or a plain
''' ManagementBaseObject (embeddedObj), and isEmbedded records which one. Scope, Path and
''' CommitObject act only on the bound object and do nothing, or return Nothing, for embedded
''' instances. CreatedClassName is the fallback for ManagementClassName, and CreateInstance reads
''' CreatedWmiNamespace and CreatedClassName. GetInstances and ConstructPath spell out root\CimV2
''' and Win32_GroupUser as literals, so changing the shared fields alone leaves those members
''' unchanged.
''' </summary>
Public Class GroupUser
    Inherits System.ComponentModel.Component
    
    'Private field to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    'Private field to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_GroupUser"
    
    'Private field to hold the underlying WMI object.
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    'Flag to indicate if changes are committed automatically.
    Private AutoCommitProp As Boolean
    
    'Private variable to hold the embedded WMI object.
    Private embeddedObj As System.Management.ManagementBaseObject
    
    'The current WMI object used
    Private curObj As System.Management.ManagementBaseObject
    
    'Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean
    
    'Below are different overloads of constructors to initialize an instance of the class with a WMI object.
    Public Sub New()
        ' All three arguments are Nothing, so the main constructor skips the class check and the
        ' wrapper starts on an object with no path.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyGroupComponent As System.Management.ManagementPath, ByVal keyPartComponent As System.Management.ManagementPath)
        ' ConstructPath builds a path whose class name is Win32_GroupUser, so the main
        ' constructor's check passes on the path text alone, without reading the object from WMI.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(GroupUser.ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyGroupComponent As System.Management.ManagementPath, ByVal keyPartComponent As System.Management.ManagementPath)
        ' Same as the two-key overload, but the given scope is handed to the ManagementObject so
        ' it can reach a chosen machine or namespace.
        Me.New(mgmtScope, New System.Management.ManagementPath(GroupUser.ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, System.Management.ObjectGetOptions))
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
    ''' Every overload that takes a path or keys ends here. The class check runs before any object
    ''' is stored, so a mismatched path throws ArgumentException and leaves no state behind.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' With a Nothing path, the check is skipped. curObj is still Nothing at this point, so
        ' ManagementClassName yields Win32_GroupUser. A path whose ClassName equals that name,
        ' ignoring case, passes without any WMI access. Any other path is bound to a temporary
        ' ManagementObject so that its class data can be read.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        ' SystemProperties wraps the same object, so its values describe the instance this wrapper
        ' is bound to.
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj is the object that LateBoundObject, ManagementClassName, GroupComponent and
        ' PartComponent read from.
        curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Adopts an object that is already bound, such as a query result; isEmbedded stays False, so
    ''' Scope, Path, CommitObject and Delete act on this object. GroupUserCollection uses this
    ''' overload for every item it hands out.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' An object whose __CLASS is Win32_GroupUser passes. An object of a derived class passes
        ' when its __DERIVATION list contains Win32_GroupUser.
        If (CheckIfProperClass(CType(theObject,System.Management.ManagementBaseObject)) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' A ManagementObject argument binds to the more specific overload above, so this one receives
    ''' only values typed as ManagementBaseObject. Such a value is stored in embeddedObj,
    ''' PrivateLateBoundObject stays Nothing, and Scope and Path then return Nothing.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns the literal rather than CreatedWmiNamespace; the two hold the same text, so
            ' changing one without the other makes them disagree.
            Return "root\CimV2"
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' The answer depends on the current object. When the object has a class path and a
            ' non-empty __CLASS, that name is returned, so a wrapped derived-class object reports
            ' its own class. Otherwise the fallback is Win32_GroupUser. CheckIfProperClass
            ' compares against this value, so after wrapping a derived-class object, a path later
            ' assigned through Path must name that derived class or list it in its derivation.
            If (Not (curObj) Is Nothing) Then
                ' ClassPath is tested first so that __CLASS is read only from an object that has a
                ' class path.
                If (Not (curObj.ClassPath) Is Nothing) Then
                    Dim strRet As String = CType(curObj("__CLASS"),String)
                    If ((Not (strRet) Is Nothing)  _
                                AndAlso (Not (strRet) = String.Empty)) Then
                        Return strRet
                    End If
                End If
            End If
            Return CreatedClassName
        End Get
    End Property
    
    ''' <summary>
    ''' Assigned in every constructor next to curObj. VB identifiers ignore case, so the
    ''' PrivateSystemProperties assignments refer to this field.
    ''' </summary>
    Private privateSystemProperties As ManagementSystemProperties
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return privateSystemProperties
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Gives access to the raw WMI object, the bound one or the embedded one, so callers
            ' can read or set properties that this wrapper does not expose.
            Return curObj
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no scope of its own, so Nothing is returned in that case.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Setting the scope on an embedded instance is silently ignored.
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Returns Nothing for embedded instances, which have no bound ManagementObject.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' Nothing is passed for scope and options. A value whose ClassName does not match
                ' is therefore bound and checked in the default scope, not this object's Scope.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                ' The path is applied only after the check passes, so a rejected value leaves the
                ' previous binding in place.
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Shared by every instance and every shared factory. When it is set, GetInstances and
    ''' CreateInstance use it in place of a new root\CimV2 scope, but the constructors pass on only
    ''' the scope they are given.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    ''' <summary>
    '''The GroupComponent reference represents a group that the account is a member of.
    '''</summary>
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.DescriptionAttribute("The GroupComponent reference represents a group that the account is a member of.")>  _
    Public ReadOnly Property GroupComponent() As System.Management.ManagementPath
        Get
            ' The reference is held as a path string. A new ManagementPath is parsed from it on
            ' each read, so changes to the returned path do not alter the WMI object.
            If Not (curObj("GroupComponent") Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("GroupComponent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    '''The PartComponent reference represents a user or
    '''system account that is a part of a group of accounts.
    '''</summary>
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.DescriptionAttribute("The PartComponent reference represents a user or  system account that is a part of a group of accounts.")>  _
    Public ReadOnly Property PartComponent() As System.Management.ManagementPath
        Get
            ' Works the same way as GroupComponent: a new ManagementPath is parsed on each read,
            ' and Nothing is returned when the property value is Nothing.
            If Not (curObj("PartComponent") Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("PartComponent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The quick test looks only at the path's ClassName. A path of the form
    ''' root\CimV2:Win32_GroupUser.GroupComponent=...,PartComponent=... has ClassName
    ''' Win32_GroupUser and matches. Any other path, including one naming a derived class, is bound
    ''' to a ManagementObject and settled by the object overload below.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Compares the object's own __CLASS first, then each ancestor name in __DERIVATION, all
    ''' case-insensitively under the invariant culture. For example, an instance of a class derived
    ''' from Win32_GroupUser fails the first test but matches when the loop reaches Win32_GroupUser
    ''' in its derivation list.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' When __DERIVATION is Nothing, the loop is skipped and the result is False.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer
                For count = 0 To parentClasses.Length - 1
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next
            End If
        End If
        Return false
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Writes the bound object back to WMI through Put. For embedded instances nothing is
        ' written, because there is no server-bound object.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Declared Shared so that the key-taking constructors can call it inside their Me.New argument
    ''' lists, where instance members cannot be used.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyGroupComponent As System.Management.ManagementPath, ByVal keyPartComponent As System.Management.ManagementPath) As String
        ' Builds the key path from both references. For example, a group path G and an account
        ' path P give "root\CimV2:Win32_GroupUser.GroupComponent="G",PartComponent="P"", with
        ' backslashes and quotes inside G and P escaped. ToString
        ' is called on both keys, so neither may be Nothing.
        Dim strPath As String = "root\CimV2:Win32_GroupUser"
        ' Backslashes are doubled before quotes are escaped. In the reverse order, the backslash
        ' added before each quote would itself be doubled: ab"c becomes ab\"c as intended, but
        ' would become ab\\"c.
        strPath = String.Concat(strPath, String.Concat(".GroupComponent=", String.Concat("""", keyGroupComponent.ToString().Replace("\", "\\").Replace("""", "\"""), """")))
        strPath = String.Concat(strPath, String.Concat(",PartComponent=", String.Concat("""", keyPartComponent.ToString().Replace("\", "\\").Replace("""", "\"""), """")))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As GroupUserCollection
        ' Passes Nothing for scope and options, so the scope is resolved from StaticScope or a new
        ' root\CimV2 scope, and default options with EnsureLocatable are used.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As GroupUserCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As GroupUserCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As GroupUserCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ''' <summary>
    ''' A caller-supplied scope takes priority, then StaticScope, and only then a new scope pointed
    ''' at root\CimV2.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As GroupUserCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath()
        pathObj.ClassName = "Win32_GroupUser"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates through the class object rather than a query, so every instance comes back,
        ' with no filter and all properties.
        Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Caller-supplied options are used as given. The defaults set EnsureLocatable so that each
        ' returned object carries its path, which Path, CommitObject and Delete on the wrapper
        ' depend on.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' No GroupUser objects are built here; the collection creates them during enumeration or
        ' CopyTo.
        Return New GroupUserCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As GroupUserCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As GroupUserCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Builds a WQL SELECT over Win32_GroupUser. condition becomes the WHERE clause and
    ''' selectedProperties the column list, and Nothing for either means no filter or all
    ''' properties. For example, the column list {"PartComponent"} with condition X gives a query of
    ''' the form select PartComponent from Win32_GroupUser where X.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As GroupUserCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_GroupUser", condition, selectedProperties))
        ' This overload accepts no options; it always uses fresh ones with EnsureLocatable set, so
        ' results carry their paths.
        Dim enumOptions As New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New GroupUserCollection(ObjectSearcher.Get)
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As GroupUser
        ' Uses StaticScope when it is set; otherwise a new scope on CreatedWmiNamespace.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only locally until CommitObject calls Put.
        ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
        ' constructor is chosen.
        Return New GroupUser(tmpMgmtClass.CreateInstance())
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Removes the bound instance from WMI by its path.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand SystemProperties into these fields.
    ''' Each getter reads one WMI system property from the object given to the constructor and
    ''' converts it with CType, so a Nothing value read by an Integer getter becomes 0.
    ''' </summary>
    <System.ComponentModel.TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The same ancestor-class array that CheckIfProperClass scans when the object's
                ' own class does not match.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' Holds the full path with server and namespace, while RELPATH holds only the
                ' class and key values.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Shows a ManagementObjectCollection as a collection of GroupUser objects, wrapping each raw
    ''' object when it is read. Count and IsSynchronized come straight from the inner collection.
    ''' </summary>
    Public Class GroupUserCollection
        Implements ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns this wrapper rather than the inner collection, so locking on SyncRoot
                ' does not coordinate with code that locks the ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Raw ManagementObjects are copied first, then each copied slot is replaced with a
            ' GroupUser that wraps it. The target array must therefore accept both types, such as
            ' Object(). For example, index 2 with a Count of 3 fills slots 2 to 4 and then
            ' rewrites those same three slots.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To index + ObjectCollection.Count - 1
                array.SetValue(New GroupUser(CType(array.GetValue(i),System.Management.ManagementObject)), i)
            Next
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Wraps the inner enumerator, so iteration order and Reset behavior are those of the
            ' ManagementObjectCollection.
            Return New GroupUserEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class GroupUserEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Each read of Current builds a new GroupUser, so two reads at the same
                    ' position return separate wrappers over the same ManagementObject.
                    Return New GroupUser(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Forwards directly to the inner enumerator; no wrapper is created until Current
                ' is read.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Forwards every operation to the converter that TypeDescriptor returns for baseType. Only
    ''' ConvertTo adds behavior of its own.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' The base converter is fetched once, here, and reused for every later call.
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
            If (Not (context) Is Nothing) Then
                ' When the property descriptor says the value need not be serialized, an empty
                ' string is returned instead of the base conversion. This check is made only when
                ' a context is given.
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
                    Return ""
                End If
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
End Class
