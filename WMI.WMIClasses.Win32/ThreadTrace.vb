' Wraps one Win32_ThreadTrace object from the root\CimV2 WMI namespace in a typed component. The
' wrapped object is either a live ManagementObject that can be saved back to WMI, or an embedded
' ManagementBaseObject that is only read and edited in memory. Every property reads and writes
' through curObj, which points at whichever object the constructor received. Saving, deleting,
' Scope and Path go through PrivateLateBoundObject, and the isEmbedded flag makes them skip or
' return Nothing for embedded objects. Shared GetInstances and CreateInstance pick a scope in a
' fixed order: the argument, then the shared StaticScope, then a new root\CimV2 scope. The nested
' collection wraps raw results one by one, and a nested type converter and system-properties view
' serve designers and property grids.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports System.Globalization
Imports System.Configuration.Assemblies

'''<summary>
'''The Win32_ThreadTrace WMI class represents the details of a thread trace event.
'''</summary>
Public Class ThreadTrace
    Inherits System.ComponentModel.Component

    '''<summary>
    ''' Private property to expose the WMI class system properties.
    '''</summary>
    Private PrivateSystemProperties As ManagementSystemProperties


    '''<summary>
    ''' This property contains the current projection of the WMI object.
    '''</summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject

    '''<summary>
    ''' Property to hold the WMI namespace of the class
    '''</summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    '''<summary>
    ''' Property to hold the name of the WMI class created
    '''</summary>
    Private Shared CreatedClassName As String = "Win32_ThreadTrace"

    '''<summary>
    ''' Private variable to hold the embedded property representing the instance
    '''</summary>
    Private embeddedObj As System.Management.ManagementBaseObject

    '''<summary>
    ''' Track the current instance of the projection.
    '''</summary>
    Private curObj As System.Management.ManagementBaseObject

    '''<summary>
    ''' Flag indicating if the object is an embedded object.
    '''</summary>
    Private isEmbedded As Boolean = False

    '''<summary>
    ''' The address space to operate in.
    '''</summary>
    Private Shared statMgmtScope As ManagementScope = Nothing


    '''<summary>
    ''' Default projection constructor
    '''</summary>
    Public Sub New()
        ' Every convenience constructor funnels into the three-argument one, so the class check
        ' and field setup happen in one place; with no path, the ManagementObject is created
        ' unbound.
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    '''<summary>
    ''' Construction given an explicit path and initialization options
    '''</summary>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub

    '''<summary>
    ''' Construction with an explicit namespace and path
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    '''<summary>
    ''' Construction given an explicit path
    '''</summary>
    Public Sub New(ByVal path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    '''<summary>
    ''' Construction given a new WMI object path and an explicit namespace
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' The class check runs only when a path is given. At this point curObj is still Nothing,
        ' so ManagementClassName falls back to Win32_ThreadTrace as the expected name.
        If ((Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' The object is created only after the check passes, so a mismatched path throws before
        ' any field is set.
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj and PrivateLateBoundObject now refer to the same object, which is what lets
        ' setters edit curObj and save through PrivateLateBoundObject.Put.
        Me.curObj = PrivateLateBoundObject
    End Sub

    '''<summary>
    ''' Construction given an existing WMI instance projection
    '''</summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        ' An existing object is accepted when its __CLASS, or any name in its __DERIVATION,
        ' matches the expected class name ignoring case, so instances of derived classes are
        ' wrapped too.
        If CheckIfProperClass(theObject) = True Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<summary>
    ''' Construction given an embedded projection
    '''</summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            ' PrivateLateBoundObject stays Nothing for embedded objects; the isEmbedded flag set
            ' below is what keeps Put, Scope and Path away from it.
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub


    '''<summary>
    ''' Defines namespace attribution
    '''</summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed string, independent of StaticScope or the scope the object was actually
            ' fetched from.
            Return "root\CimV2"
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Returns the wrapped object's __CLASS when it has a class path and a non-empty class
            ' name, otherwise the fixed name. For a derived-class instance this yields the derived
            ' name, and later class checks, such as the Path setter's, compare against that name.
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    Dim strRet As String = CType(Me.curObj("__CLASS"), String)
                    If ((Not (strRet) Is Nothing) _
                                AndAlso (Not (strRet) = String.Empty)) Then
                        Return strRet
                    End If
                End If
            End If
            Return CreatedClassName
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' The ManagementSystemProperties instance built in the constructor, reading from the
            ' same object curObj holds.
            Return Me.PrivateSystemProperties
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Exposes curObj, so for embedded wrappers this is the embedded object rather than
            ' PrivateLateBoundObject.
            Return curObj
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects have no scope here: the getter returns Nothing and the setter
            ' ignores assignments.
            If Me.isEmbedded = False Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementScope)
            If Me.isEmbedded = False Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            ' When True, the default, every property setter and Reset method calls Put at once.
            ' Set it to False to batch several changes and save them with a single CommitObject.
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = value
        End Set
    End Property
    '''<summary>
    ''' Automatically commit changes when a property value is changed
    '''</summary>
    Private AutoCommitProp As Boolean = True

    <Browsable(True)> _
    Public Property Path() As ManagementPath
        Get
            ' Embedded wrappers report no path, and assigning one to them has no effect.
            If Me.isEmbedded = False Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementPath)
            If Me.isEmbedded = False Then
                ' If the new path's class name differs from the expected one, CheckIfProperClass
                ' reads the class of the object at that path, with no scope or options. A mismatch
                ' throws before the live object is rebound.
                If Not CheckIfProperClass(Nothing, Value, Nothing) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Shared by every ThreadTrace in the process; once set, GetInstances and
            ' CreateInstance use it whenever no scope argument is passed.
            Return statMgmtScope
        End Get
        Set(ByVal Value As ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsProcessIDNull() As Boolean
        Get
            ' Tells a missing ProcessID apart from a real zero, because the ProcessID getter
            ' returns 0 in both cases.
            If (Me.curObj("ProcessID") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The ProcessID property contains the process identifier of the process to which the thread belongs."), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ProcessID() As UInt32
        Get
            ' A null WMI value is mapped to 0; callers that must tell the cases apart check
            ' IsProcessIDNull first.
            If (Me.curObj("ProcessID") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' Otherwise the boxed WMI value is cast to UInt32.
                Return CType(Me.curObj("ProcessID"), UInt32)
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SECURITY_DESCRIPTOR() As Byte()
        Get
            ' Returned straight from the WMI object, so Nothing comes back when the property is
            ' unset.
            Return CType(Me.curObj("SECURITY_DESCRIPTOR"), Byte())
        End Get
        Set(ByVal Value As Byte())
            ' The value lands on curObj first and reaches WMI only when Put runs. For an embedded
            ' object, or with AutoCommit off, it stays in memory.
            Me.curObj("SECURITY_DESCRIPTOR") = value
            If ((Not (Me.isEmbedded) _
                        AndAlso Me.AutoCommitProp) = True) Then
                Me.PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsThreadIDNull() As Boolean
        Get
            ' Same null test as IsProcessIDNull, for ThreadID.
            If (Me.curObj("ThreadID") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The ThreadID property contains the thread identifier of the thread involved in the event."), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ThreadID() As UInt32
        Get
            ' A null ThreadID reads as 0, just as ProcessID does; IsThreadIDNull separates the two
            ' cases.
            If (Me.curObj("ThreadID") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(Me.curObj("ThreadID"), UInt32)
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTIME_CREATEDNull() As Boolean
        Get
            ' Lets callers and ShouldSerializeTIME_CREATED tell an unset TIME_CREATED from a
            ' stored 0.
            If (Me.curObj("TIME_CREATED") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public Property TIME_CREATED() As UInt64
        Get
            ' A null value maps to 0; otherwise the boxed value is cast to UInt64.
            If (Me.curObj("TIME_CREATED") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(Me.curObj("TIME_CREATED"), UInt64)
            End If
        End Get
        Set(ByVal Value As UInt64)
            ' Same save rule as SECURITY_DESCRIPTOR: stored on curObj, then written by Put only
            ' for a live object with AutoCommit on.
            Me.curObj("TIME_CREATED") = value
            If ((Not (Me.isEmbedded) _
                        AndAlso Me.AutoCommitProp) = True) Then
                Me.PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' Fast path: a path whose ClassName equals the expected name, ignoring case, is accepted
        ' without contacting WMI. For example, ClassName "win32_threadtrace" matches
        ' "Win32_ThreadTrace".
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        End If

        ' Otherwise the object at the path is bound, and the overload below judges it by its
        ' __CLASS and __DERIVATION.
        Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
    End Function

    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' Direct match on __CLASS, compared case-insensitively with the invariant culture.
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' __DERIVATION lists the object's ancestor classes; they are compared in order, and
            ' the first match returns True.
            Dim parents As Array = CType(theObj("__DERIVATION"), Array)
            Dim ParentRef As String
            If ((Not (parents) Is Nothing) _
                        AndAlso parents.Length > 0) Then
                Dim Ctr As Integer = 0
                ' Example: an object whose __CLASS differs but whose __DERIVATION holds
                ' Win32_ThreadTrace at index 1 fails at Ctr 0 and returns True at Ctr 1. A missing
                ' or empty list skips the loop and yields False.
                While (Ctr < parents.Length)
                    ParentRef = CType(parents.GetValue(Ctr), String)
                    If (String.Compare(ParentRef, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    Ctr = (Ctr + 1)
                End While
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' Uses the component-model ShouldSerialize naming pattern, so designers and
    ''' WMIValueTypeConverter treat a null ProcessID as having no value.
    ''' </summary>
    Private Function ShouldSerializeProcessID() As Boolean
        If (Me.IsProcessIDNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Uses the component-model Reset naming pattern. The property is cleared to Nothing and saved
    ''' under the same isEmbedded and AutoCommit rule as the setter.
    ''' </summary>
    Private Sub ResetSECURITY_DESCRIPTOR()
        Me.curObj("SECURITY_DESCRIPTOR") = Nothing
        If ((Not (Me.isEmbedded) _
                    AndAlso Me.AutoCommitProp) = True) Then
            Me.PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' ThreadID counterpart of ShouldSerializeProcessID.
    ''' </summary>
    Private Function ShouldSerializeThreadID() As Boolean
        If (Me.IsThreadIDNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reports TIME_CREATED as serializable only when WMI holds a value for it.
    ''' </summary>
    Private Function ShouldSerializeTIME_CREATED() As Boolean
        If (Me.IsTIME_CREATEDNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Sub ResetTIME_CREATED()
        ' After this, IsTIME_CREATEDNull becomes True and the getter returns 0.
        Me.curObj("TIME_CREATED") = Nothing
        If ((Not (Me.isEmbedded) _
                    AndAlso Me.AutoCommitProp) = True) Then
            Me.PrivateLateBoundObject.Put()
        End If
    End Sub

    <Browsable(True)> _
    Public Sub CommitObject()
        ' Explicit save for use when AutoCommit is False; for embedded wrappers there is no live
        ' object, so nothing happens.
        If (Me.isEmbedded = False) Then
            Me.PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared Function ConstructPath() As String
        ' Namespace and class joined in WMI's namespace:class path form.
        Return "root\CimV2:Win32_ThreadTrace"
    End Function

    '''<summary>
    ''' Returns a collection of all the WMI object instances.
    '''</summary>
    Public Shared Function GetInstances() As ThreadTraceCollection
        ' The CType casts pick the scope-and-options overload rather than another two-argument
        ' overload, which a bare Nothing could not tell apart.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As ThreadTraceCollection
        ' The condition and property-list overloads all end in the three-argument query version,
        ' with no explicit scope.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ThreadTraceCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ThreadTraceCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As ThreadTraceCollection
        ' Scope resolution order: the argument, then StaticScope, then a new scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath
        pathObj.ClassName = "Win32_ThreadTrace"
        pathObj.NamespacePath = "root\CimV2"
        ' Instances are enumerated through ManagementClass rather than a query, so no condition or
        ' property filter applies.
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' The default options ask for locatable results, so each returned object carries a path.
        ' Options passed in by the caller are used unchanged.
        If enumOptions Is Nothing Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        ' The raw collection is only wrapped here; ThreadTrace objects are built later, as the
        ' collection is enumerated or copied.
        Return New ThreadTraceCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As ThreadTraceCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As ThreadTraceCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ThreadTraceCollection
        ' Same scope fallback as the enumeration overload.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds the query from the class name and the optional condition and property
        ' list. For example, condition "ThreadID = 4" with no property list selects every property
        ' of the matching objects, and a Nothing condition selects all instances.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ThreadTrace", condition, selectedProperties))
        Dim enumOptions As New EnumerationOptions
        ' Unlike the enumeration overload, these options are always set here, so query results are
        ' always locatable.
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New ThreadTraceCollection(ObjectSearcher.Get())
    End Function

    '''<summary>
    ''' Creates a new instance of the WMI class.
    '''</summary>
    <Browsable(True)> _
    Public Shared Function CreateInstance() As ThreadTrace
        Dim mgmtScope As ManagementScope = Nothing
        ' Same scope fallback as GetInstances, without an explicit argument.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' The path holds only the class name; the namespace comes from the scope.
        Dim pathObj As New ManagementPath(CreatedClassName)
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' ManagementClass.CreateInstance yields an unsaved object. It reaches WMI only when Put
        ' runs, either from a setter with AutoCommit on or from CommitObject.
        Return New ThreadTrace(clsObject.CreateInstance())
    End Function

    '''<summary>
    ''' Delete the current instance of the WMI class.
    '''</summary>
    <Browsable(True)> _
    Public Sub Delete()
        ' Deletes, in WMI, the object PrivateLateBoundObject is bound to.
        Me.PrivateLateBoundObject.Delete()
    End Sub

    '''<summary>
    ''' Collection of the instances of the class.
    '''</summary>
    Public Class ThreadTraceCollection
        Implements ICollection

        ''' <summary>
        ''' Holds the raw WMI results; each element is wrapped into a ThreadTrace only when it is
        ''' accessed.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            Me.ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Delegates to the raw collection, so the count is that of the underlying WMI
                ' results.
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
                ' Returns the wrapper itself as the lock object, not the inner collection's
                ' SyncRoot.
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' The array first receives the raw ManagementObjects, then each copied slot is replaced by a
        ''' ThreadTrace wrapper. Its element type must therefore accept both, for example
        ''' Object().
        ''' </summary>
        Public Sub CopyTo(ByVal [array] As Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' The raw objects are copied first, so the loop below can read each slot back as a
            ' ManagementObject and overwrite it with its wrapper. The slots covered run from index
            ' through index + Count - 1.
            Me.ObjectCollection.CopyTo([array], index)
            Dim nCtr As Integer
            For nCtr = index To index + Me.ObjectCollection.Count - 1 Step (nCtr + 1)
                [array].SetValue(New ThreadTrace(CType([array].GetValue(nCtr), ManagementObject)), nCtr)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Each call gets a fresh enumerator over the raw collection, wrapped so that Current
            ' yields ThreadTrace objects.
            Return New ThreadTraceEnumerator(Me.ObjectCollection.GetEnumerator())
        End Function

        '''<summary>
        ''' Enumerator implementation for enumerating instances of the class.
        '''</summary>
        Public Class ThreadTraceEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new ThreadTrace is built on every read of Current, so two reads at one
                    ' position give two distinct wrappers of the same ManagementObject.
                    Return New ThreadTrace(CType(Me.ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Advancing and resetting go straight to the raw enumerator; no wrapper state is
                ' kept between steps.
                Return Me.ObjectEnumerator.MoveNext()
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                Me.ObjectEnumerator.Reset()
            End Sub

        End Class

    End Class

    '''<summary>
    ''' TypeConverter to handle null values for ValueType properties
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            ' The inner converter is the standard one for the property's value type, such as
            ' UInt32 for ProcessID. Every member except ConvertTo forwards to it unchanged.
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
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

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When the property's ShouldSerialize method reports no value, the text shown is empty
            ' instead of the 0 the getter substitutes. For example, a null ThreadID displays blank
            ' rather than "0".
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            ' Values that are set, and calls without a context, convert through the inner
            ' converter.
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

    '''<summary>
    ''' ManagementSystemProperties provides properties for System.Management.ManagementObject.SystemProperties
    '''</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New()
            ' Keeps a reference to the object, not a copy, so every property below reads the
            ' current value of the matching WMI system property.
            Me.PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' __GENUS is cast to Integer on each read.
                Return CType(Me.PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                ' Gives the object's own class name, the same __CLASS value CheckIfProperClass and
                ' ManagementClassName test.
                Return CType(Me.PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION cast to a string array: the same ancestor list CheckIfProperClass
                ' walks when matching derived classes.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PATH() As String
            Get
                ' The full object path; results fetched with EnsureLocatable set carry it.
                Return CType(Me.PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
