' Wraps WMI Win32_ProcessStopTrace objects from the root\CimV2 namespace in a typed component that
' property grids and designers can display and edit. Each wrapper reads and writes through curObj,
' which is either a bound ManagementObject that can be saved with Put or an embedded
' ManagementBaseObject that is only changed in memory. The shared GetInstances overloads pick a
' scope (the argument, then StaticScope, then a new root\CimV2 scope), query WMI, and return a
' collection whose enumerator and CopyTo wrap each result as it is read. Nullable numeric values
' are exposed twice: as a getter that yields 0 when missing and as an IsXxxNull flag. The
' ShouldSerialize methods and WMIValueTypeConverter use those flags so that missing values show
' blank instead of 0.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

Public Class ProcessStopTrace
    Inherits Component

    ''' <summary>
    ''' Built over whichever object the constructor received, so system properties come from the
    ''' bound or the embedded object alike.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Set only by the non-embedded constructors; Scope, Path, CommitObject and the auto-commit
    ''' steps use it only while isEmbedded is False.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    ''' <summary>
    ''' While True, each setter and Reset method writes back at once with Put; set it False to batch
    ''' several edits and then call CommitObject once.
    ''' </summary>
    Private AutoCommitProp As Boolean = True
    Private embeddedObj As ManagementBaseObject
    Private curObj As ManagementBaseObject
    ''' <summary>
    ''' True only for the ManagementBaseObject constructor; Scope and Path then read as Nothing,
    ''' their setters do nothing, and no Put is ever issued.
    ''' </summary>
    Private isEmbedded As Boolean = False

    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    Private Shared CreatedClassName As String = "Win32_ProcessStopTrace"

    ''' <summary>
    ''' Shared by every instance; GetInstances and CreateInstance fall back to it whenever no scope
    ''' is passed in.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing

#Region "Constructors"
    ''' <summary>
    ''' With every argument Nothing, no class check runs and the wrapper holds a ManagementObject
    ''' with no path.
    ''' </summary>
    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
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
    ''' The class check runs only when a path is given. curObj is still Nothing at that point, so
    ''' ManagementClassName yields the fixed class name for the comparison.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        If Not (path Is Nothing) Then
            If CheckIfProperClass(mgmtScope, path, getOptions) <> True Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Takes an already bound object whose class, or one of whose ancestors, must match; otherwise
    ''' it throws ArgumentException and nothing is stored.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' The embedded form keeps the object in memory only; setters change it there, but Put is never
    ''' called for it.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
#End Region

#Region "Properties"
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            OriginatingNamespace = "root\CimV2"
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the fixed name when there is no object, no class path or an empty
            ' __CLASS. An object of a derived class reports its own derived name here.
            Dim strRet As String = CreatedClassName
            If Not (curObj Is Nothing) Then
                If Not (curObj.ClassPath Is Nothing) Then
                    strRet = CStr(curObj("__CLASS"))
                    If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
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
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            LateBoundObject = curObj
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            If Not (isEmbedded) Then Return PrivateLateBoundObject.Scope Else Return Nothing
        End Get
        Set(ByVal Value As ManagementScope)
            If Not (isEmbedded) Then PrivateLateBoundObject.Scope = Value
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
    Public Property Path() As ManagementPath
        Get
            If Not (isEmbedded) Then Return PrivateLateBoundObject.Path Else Return Nothing
        End Get
        Set(ByVal Value As ManagementPath)
            ' A path naming another class is still accepted when the object it points to lists
            ' Win32_ProcessStopTrace in __DERIVATION, because the check falls through to that
            ' list. For embedded objects the new path is silently dropped.
            If Not (isEmbedded) Then
                If CheckIfProperClass(Nothing, Value, Nothing) = True Then
                    PrivateLateBoundObject.Path = Value
                Else
                    Throw New ArgumentException("Class name does not match.")
                End If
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPageDirectoryBaseNull() As Boolean
        Get
            ' The IsXxxNull properties let callers tell a missing value from a real 0, since the
            ' matching value getters return 0 in both cases.
            If curObj("PageDirectoryBase") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The PageDirectoryBase property identifies the process' page directory base.")> _
    Public ReadOnly Property PageDirectoryBase() As System.UInt64
        Get
            If curObj("PageDirectoryBase") Is Nothing Then
                Return CType(0, System.UInt64)
            Else
                ' DirectCast needs the boxed value to already be a UInt64; no numeric widening or
                ' narrowing is done.
                Return DirectCast(curObj("PageDirectoryBase"), System.UInt64)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsParentProcessIDNull() As Boolean
        Get
            If curObj("ParentProcessID") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The ParentProcessID property identifies of the process that actually" & _
         "caused the event to happen.")> _
    Public ReadOnly Property ParentProcessID() As System.UInt32
        Get
            ' A missing ParentProcessID reads as 0, so check IsParentProcessIDNull before treating
            ' 0 as a real identifier.
            If curObj("ParentProcessID") Is Nothing Then
                Return CType(0, System.UInt32)
            Else
                Return DirectCast(curObj("ParentProcessID"), System.UInt32)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsProcessIDNull() As Boolean
        Get
            If curObj("ProcessID") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The ProcessID property identifies the process involved in the event.")> _
    Public ReadOnly Property ProcessID() As System.UInt32
        Get
            If curObj("ProcessID") Is Nothing Then
                Return CType(0, System.UInt32)
            Else
                Return DirectCast(curObj("ProcessID"), System.UInt32)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The ProcessName property contains the name of the process.")> _
    Public ReadOnly Property ProcessName() As String
        Get
            ' Returns Nothing when the property is absent; unlike the numeric getters, no default
            ' is substituted.
            Return CType(curObj("ProcessName"), String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SECURITY_DESCRIPTOR() As Byte()
        Get
            Return (CType(curObj("SECURITY_DESCRIPTOR"), Byte()))
        End Get
        Set(ByVal Value As Byte())
            ' The new array is stored on curObj before any commit, so an embedded object keeps the
            ' change even though no Put follows.
            curObj("SECURITY_DESCRIPTOR") = Value
            If Not (isEmbedded) Then
                If AutoCommitProp = True Then
                    ' If Put throws, the value already set on curObj stays in memory, so the
                    ' wrapper and WMI can differ until a later commit succeeds.
                    PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSessionIDNull() As Boolean
        Get
            If curObj("SessionID") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The SessionID property identifies the session under which the proces" & _
         "s exists.")> _
    Public ReadOnly Property SessionID() As System.UInt32
        Get
            If curObj("SessionID") Is Nothing Then
                Return CType(0, System.UInt32)
            Else
                Return DirectCast(curObj("SessionID"), System.UInt32)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Sid property is the security identifier representing the user context under w" & _
         "hich the event happened.")> _
    Public ReadOnly Property Sid() As Byte()
        Get
            ' Like ProcessName, this yields Nothing when the event carries no Sid.
            Return (CType(curObj("Sid"), Byte()))
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTIME_CREATEDNull() As Boolean
        Get
            If curObj("TIME_CREATED") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public Property TIME_CREATED() As System.UInt64
        Get
            If curObj("TIME_CREATED") Is Nothing Then
                Return CType(0, System.UInt64)
            Else
                Return DirectCast(curObj("TIME_CREATED"), System.UInt64)
            End If
        End Get
        Set(ByVal Value As System.UInt64)
            ' Same sequence as SECURITY_DESCRIPTOR: write to curObj first, then Put only for a
            ' bound object with AutoCommit on.
            curObj("TIME_CREATED") = Value
            If Not (isEmbedded) Then
                If AutoCommitProp = True Then
                    PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Tries the cheap comparison of the path's class name first. Only on a mismatch does it build
    ''' a ManagementObject for the path, and reading that object's system properties makes it fetch
    ''' itself from WMI. Case is ignored under the invariant culture, so "win32_processstoptrace"
    ''' matches.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If (Not (path Is Nothing)) AndAlso (String.Compare(path.ClassName, ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' An exact, case-insensitive match on __CLASS wins without reading the ancestor list.
        If (Not (theObj Is Nothing)) AndAlso (String.Compare(CType(theObj("__CLASS"), String), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            ' Falls back to the ancestor list, so an object whose __DERIVATION holds
            ' Win32_ProcessStopTrace at any position passes the check.
            Dim arrClassNames As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If Not (arrClassNames Is Nothing) Then
                Dim i As Integer = 0
                For i = 0 To arrClassNames.Length - 1
                    If String.Compare(CType(arrClassNames.GetValue(i), String), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
                        Return True
                    End If
                Next i
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' ComponentModel finds ShouldSerializeXxx and ResetXxx methods by name through reflection,
    ''' even when they are private. Returning False marks the value as default, and
    ''' WMIValueTypeConverter then shows it blank.
    ''' </summary>
    Private Function ShouldSerializePageDirectoryBase() As Boolean
        If IsPageDirectoryBaseNull = False Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Same pattern as ShouldSerializePageDirectoryBase, driven by IsParentProcessIDNull.
    ''' </summary>
    Private Function ShouldSerializeParentProcessID() As Boolean
        If IsParentProcessIDNull = False Then
            Return True
        End If
        Return False
    End Function


    Private Function ShouldSerializeProcessID() As Boolean
        If IsProcessIDNull = False Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Reached through the grid's Reset command. It sets the property to Nothing (null in WMI) and
    ''' commits under the same rules as the setter.
    ''' </summary>
    Private Sub ResetSECURITY_DESCRIPTOR()
        curObj("SECURITY_DESCRIPTOR") = Nothing
        If Not (isEmbedded) Then
            If AutoCommitProp = True Then
                PrivateLateBoundObject.Put()
            End If
        End If
    End Sub

    Private Function ShouldSerializeSessionID() As Boolean
        If IsSessionIDNull = False Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' A null TIME_CREATED is left out of serialization and shows blank instead of 0.
    ''' </summary>
    Private Function ShouldSerializeTIME_CREATED() As Boolean
        If IsTIME_CREATEDNull = False Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Clears TIME_CREATED back to null; on a bound object with AutoCommit on, this reaches WMI at
    ''' once.
    ''' </summary>
    Private Sub ResetTIME_CREATED()
        curObj("TIME_CREATED") = Nothing
        If Not (isEmbedded) Then
            If AutoCommitProp = True Then
                PrivateLateBoundObject.Put()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes every pending in-memory change with one Put. It is needed after edits made with
    ''' AutoCommit off and does nothing for embedded objects.
    ''' </summary>
    <Browsable(True)> _
    Public Sub CommitObject()
        If Not (isEmbedded) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Joins namespace and class with a colon, giving "root\CimV2:Win32_ProcessStopTrace".
    ''' </summary>
    Private Shared Function ConstructPath() As String
        Dim strBuilder As System.Text.StringBuilder
        strBuilder = New System.Text.StringBuilder
        strBuilder.Append("root\CimV2")
        strBuilder.Append(":")
        strBuilder.Append("Win32_ProcessStopTrace")
        Return strBuilder.ToString()
    End Function

#End Region

#Region "GetInstances methods"
    ''' <summary>
    ''' The typed Nothing casts select the (ManagementScope, EnumerationOptions) overload; an
    ''' untyped Nothing would match several overloads.
    ''' </summary>
    Public Overloads Shared Function GetInstances() As ProcessStopTraceCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Overloads Shared Function GetInstances(ByVal condition As String) As ProcessStopTraceCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Overloads Shared Function GetInstances(ByVal selectedProperties As String()) As ProcessStopTraceCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As ProcessStopTraceCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As ProcessStopTraceCollection
        ' Scope order: the explicit argument, then StaticScope, then a fresh scope on root\CimV2.
        ' The fresh scope is local to this call and is not stored in StaticScope.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath
        mgmtPath.ClassName = "Win32_ProcessStopTrace"
        mgmtPath.NamespacePath = "root\CimV2"
        Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' EnsureLocatable makes WMI return each object with its full path, so a wrapped result
            ' carries a usable path.
            enumOptions.EnsureLocatable = True
        End If
        ' Lists every instance of the class through ManagementClass.GetInstances, with no query
        ' filter.
        Return New ProcessStopTraceCollection(ClassObj.GetInstances(enumOptions))
    End Function


    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As ProcessStopTraceCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function


    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties As String()) As ProcessStopTraceCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function


    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As ProcessStopTraceCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The condition becomes the WHERE clause and selectedProperties the column list; Nothing
        ' for either means no filter or all properties. For example, condition "ProcessID = 4"
        ' keeps only events for that process.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ProcessStopTrace", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New ProcessStopTraceCollection(ObjectSearcher.Get())
    End Function

    <Browsable(True)> _
    Public Shared Function CreateInstance() As ProcessStopTrace
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Return New ProcessStopTrace(New ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance())
    End Function

    <Browsable(True)> _
    Public Sub Delete()
        ' Deletes the bound WMI object named by the wrapper's current path.
        PrivateLateBoundObject.Delete()
    End Sub
#End Region

#Region "GetInstance enumerator"
    ''' <summary>
    ''' Holds the ManagementObjectCollection as given, without copying it; elements become
    ''' ProcessStopTrace wrappers only when enumerated or copied out.
    ''' </summary>
    Public Class ProcessStopTraceCollection
        Implements ICollection

        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Each call hands out a fresh wrapper enumerator over a new enumerator of the
            ' underlying collection.
            Return New ProcessStopTraceEnumerator(ObjectCollection.GetEnumerator())
        End Function

        ''' <summary>
        ''' ObjectCollection.CopyTo first fills the array with raw ManagementObjects, and then the
        ''' loop replaces each slot with a wrapper. For index 2 and Count 3, slots 2, 3 and 4 are
        ''' overwritten, and slots before index stay untouched.
        ''' </summary>
        Public Overloads Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Dim last As Integer = index + ObjectCollection.Count
            Do While (i < last)
                array.SetValue(New ProcessStopTrace(CType(array.GetValue(i), ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub

        Public Overloads ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Count = ObjectCollection.Count
            End Get
        End Property
        Public Overloads ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                IsSynchronized = ObjectCollection.IsSynchronized
            End Get
        End Property
        Public Overloads ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                SyncRoot = Me
            End Get
        End Property
        ''' <summary>
        ''' Forwards MoveNext and Reset unchanged and converts only at Current, so iteration order
        ''' and length match the underlying results.
        ''' </summary>
        Public Class ProcessStopTraceEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                MoveNext = ObjectEnumerator.MoveNext()
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Each read of Current builds a new wrapper, so two reads at the same position
                    ' return distinct ProcessStopTrace objects over the same ManagementObject.
                    Current = New ProcessStopTrace(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property
        End Class

    End Class
#End Region

#Region "Helper classes"
    ''' <summary>
    ''' Hands every TypeConverter call to the default converter for the property's own type, except
    ''' ConvertTo. TypeDescriptor builds it through the constructor that takes that Type.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()
            ' For a UInt32 property this is the standard UInt32 converter, so parsing and
            ' formatting follow its rules.
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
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
            ' When a context is supplied and the property's ShouldSerialize method reports the
            ' value as missing, it returns an empty string instead of the getter's 0. For example,
            ' a null SessionID displays blank rather than "0".
            If ((Not (context) Is Nothing) AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Reads the object's WMI system properties, whose names start with a double underscore;
    ''' ExpandableObjectConverter lets a property grid open it as a nested list.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> Public ReadOnly Property GENUS() As Integer
            Get
                ' CType turns an absent __GENUS into 0 rather than throwing.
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
                ' The cast requires the stored value to be a string array; an absent value gives
                ' Nothing.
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

#End Region

End Class
