' Wraps one WMI Win32_LogicalFileSecuritySetting instance in a component whose read-only
' properties read values by name from curObj. curObj is either a live ManagementObject, bound by
' path or passed in, or an embedded ManagementBaseObject. The shared GetInstances and
' CreateInstance methods choose a scope in a fixed order: the argument, then StaticScope, then a
' new scope on root\CimV2. Their results are wrapped in the nested collection, whose enumerator
' and CopyTo wrap each ManagementObject as it is reached. In embedded mode, Scope and Path return
' Nothing, and CommitObject and the descriptor methods skip WMI. WMIValueTypeConverter shows
' values that WMI holds as null as blank text.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

Public Class LogicalFileSecuritySetting
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' View over the system properties of whichever object the constructor bound, live or embedded.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    ''' <summary>
    ''' Set only by the constructors that bind a live object, so it stays Nothing in embedded mode.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject

    ''' <summary>
    ''' Only AutoCommit stores and returns this. Every WMI property here is read-only, so changes
    ''' reach WMI only through CommitObject.
    ''' </summary>
    Private AutoCommitProp As Boolean = True
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' The object every property getter reads. It points at the live object or at the embedded one.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' When True, members that need a live path skip WMI and return Nothing or 0.
    ''' </summary>
    Private isEmbedded As Boolean = False

    ' Static variable used to hold namespace path if it is not specified by the 
    ' user.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ' Static variable used to hold class name of WMI object.
    Private Shared CreatedClassName As String = "Win32_LogicalFileSecuritySetting"

    ' Static member variable used to hold the scope for the WMI object.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    ''' <summary>
    ''' Every argument is Nothing, so the class check is skipped and the ManagementObject starts
    ''' unbound until Path is set.
    ''' </summary>
    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The key value is turned into a full object path by ConstructPath, so keyPath must not be
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal keyPath As String)
        Me.New(Nothing, New System.Management.ManagementPath(LogicalFileSecuritySetting.ConstructPath(keyPath)), Nothing)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyPath As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(LogicalFileSecuritySetting.ConstructPath(keyPath)), Nothing)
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

    ''' <summary>
    ''' The class check runs before curObj is assigned, so ManagementClassName still returns the
    ''' constant class name. A path whose ClassName matches passes without contacting WMI. Any other
    ''' path makes CheckIfProperClass fetch the object to inspect __CLASS and __DERIVATION.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        If (Not path Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' With a Nothing path no check is made, and the object is left for a later Path
        ' assignment.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' VB picks this overload over the ManagementBaseObject one for any ManagementObject argument,
    ''' so CreateInstance and the collection always produce live-mode wrappers.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        If CheckIfProperClass(theObject) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Used for base objects that are not ManagementObjects, such as an embedded instance held in a
    ''' property value. PrivateLateBoundObject stays Nothing here.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Always the constant namespace, whatever scope the object was actually bound with.
            Return "root\CimV2"
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the constant when nothing is bound yet, the object has no ClassPath,
            ' or __CLASS reads as empty. This fallback is what the constructors' class check sees.
            Dim strRet As String = CreatedClassName
            If Not curObj Is Nothing Then
                If Not curObj.ClassPath Is Nothing Then
                    strRet = CStr(curObj("__CLASS"))
                    If (strRet Is Nothing) OrElse (strRet Is System.String.Empty) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            ManagementClassName = strRet
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            SystemProperties = PrivateSystemProperties
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            LateBoundObject = curObj
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no scope of its own. The setter below is silently ignored for
            ' it.
            If isEmbedded = False Then
                Scope = PrivateLateBoundObject.Scope
            Else : Scope = Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            If isEmbedded = False Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            AutoCommit = AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = Value
        End Set
    End Property

    <Browsable(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Embedded objects report no path, and assignments to them are ignored.
            If isEmbedded = False Then
                Path = PrivateLateBoundObject.Path
            Else : Path = Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementPath)
            If isEmbedded = False Then
                ' Checked with no scope or options, so a path with another class name is fetched
                ' through the default scope to read its class and ancestors.
                If CheckIfProperClass(Nothing, Value, Nothing) = True Then
                    PrivateLateBoundObject.Path = Value
                Else
                    Throw New ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared by all instances. Only GetInstances and CreateInstance consult it; the
            ' constructors pass their own scope, which may be Nothing.
            StaticScope = statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("A short textual description (one-line string) of the CIM_Setting object.")> _
    Public ReadOnly Property Caption() As String
        Get
            ' A property WMI holds as null gives Nothing here, since CStr of Nothing yields
            ' Nothing.
            Caption = CStr(curObj("Caption"))
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsControlFlagsNull() As Boolean
        Get
            ' Lets callers tell a null ControlFlags apart from a real 0, which the ControlFlags
            ' getter cannot show.
            If curObj("ControlFlags") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("Inheritance-related flags.  See SECURITY_DESCRIPTOR_CONTROL")> _
    Public ReadOnly Property ControlFlags() As UInteger
        Get
            ' A null value is reported as 0, so check IsControlFlagsNull when the difference
            ' matters.
            If curObj("ControlFlags") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("ControlFlags"), UInteger)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("A textual description of the CIM_Setting object.")> _
    Public ReadOnly Property Description() As String
        Get
            Description = CStr(curObj("Description"))
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsOwnerPermissionsNull() As Boolean
        Get
            If curObj("OwnerPermissions") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("Indicates whether the caller has Owner permissions to the object.  ")> _
    Public ReadOnly Property OwnerPermissions() As Boolean
        Get
            ' A null value is reported as False; IsOwnerPermissionsNull tells the two apart.
            If curObj("OwnerPermissions") Is Nothing Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("OwnerPermissions"), Boolean)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The full pathname of the file or directory")> _
    Public ReadOnly Property Path0() As String
        Get
            ' Reads the WMI "Path" key property, the same key ConstructPath builds into an object
            ' path. It is named Path0 because Path already returns the ManagementPath.
            Path0 = CStr(curObj("Path"))
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The identifier by which the CIM_Setting object is known.")> _
    Public ReadOnly Property SettingID() As String
        Get
            SettingID = CStr(curObj("SettingID"))
        End Get
    End Property

    ''' <summary>
    ''' Fast path: a path naming the class matches without any WMI call. For example,
    ''' root\CimV2:Win32_LogicalFileSecuritySetting.Path="C:\\Windows" passes at once. Otherwise the
    ''' object is built from the path and checked by its class data.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, _
                ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If (path IsNot Nothing) AndAlso (String.Compare(path.ClassName, ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' Accepts an exact class match or any ancestor listed in __DERIVATION. The comparison ignores
    ''' case under the invariant culture, so "win32_logicalfilesecuritysetting" also matches. A
    ''' subclass instance passes because this class appears in its derivation list.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If (Not theObj Is Nothing) AndAlso (String.Compare(CStr(theObj("__CLASS")), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Dim parentClasses As Array = CType(theObj("__DERIVATION"), Array)
            If (Not parentClasses Is Nothing) Then
                Dim count As Integer = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CStr(parentClasses.GetValue(count)), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    count += 1
                Loop
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True only when WMI holds a value; otherwise the function's default False is
    ''' returned. A property descriptor finds these methods by name, and
    ''' WMIValueTypeConverter.ConvertTo calls them that way.
    ''' </summary>
    Private Function ShouldSerializeControlFlags() As Boolean
        If (IsControlFlagsNull = False) Then
            ShouldSerializeControlFlags = True
        End If
    End Function

    ''' <summary>
    ''' Same pattern as ShouldSerializeControlFlags, for OwnerPermissions.
    ''' </summary>
    Private Function ShouldSerializeOwnerPermissions() As Boolean
        If (IsOwnerPermissionsNull = False) Then
            ShouldSerializeOwnerPermissions = True
        End If
    End Function

    <Browsable(True)> Public Sub CommitObject()
        If (isEmbedded = False) Then
            ' Put writes the live object back to WMI; for embedded objects nothing is written.
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' The key is placed between double quotes, with backslashes and quotes escaped. For
    ''' example, C:\Windows gives root\CimV2:Win32_LogicalFileSecuritySetting.Path="C:\\Windows".
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyPath As String) As String
        Dim strPath As String = "root\CimV2:Win32_LogicalFileSecuritySetting"
        ' Backslashes are escaped before quotes on purpose. With a"b the second Replace gives
        ' a\"b. If the order were reversed, the backslash just added before the quote would be
        ' doubled, giving a\\"b.
        strPath = String.Concat(strPath, String.Concat(".Path=", String.Concat("""", String.Concat(keyPath.Replace("\", "\\").Replace("""", "\"""), """"))))
        ConstructPath = strPath
    End Function

    Public Shared Function GetInstances() As LogicalFileSecuritySettingCollection
        ' The typed Nothing casts select the EnumerationOptions overload rather than the condition
        ' or selectedProperties ones.
        Return LogicalFileSecuritySetting.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As LogicalFileSecuritySettingCollection
        Return LogicalFileSecuritySetting.GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As LogicalFileSecuritySettingCollection
        Return LogicalFileSecuritySetting.GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LogicalFileSecuritySettingCollection
        Return LogicalFileSecuritySetting.GetInstances(Nothing, condition, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As LogicalFileSecuritySettingCollection
        ' The scope is chosen from the argument, then StaticScope, then a new scope on root\CimV2.
        If mgmtScope Is Nothing Then
            If statMgmtScope Is Nothing Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath()
        pathObj.ClassName = "Win32_LogicalFileSecuritySetting"
        ' The class path is fixed to root\CimV2 whatever namespace the chosen scope names.
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Only default options get EnsureLocatable, so each returned object carries a path for
        ' later Put, Delete or method calls. Options the caller supplies are used as given.
        If enumOptions Is Nothing Then
            enumOptions = New System.Management.EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If
        Return New LogicalFileSecuritySettingCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As LogicalFileSecuritySettingCollection
        Return LogicalFileSecuritySetting.GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As LogicalFileSecuritySettingCollection
        Return LogicalFileSecuritySetting.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    ''' <summary>
    ''' SelectQuery builds a WQL query from the class name, the condition text used as the WHERE
    ''' clause, and the property list. A Nothing condition returns every instance, and Nothing
    ''' properties selects all of them. With selectedProperties {"Path"}, ControlFlags on each
    ''' result reads null, so it reports 0.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As LogicalFileSecuritySettingCollection
        If mgmtScope Is Nothing Then
            If statMgmtScope Is Nothing Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim objectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_LogicalFileSecuritySetting", condition, selectedProperties))
        ' Options here are always replaced, so results are always locatable.
        Dim enumOptions As New System.Management.EnumerationOptions()
        enumOptions.EnsureLocatable = True
        objectSearcher.Options = enumOptions
        Return New LogicalFileSecuritySettingCollection(objectSearcher.Get)
    End Function

    ''' <summary>
    ''' Spawns a new, unsaved instance from the class definition. Nothing reaches WMI until
    ''' CommitObject is called. CreateInstance returns a ManagementObject, so the wrapper is in live
    ''' mode.
    ''' </summary>
    <Browsable(True)> Public Shared Function CreateInstance() As LogicalFileSecuritySetting
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If statMgmtScope Is Nothing Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        Return New LogicalFileSecuritySetting(tmpMgmtClass.CreateInstance())
    End Function

    <Browsable(True)> Public Sub Delete()
        ' Deletes the WMI instance the live object's path points to.
        PrivateLateBoundObject.Delete()
    End Sub

    Public Function GetSecurityDescriptor(ByRef Descriptor As System.Management.ManagementBaseObject) As UInteger
        If (Not isEmbedded) Then
            Dim methodParams As System.Management.ManagementBaseObject = Nothing
            ' EnablePrivileges is switched on only for this call and then put back. The scope
            ' options belong to the object's scope, so the change is visible to anything sharing
            ' it.
            Dim curEnablePrivileges As Boolean = PrivateLateBoundObject.Scope.Options.EnablePrivileges
            PrivateLateBoundObject.Scope.Options.EnablePrivileges = True
            ' GetSecurityDescriptor takes no input, so a Nothing parameter object is passed. The
            ' descriptor comes back as the "Descriptor" output property.
            Dim OutParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("GetSecurityDescriptor", methodParams, Nothing)
            Descriptor = CType(OutParams.Properties("Descriptor").Value, System.Management.ManagementBaseObject)
            PrivateLateBoundObject.Scope.Options.EnablePrivileges = curEnablePrivileges
            Return System.Convert.ToUInt32(OutParams.Properties("ReturnValue").Value)
        Else
            ' Embedded objects return 0 and a Nothing descriptor without calling WMI.
            Descriptor = Nothing
            GetSecurityDescriptor = System.Convert.ToUInt32(0)
        End If
    End Function

    Public Function SetSecurityDescriptor(ByVal Descriptor As System.Management.ManagementBaseObject) As UInteger
        If (Not isEmbedded) Then
            Dim methodParams As System.Management.ManagementBaseObject = Nothing
            Dim curEnablePrivileges As Boolean = PrivateLateBoundObject.Scope.Options.EnablePrivileges
            PrivateLateBoundObject.Scope.Options.EnablePrivileges = True
            ' Fetches the method's input-parameter template so the Descriptor value can be set by
            ' name before the call.
            methodParams = PrivateLateBoundObject.GetMethodParameters("SetSecurityDescriptor")
            methodParams("Descriptor") = Descriptor
            Dim OutParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetSecurityDescriptor", methodParams, Nothing)
            PrivateLateBoundObject.Scope.Options.EnablePrivileges = curEnablePrivileges
            ' The WMI method's own result code is returned unchanged.
            Return System.Convert.ToUInt32(OutParams.Properties("ReturnValue").Value)
        Else
            ' Embedded objects return 0 without calling WMI.
            SetSecurityDescriptor = System.Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    ''' An ICollection over the query results that hands out LogicalFileSecuritySetting wrappers
    ''' instead of raw ManagementObjects. A wrapper is built at each access, not cached.
    ''' </summary>
    Public Class LogicalFileSecuritySettingCollection
        Implements System.Collections.ICollection

        Private ObjectCollection As System.Management.ManagementObjectCollection

        Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Count = ObjectCollection.Count
            End Get
        End Property

        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                IsSynchronized = ObjectCollection.IsSynchronized
            End Get
        End Property

        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' The wrapper itself serves as the lock object, not the inner collection.
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Works in two passes: the library first copies the raw ManagementObjects, then each slot
        ''' is replaced by its wrapper. With index 2 and Count 3, slots 2, 3 and 4 are rewritten.
        ''' The array's element type must accept both kinds, as Object() does.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Dim last As Integer = index + ObjectCollection.Count
            Do While i < last
                array.SetValue(New LogicalFileSecuritySetting(CType(array.GetValue(i), System.Management.ManagementObject)), i)
                i += 1
            Loop
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New LogicalFileSecuritySettingEnumerator(ObjectCollection.GetEnumerator)
        End Function

        ''' <summary>
        ''' Each read of Current builds a new wrapper around the same ManagementObject, and the
        ''' class check runs each time.
        ''' </summary>
        Public Class LogicalFileSecuritySettingEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

            Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    Return New LogicalFileSecuritySetting(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                MoveNext = ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

        End Class

    End Class

    ''' <summary>
    ''' Read-only view of the WMI system properties, those named with a double underscore.
    ''' ExpandableObjectConverter lets a property grid show it as an expandable node.
    ''' </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))> Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> Public ReadOnly Property GENUS() As Integer
            Get
                ' CInt of a missing value yields 0; the string getters below yield Nothing
                ' instead.
                Return CInt(PrivateLateBoundObject("__GENUS"))
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [CLASS]() As String
            Get
                Return CStr(PrivateLateBoundObject("__CLASS"))
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CStr(PrivateLateBoundObject("__SUPERCLASS"))
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property DYNASTY() As String
            Get
                Return CStr(PrivateLateBoundObject("__DYNASTY"))
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property RELPATH() As String
            Get
                Return CStr(PrivateLateBoundObject("__RELPATH"))
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CInt(PrivateLateBoundObject("__PROPERTY_COUNT"))
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property DERIVATION() As String()
            Get
                DERIVATION = CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property SERVER() As String
            Get
                Return CStr(PrivateLateBoundObject("__SERVER"))
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CStr(PrivateLateBoundObject("__NAMESPACE"))
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property PATH() As String
            Get
                Return CStr(PrivateLateBoundObject("__PATH"))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Delegates every conversion to the converter for the property's own type, except ConvertTo,
    ''' which shows WMI nulls as blank text.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As System.ComponentModel.TypeConverter

        ''' <summary>
        ''' The component model passes the declared property type here. For ControlFlags that is
        ''' UInteger, so the UInt32 converter is used.
        ''' </summary>
        Public Sub New(ByVal baseType As System.Type)
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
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
            If (Not context Is Nothing) AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

End Class
