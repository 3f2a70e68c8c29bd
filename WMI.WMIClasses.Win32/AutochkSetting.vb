' Wraps instances of the WMI class Win32_AutochkSetting in the root\CimV2 namespace as a typed
' component, giving Caption, Description, SettingID and a writable UserInputDelay over a
' late-bound WMI object. Every constructor checks that the supplied path or object is of that
' class or derives from it, then stores the object in curObj, which all property accessors read
' and write. An object built from a ManagementBaseObject is flagged as embedded: it has no Scope
' or Path and is never Put back. Writes reach WMI through Put, either at once when AutoCommit is
' true or later through CommitObject. The shared GetInstances and CreateInstance methods take a
' scope from their argument, then StaticScope, then a new root\CimV2 scope, and the nested
' collection turns each ManagementObject into a new wrapper.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

'''<summary>
''' The Win32_AutochkSetting WMI class manages the execution of Autochk.exe, the Windows NT Disk Administrator application.
'''</summary>
Public Class AutochkSetting
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' View of the double-underscore WMI system properties, built in each constructor over the same
    ''' object that curObj holds.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    ''' <summary>
    ''' Backing ManagementObject for non-embedded wrappers; it stays Nothing when the wrapper is
    ''' built from a ManagementBaseObject, which is why Scope, Path, the setters and CommitObject
    ''' test isEmbedded before using it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject

    ''' <summary>
    ''' When True, which is the default, the UserInputDelay setter and ResetUserInputDelay call Put
    ''' straight away; set it to False to group several changes and write them once with
    ''' CommitObject.
    ''' </summary>
    Private AutoCommitProp As Boolean = True

    Private embeddedObj As System.Management.ManagementBaseObject

    ''' <summary>
    ''' The single object all property accessors go through: PrivateLateBoundObject for ordinary
    ''' wrappers, embeddedObj for embedded ones.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject

    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor; once True, Scope and Path read as Nothing,
    ''' their setters do nothing, and changes are kept in memory without Put.
    ''' </summary>
    Private isEmbedded As Boolean = False

    ''' <summary>
    ''' Read by CreateInstance; the other methods repeat the same namespace as literals, so both
    ''' must be kept in step.
    ''' </summary>
    Shared CreatedWmiNamespace As String = "root\CimV2"

    ''' <summary>
    ''' Fallback for ManagementClassName and the class path CreateInstance binds to.
    ''' </summary>
    Shared CreatedClassName As String = "Win32_AutochkSetting"

    ' Private variable to hold the configured WMI scope
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    '''<summary>
    '''The default constructor.  Other properties can be filled manually.
    '''</summary>
    Public Sub New()
        ' With a Nothing path the class check is skipped, so this yields an unbound
        ' ManagementObject with no path, to be filled in later through Path.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    '''The constructor assigns a key property and tries to retrieve all other property values.
    '''</summary>
    Public Sub New(ByVal keySettingID As String)
        ' ConstructPath gives a full root\CimV2 path keyed on SettingID; the scope is left
        ' Nothing, so the namespace written in the path is the one that applies.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keySettingID)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    '''The constructor assigns a WMI scope and a key property and tries to retrieve all other property values.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keySettingID As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keySettingID)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    '''This constructor assigns a WMI query path and additional options if instantiates an existing WMI object.
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub

    '''<summary>
    '''This constructor assigns a WMI scope and a WMI query path if instantiates an existing WMI object.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    '''This constructor assigns a WMI query path if instantiates an existing WMI object.
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    '''This constructor assigns a WMI scope, a WMI query path and additional options if instantiates an existing WMI object.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        ' The check runs only when a path is given; curObj is still Nothing here, so
        ' ManagementClassName returns the fixed name Win32_AutochkSetting and the path is compared
        ' with that.
        If (Not (path) Is Nothing) Then
            ' If the path names another class, CheckIfProperClass binds an object at that path and
            ' accepts it when Win32_AutochkSetting appears in its __DERIVATION, so a path to a
            ' subclass still passes.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If

        ' The scope, path and options are passed through unchanged; any of them may be Nothing, in
        ' which case the ManagementObject uses its own defaults.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        Me.curObj = PrivateLateBoundObject
    End Sub

    '''<summary>
    '''Initializes a new ManagementObject with a given ManagementObject (light wrapper on top of this one)
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        ' Accepts an object whose __CLASS is Win32_AutochkSetting, compared case-insensitively, or
        ' whose ancestors include it.
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<summary>
    '''Initializes a new "embedded" ManagementObject with a given embedded ManagementBaseObject
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            ' Only embeddedObj and curObj are set, so PrivateLateBoundObject stays Nothing for the
            ' life of this wrapper.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    <Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the fixed name so the result is never Nothing, even before curObj
            ' exists.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    ' Prefers the live __CLASS, so for an instance of a derived class this returns
                    ' the derived name, and later Path checks compare against that name instead of
                    ' Win32_AutochkSetting.
                    strRet = CType(curObj("__CLASS"), String)
                    ' An empty or null __CLASS, as on an object without a class path, falls back
                    ' to the fixed name.
                    If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

#Region " Property accessors for embedded properties"
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope of their own, so the getter returns Nothing and the
            ' setter below quietly ignores the value.
            If (isEmbedded) Then
                Return Nothing
            Else
                Return PrivateLateBoundObject.Scope
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            If (Not (isEmbedded)) Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            ' Only the flag changes; switching from False back to True does not write changes made
            ' in between, which still need CommitObject.
            AutoCommitProp = Value
        End Set
    End Property

    <Browsable(True)> Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded) Then
                Return Nothing
            Else
                Return PrivateLateBoundObject.Path
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementPath)
            If (Not (isEmbedded)) Then
                ' Checked against the current ManagementClassName; when the new path names another
                ' class, a temporary object is bound with default scope and options to read its
                ' __CLASS and __DERIVATION.
                If (CheckIfProperClass(Nothing, Value, Nothing) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                ' Rebinding moves this wrapper to a different WMI instance; curObj already points
                ' at the same ManagementObject, so later reads follow the new path.
                PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared by every wrapper in the process; when set, it replaces the default root\CimV2
            ' scope in GetInstances and CreateInstance whenever no scope is passed in.
            Return statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            statMgmtScope = Value
        End Set
    End Property
#End Region

#Region " Property accessors for properties of type string "
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        Description("A short textual description (one-line string) of the CIM_Setting " & _
        "object.")> _
    Public ReadOnly Property Caption() As String
        Get
            ' A WMI null comes back as Nothing, because CType of Nothing to String is Nothing; the
            ' same holds for Description and SettingID.
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
         Description("A textual description of the CIM_Setting object.")> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        Description("The identifier by which the CIM_Setting object is known.")> _
    Public ReadOnly Property SettingID() As String
        Get
            Return CType(curObj("SettingID"), String)
        End Get
    End Property
#End Region

#Region " Property accessors for properties of type uint32 "
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsUserInputDelayNull() As Boolean
        Get
            ' Separates an unset UserInputDelay from a stored zero, which the UserInputDelay
            ' getter cannot do.
            If (curObj("UserInputDelay") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        TypeConverter(GetType(WMIValueTypeConverter)), _
        Description(" The UserInputDelay property indicates the time to wait, in seconds, for the user " & _
        "to hit any key before it begins to autochk the disks.")> _
    Public Property UserInputDelay() As UInt32
        Get
            ' Unset reads as 0, the same as a stored 0, so for example both a null and a 0 delay
            ' return 0 here; use IsUserInputDelayNull to tell them apart.
            If (curObj("UserInputDelay") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' DirectCast needs the boxed value to be exactly UInt32, which matches the uint32
                ' type of this WMI property.
                Return DirectCast(curObj("UserInputDelay"), UInt32)
            End If
        End Get

        Set(ByVal Value As UInt32)
            ' The value goes into curObj first; for embedded objects, or with AutoCommit off, it
            ' stays only in memory until a Put.
            curObj("UserInputDelay") = Value
            If (Not (isEmbedded)) Then
                If (AutoCommitProp) Then
                    PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property

#End Region

    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' Fast path: a path whose ClassName text matches, ignoring case, is accepted without
        ' binding to WMI, e.g. a path built by ConstructPath.
        If ((Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' Otherwise the verdict comes from a ManagementObject built from the same scope, path
            ' and options, whose system properties are read from WMI.
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Direct case-insensitive match on the object's own class name.
        If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' __DERIVATION lists the object's ancestor classes; a match at any position means the
            ' object derives from Win32_AutochkSetting.
            Dim ancestors As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (ancestors) Is Nothing) Then
                Dim ancestorIndex As Integer
                For ancestorIndex = 0 To ancestors.Length - 1
                    If (String.Compare(CType(ancestors.GetValue(ancestorIndex), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next
            End If
        End If

        ' Reached when neither the class nor any ancestor matches, including when __DERIVATION is
        ' Nothing.
        Return False
    End Function

#Region " Custom ""Should serialize"" and ""Reset"" methods for properties of type uint32"
    ' The methods in this section determine whether the property values should be serialized into
    ' the design file.
    ' In addition, some properties can be "reset" to a null value.
    ' Note:  The ""Should serialize"" and ""Reset"" methods are not listed on the Component Designer.

    ' The following method indicates if the UserInputDelay property value should be serialized in the 
    ' design file. 
    Private Function ShouldSerializeUserInputDelay() As Boolean
        ' Found by the designer through the ShouldSerialize naming pattern, and also reached
        ' through PropertyDescriptor.ShouldSerializeValue in WMIValueTypeConverter.ConvertTo; True
        ' only when a value is set.
        If (Me.IsUserInputDelayNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    ' The following method sets the UserInputDelay property value to a null value. 
    Private Sub ResetUserInputDelay()
        ' Sets the WMI value to null, after which the getter returns 0 and IsUserInputDelayNull
        ' returns True.
        curObj("UserInputDelay") = Nothing
        If (Not (isEmbedded)) Then
            If (AutoCommitProp) Then
                ' Commits the reset under the same rule as the UserInputDelay setter: only for
                ' non-embedded objects and only when AutoCommit is on.
                PrivateLateBoundObject.Put()
            End If
        End If
    End Sub
#End Region

    '''<summary>
    '''Commits the object to the WMI repository. Makes sense when AutoCommit is set to 'false'.
    '''</summary>
    <Browsable(True)> Public Sub CommitObject()
        ' Does nothing for embedded objects, since there is no bound ManagementObject to Put.
        If (Not (isEmbedded)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    '''<summary>
    ''' Helper function from the constructor
    '''</summary>
    Private Shared Function ConstructPath(ByVal keySettingID As String) As String
        Dim strPath As String
        ' The key is placed between double quotes, with backslashes and quotes escaped. For
        ' example, keySettingID "X" yields root\CimV2:Win32_AutochkSetting.SettingID="X".
        strPath = "root\CimV2:Win32_AutochkSetting"
        strPath = String.Concat(strPath, ".SettingID=")
        strPath = String.Concat(strPath, """")
        ' Backslashes must be escaped before quotes: the key a"b becomes a\"b, while escaping
        ' quotes first would turn it into a\\"b, ending the quoted key early.
        strPath = String.Concat(strPath, keySettingID.Replace("\", "\\").Replace("""", "\"""))
        strPath = String.Concat(strPath, """")
        Return strPath
    End Function

    '''<summary>
    '''Enumerates a collection of the instances of this object
    '''</summary>
    Public Shared Shadows Function GetInstances() As AutochkSettingCollection
        ' Nothing for both arguments sends the call to the overload that lists instances through
        ' ManagementClass with default options.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    '''<summary>
    '''Enumerates a collection of the instances of this object
    '''</summary>
    Public Shared Shadows Function GetInstances(ByVal condition As String) As AutochkSettingCollection
        ' Overloads that take a condition or property list go to the query-based overload, which
        ' builds a SelectQuery.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '''<summary>
    '''Enumerates a collection of the instances of this object
    '''</summary>
    Public Shared Shadows Function GetInstances(ByVal selectedProperties() As String) As AutochkSettingCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '''<summary>
    '''Enumerates a collection of the instances of this object
    '''</summary>
    Public Shared Shadows Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As AutochkSettingCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '''<summary>
    '''Enumerates a collection of the instances of this object
    '''</summary>
    Public Shared Shadows Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As AutochkSettingCollection
        ' Scope order: the argument, then StaticScope, then a new scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathCimV2 As New System.Management.ManagementPath()
        pathCimV2.ClassName = "Win32_AutochkSetting"
        pathCimV2.NamespacePath = "root\CimV2"
        Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathCimV2, Nothing)
        ' Caller-supplied options are used as given, so EnsureLocatable is forced only when no
        ' options are passed.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            ' EnsureLocatable makes WMI return objects with enough path information to be found
            ' again, which Put and Delete on the wrappers rely on.
            enumOptions.EnsureLocatable = True
        End If
        Return New AutochkSettingCollection(clsObject.GetInstances(enumOptions))
    End Function

    '''<summary>
    '''Enumerates a collection of the instances of this object
    '''</summary>
    Public Shared Shadows Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As AutochkSettingCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    '''<summary>
    '''Enumerates a collection of the instances of this object
    '''</summary>
    Public Shared Shadows Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As AutochkSettingCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '''<summary>
    '''Enumerates a collection of the instances of this object
    '''</summary>
    Public Shared Shadows Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As AutochkSettingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery combines the class name with an optional WHERE condition and property list;
        ' e.g. condition "SettingID='X'" limits the results to that key, and a Nothing list
        ' selects all properties.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_AutochkSetting", condition, selectedProperties))
        Dim enumOptions As New System.Management.EnumerationOptions()
        ' Unlike the ManagementClass overload, this one always replaces the options, so
        ' EnsureLocatable is always set here.
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New AutochkSettingCollection(ObjectSearcher.Get())
    End Function

    '''<summary>
    '''Creates a new instance of the WMI class
    '''</summary>
    <Browsable(True)> Public Shared Function CreateInstance() As AutochkSetting
        Dim mgmtPath As System.Management.ManagementPath
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' Same scope order as GetInstances but with no argument: StaticScope if set, else a new
        ' scope on CreatedWmiNamespace.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        mgmtPath = New System.Management.ManagementPath(CreatedClassName)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
        ' constructor is chosen; the new instance reaches the repository only on Put, through
        ' AutoCommit or CommitObject.
        Return New AutochkSetting(New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance())
    End Function

    '''<summary>
    '''Deletes the object from the WMI repository
    '''</summary>
    <Browsable(True)> Public Sub Delete()
        ' Removes the bound instance from WMI through its path; the wrapper and curObj keep their
        ' in-memory values afterwards.
        PrivateLateBoundObject.Delete()
    End Sub

    '''<summary>
    '''Strongly typed collection of instances of the WMI class
    '''</summary>
    Public Class AutochkSettingCollection
        Implements System.Collections.ICollection

        ''' <summary>
        ''' Raw query results; wrappers are made only when items are copied out or enumerated, so
        ''' each pass over the collection yields new AutochkSetting objects.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection

        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New()
            ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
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
                ' Returns the wrapper itself, not the underlying collection's SyncRoot, so locking
                ' on it does not guard ObjectCollection.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Raw ManagementObjects are copied first, then each slot is replaced by a wrapper: for
            ' index 2 and Count 3, slots 2, 3 and 4 end up holding AutochkSetting objects.
            ObjectCollection.CopyTo(array, index)
            Dim i As System.Int32 = index
            Dim lastIndex As System.Int32 = index + ObjectCollection.Count
            While (i < lastIndex)
                array.SetValue(New AutochkSetting(CType(array.GetValue(i), System.Management.ManagementObject)), i)
                i = (i + 1)
            End While
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Wraps the underlying enumerator so that items come out as AutochkSetting instead of
            ' ManagementObject.
            Return New AutochkSettingEnumerator(ObjectCollection.GetEnumerator())
        End Function

        '''<summary>
        '''Represents the strongly typed enumerator for collection
        '''</summary>
        Public Class AutochkSettingEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New()
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so reading Current twice
                    ' gives two distinct AutochkSetting objects.
                    Return New AutochkSetting(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext()
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

        End Class

    End Class

    '''<summary>
    '''Custom type converter that handles "ToString" conversion of WMI's "valuetype" properties
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        ''' <summary>
        ''' Converter for the property's own type; every method except ConvertTo simply delegates to
        ''' it.
        ''' </summary>
        Dim baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            MyBase.New()
            ' TypeConverter attributes whose constructor takes a Type receive the property type,
            ' here UInt32, so this picks up the standard UInt32 converter.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' The ShouldSerializeValue check runs only when a context is supplied; without one,
            ' conversion goes straight to the base converter.
            If Not context Is Nothing Then
                If Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
                    ' An unset value shows as an empty string instead of 0: with UserInputDelay
                    ' null, ShouldSerializeUserInputDelay is False, so the designer displays a
                    ' blank.
                    Return ""
                End If
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

    '''<summary>
    ''' Helper class
    '''</summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> Public Class ManagementSystemProperties

        ''' <summary>
        ''' Keeps the object reference and reads system properties from it on each access, so values
        ''' follow later changes to that object.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> Public ReadOnly Property GENUS() As Integer
            Get
                ' CType turns the boxed value into an Integer; the other string properties return
                ' Nothing when the system property is null.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION is cast as a whole to String(), the same list CheckIfProperClass
                ' walks to accept subclasses.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property

    End Class

End Class
