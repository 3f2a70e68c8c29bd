' Wraps instances of the WMI class Win32_VolumeChangeEvent in the root\CimV2 namespace as a
' designer-friendly Component with typed properties. Every property read and write goes through
' curObj, which points either at a bound ManagementObject (PrivateLateBoundObject) or, after the
' ManagementBaseObject constructor, at an embedded object flagged by isEmbedded. Settable
' properties write to curObj and are saved with Put only when the object is bound and AutoCommit
' is on; otherwise CommitObject saves them. Shared GetInstances overloads query WMI, using
' StaticScope or a fresh root\CimV2 scope when no scope is passed, and wrap results in
' VolumeChangeEventCollection, whose enumerator builds one VolumeChangeEvent per item.
' Constructors and the Path setter verify the class through CheckIfProperClass, which also accepts
' subclasses via __DERIVATION.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom


''' <summary>
''' Has three construction modes: from a scope and path (binds a new ManagementObject), from an
''' existing ManagementObject, or from a ManagementBaseObject treated as embedded, in which case
''' Scope and Path read as Nothing and property writes are never committed.
''' </summary>
Public Class VolumeChangeEvent
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Built in every constructor around the same object curObj refers to, so SystemProperties
    ''' reads the system properties of whatever this wrapper holds.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Set only by the bound constructors and stays Nothing for embedded instances, which is why
    ''' the Scope, Path, setter and commit code check isEmbedded before touching it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    ''' <summary>
    ''' Defaults to True, so each property setter and Reset method calls Put immediately on a bound
    ''' object; set it to False to batch several changes and save them with one CommitObject call.
    ''' </summary>
    Private AutoCommitProp As Boolean = True

    ''' <summary>
    ''' Holds the object passed to the ManagementBaseObject constructor; the rest of the class
    ''' reaches it only through curObj.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject

    ''' <summary>
    ''' The single source for all WMI property reads and writes, pointing at either
    ''' PrivateLateBoundObject or embeddedObj depending on the constructor used.
    ''' </summary>
    Private curObj As ManagementBaseObject

    ''' <summary>
    ''' True only after the ManagementBaseObject constructor; it switches off Scope, Path and every
    ''' Put.
    ''' </summary>
    Private isEmbedded As Boolean = False

    ''' <summary>
    ''' With every argument Nothing the class check is skipped, because it runs only when a path is
    ''' supplied.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' These convenience overloads forward to the three-argument constructor, filling the missing
    ''' scope or options with Nothing.
    ''' </summary>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' The class check runs only when a path is given. During construction curObj is still Nothing,
    ''' so ManagementClassName yields the fixed Win32_VolumeChangeEvent; a path whose ClassName is
    ''' win32_volumechangeevent passes by case-insensitive match without fetching anything, while
    ''' any other class name makes CheckIfProperClass fetch the object to inspect its __CLASS and
    ''' __DERIVATION.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        If (Not path Is Nothing) Then
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Unlike the path constructor, the class check always runs here, reading __CLASS and, when
    ''' that differs, __DERIVATION from the given object.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        If (CheckIfProperClass(CType(theObject, ManagementBaseObject)) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Overload resolution picks this constructor only when the argument's static type is
    ''' ManagementBaseObject; a variable typed ManagementObject goes to the bound constructor above
    ''' instead.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

#Region "ManagementSystemProperties"

    ''' <summary>
    ''' Read-only view of the double-underscore system properties of one WMI object; each getter
    ''' indexes the object by name and converts the result, and ExpandableObjectConverter lets a
    ''' property grid expand it into these fields.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' A null value converts to 0 under VB's CType rules rather than throwing.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' CheckIfProperClass scans this same __DERIVATION value so that subclass instances
                ' are accepted.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class

#End Region

#Region "Property Mapping for System Properties"

    ''' <summary>
    ''' Hidden from designer serialization because its content is derived entirely from the wrapped
    ''' object.
    ''' </summary>
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

''' <summary>
''' Returns curObj, so for an embedded instance this is the embedded object rather than
''' PrivateLateBoundObject.
''' </summary>
<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property LateBoundObject() As ManagementBaseObject
  Get
    Return curObj
  End Get
End Property

''' <summary>
''' An embedded object has no scope of its own here: the getter returns Nothing and the setter
''' ignores the value.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
<Browsable(True)> _
Public Property Scope() As ManagementScope
  Get
    If isEmbedded = False Then
      Return PrivateLateBoundObject.Scope
    End If
    Return Nothing
  End Get
  Set(ByVal Value As ManagementScope)
    If isEmbedded = False Then
      PrivateLateBoundObject.Scope = Value
    End If
  End Set
End Property

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public Property AutoCommit() As Boolean
  Get
    Return AutoCommitProp
  End Get
  Set(ByVal Value As Boolean)
    AutoCommitProp = Value
  End Set
End Property

''' <summary>
''' The setter validates with no scope or options, so a path naming a different class is fetched
''' from the default scope to read its class and derivation before being accepted or rejected with
''' ArgumentException; for embedded objects the setter does nothing.
''' </summary>
<Browsable(True)> _
Public Property Path() As ManagementPath
  Get
    If isEmbedded = False Then
      Return PrivateLateBoundObject.Path
    End If
    Return Nothing
  End Get
  Set(ByVal Value As ManagementPath)
    If (isEmbedded = False) Then
      If CheckIfProperClass(Nothing, Value, Nothing) <> True Then
        Throw New ArgumentException("Class name does not match.")
      End If
      PrivateLateBoundObject.Path = Value
    End If
  End Set
End Property

''' <summary>
''' Backed by a shared field: when set, GetInstances uses it wherever no scope argument is passed,
''' and CreateInstance always uses it instead of a fresh root\CimV2 scope.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
<Browsable(True)> _
Public Shared Property StaticScope() As ManagementScope
  Get
    Return statMgmtScope
  End Get
  Set(ByVal Value As ManagementScope)
    statMgmtScope = Value
  End Set
End Property

#End Region

#Region "Property Mapping for WMI Properties"

''' <summary>
''' Returns Nothing when unset; unlike the value-type properties it needs no Is...Null companion
''' because a String can hold Nothing.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
<Browsable(True)> _
<Description("The DriveName property contains the drive name (letter) from the volume that has been added or removed from the system.")> _
Public ReadOnly Property DriveName() As String
  Get
        Return CType(curObj("DriveName"), String)
  End Get
End Property

''' <summary>
''' Needed because EventType maps a null WMI value to 0, which cannot be told apart from a stored
''' INVALID_ENUM_VALUE.
''' </summary>
<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property IsEventTypeNull() As Boolean
  Get
    If curObj("EventType") Is Nothing Then
      Return True
    End If
    Return False
  End Get
End Property

''' <summary>
''' Convert.ToInt32 accepts whatever integral type WMI boxes; for example a stored 3 becomes
''' Device_Removal, and a null returns INVALID_ENUM_VALUE.
''' </summary>
<Browsable(True)> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
<Description("The EventType property indicates what type of device change notification event has occurred.")> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property EventType() As EventTypeValues
  Get
    If curObj("EventType") Is Nothing Then
      Return CType(0, EventTypeValues)
    End If
    Return CType(System.Convert.ToInt32(curObj("EventType")), EventTypeValues)
  End Get
End Property

''' <summary>
''' The setter writes to curObj first; only a bound object with AutoCommit on is saved with Put at
''' once, while an embedded object keeps the change in memory.
''' </summary>
<Browsable(True)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public Property SECURITY_DESCRIPTOR() As Byte()
  Get
      Return CType(curObj("SECURITY_DESCRIPTOR"), Byte())
  End Get
  Set(ByVal Value As Byte())
    curObj("SECURITY_DESCRIPTOR") = Value
    If (isEmbedded = False) Then
      If (AutoCommitProp = True) Then
        PrivateLateBoundObject.Put()
      End If
    End If
  End Set
End Property

''' <summary>
''' Lets callers and ShouldSerializeTIME_CREATED tell a null value from a stored 0, since the getter
''' returns 0 for both.
''' </summary>
<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property IsTIME_CREATEDNull() As Boolean
  Get
    If curObj("TIME_CREATED") Is Nothing Then
      Return True
    End If
    Return False
  End Get
End Property

''' <summary>
''' A null value reads as 0; otherwise DirectCast requires the boxed value to be exactly a ULong and
''' throws InvalidCastException for any other boxed type. Writes follow the same Put rule as
''' SECURITY_DESCRIPTOR.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
<Browsable(True)> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
Public Property TIME_CREATED() As ULong
  Get
    If curObj("TIME_CREATED") Is Nothing Then
      Return System.Convert.ToUInt64(0)
    End If
    Return DirectCast(curObj("TIME_CREATED"), ULong)
  End Get
  Set(ByVal Value As ULong)
    curObj("TIME_CREATED") = Value
    If (isEmbedded = False) Then
      If (AutoCommitProp = True) Then
        PrivateLateBoundObject.Put()
      End If
    End If
  End Set
End Property

#End Region

#Region "Class Checking Functions"

''' <summary>
''' The fast path accepts a path whose ClassName equals ManagementClassName case-insensitively under
''' the invariant culture, without contacting WMI; for example Win32_VolumeChangeEvent against
''' win32_volumechangeevent compares equal. Any other path, including one with no class name, is
''' bound as a ManagementObject and judged by the object overload below.
''' </summary>
Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
  If ((Not path Is Nothing) _
     AndAlso (String.Compare(path.ClassName, ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
    Return True
  End If
  Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
End Function

''' <summary>
''' Accepts the object when its own __CLASS matches, or when the class name appears anywhere in its
''' __DERIVATION list, so instances of subclasses pass too; for a subclass, __CLASS differs but the
''' loop returns True at the element holding Win32_VolumeChangeEvent.
''' </summary>
Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
  If ((Not theObj Is Nothing) _
     AndAlso (String.Compare(CType(theObj("__CLASS"), String), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
    Return True
  End If
  ' A missing derivation array means there are no ancestors to check, so the result is False.
  Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
  If (Not parentClasses Is Nothing) Then
    Dim count As Integer = 0
    For count = 0 To parentClasses.Length - 1
      If (String.Compare(CType(parentClasses.GetValue(count), String), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
        Return True
      End If
    Next
  End If
  Return False
End Function

#End Region

#Region "ShouldSerialize and Reset functions for properties that are not of value type"

''' <summary>
''' The component model finds ShouldSerialize and Reset methods by name through reflection; this one
''' reports a value only when WMI holds one, and WMIValueTypeConverter.ConvertTo relies on it to
''' show a null EventType as blank.
''' </summary>
Private Function ShouldSerializeEventType() As Boolean
  If IsEventTypeNull = False Then
    Return True
  End If
  Return False
End Function

''' <summary>
''' Clears the value to null and commits it under the same isEmbedded and AutoCommit rules as the
''' setter.
''' </summary>
Private Sub ResetSECURITY_DESCRIPTOR()
  curObj("SECURITY_DESCRIPTOR") = Nothing
  If (isEmbedded = False) Then
    If (AutoCommitProp = True) Then
      PrivateLateBoundObject.Put()
    End If
  End If
End Sub

''' <summary>
''' Reports a value only when TIME_CREATED is not null, so a property grid can tell an unset time
''' from a stored 0.
''' </summary>
Private Function ShouldSerializeTIME_CREATED() As Boolean
  If IsTIME_CREATEDNull = False Then
    Return True
  End If
  Return False
End Function

''' <summary>
''' Clears TIME_CREATED to null, committing like the setter does.
''' </summary>
Private Sub ResetTIME_CREATED()
  curObj("TIME_CREATED") = Nothing
  If (isEmbedded = False) Then
    If (AutoCommitProp = True) Then
      PrivateLateBoundObject.Put()
    End If
  End If
End Sub

#End Region

#Region "Method to Commit object"

''' <summary>
''' The explicit save path when AutoCommit is False; it does nothing for embedded objects, which
''' have no bound ManagementObject to Put.
''' </summary>
<Browsable(True)> _
Public Sub CommitObject()
  If (isEmbedded = False) Then
    PrivateLateBoundObject.Put()
  End If
End Sub

#End Region


    ' The enumeration values below indicate what type of device change notification event
    ' has occurred.
    Public Enum EventTypeValues
        Configuration_Changed = 1
        Device_Arrival = 2
        Device_Removal = 3
        Docking = 4
        ''' <summary>
        ''' This is the value EventType returns when the WMI value is null.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum

''.................................
'' IMPLEMENTING CHILD OBJECT BELOW
''.................................


Public Class WMIValueTypeConverter
  Inherits System.ComponentModel.TypeConverter

  ''' <summary>
  ''' The stock converter for the property's own type; every override delegates to it except the
  ''' empty-value case in ConvertTo.
  ''' </summary>
  Private baseConverter As System.ComponentModel.TypeConverter

  ''' <summary>
  ''' When the component model instantiates a converter from the TypeConverter attribute it passes
  ''' the property type to this constructor, for example ULong for TIME_CREATED, so the wrapper
  ''' behaves like that type's converter.
  ''' </summary>
  Public Sub New(ByVal baseType As Type)
    MyBase.New()
    baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
  End Sub

  Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As Type) As Boolean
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

  ''' <summary>
  ''' When the property's ShouldSerialize method reports no value, meaning the WMI value is null,
  ''' this shows an empty string instead of the 0 the getter returns; for example a null
  ''' TIME_CREATED displays blank rather than 0. Without a context, conversion is delegated
  ''' unchanged.
  ''' </summary>
  Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
    If ((Not context Is Nothing) _
          AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
      Return ""
    End If
    Return baseConverter.ConvertTo(context, culture, value, destinationType)
  End Function
End Class

' Enumerator implementation for enumerating instances of the class.
Public Class VolumeChangeEventCollection
  Implements ICollection

  ''' <summary>
  ''' The raw query result; items are wrapped as VolumeChangeEvent only when copied or enumerated.
  ''' </summary>
  Private ObjectCollection As ManagementObjectCollection

  Public Sub New(ByVal objCollection As ManagementObjectCollection)
    MyBase.New()
    ObjectCollection = objCollection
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

  ''' <summary>
  ''' Returns this wrapper itself, not the inner collection's SyncRoot.
  ''' </summary>
  Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
    Get
      Return Me
    End Get
  End Property

  ''' <summary>
  ''' Copies the raw ManagementObjects first, then replaces each slot from index onward with a
  ''' VolumeChangeEvent wrapping it, so the target array must accept both element types, such as an
  ''' Object array. For example index 2 with a Count of 3 rewrites slots 2, 3 and 4.
  ''' </summary>
  Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
    ObjectCollection.CopyTo(array, index)
    Dim nCtr As Integer
    For nCtr = index To index + ObjectCollection.Count - 1
      array.SetValue(New VolumeChangeEvent(CType(array.GetValue(nCtr), ManagementObject)), nCtr)
    Next
  End Sub

  ''' <summary>
  ''' Each enumeration wraps a fresh enumerator of the underlying collection.
  ''' </summary>
  Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
    Return New VolumeChangeEventEnumerator(ObjectCollection.GetEnumerator())
  End Function

  ''' <summary>
  ''' Wraps lazily: every read of Current builds a new VolumeChangeEvent, so two reads at the same
  ''' position yield distinct wrapper objects.
  ''' </summary>
  Public Class VolumeChangeEventEnumerator
    Implements IEnumerator

    Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

    Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
      MyBase.New()
      ObjectEnumerator = objEnum
    End Sub

    Public ReadOnly Property Current() As Object Implements IEnumerator.Current
      Get
        ' The wrapping constructor runs the class check, so an item that is neither
        ' Win32_VolumeChangeEvent nor a subclass raises ArgumentException here.
        Return New VolumeChangeEvent(CType(ObjectEnumerator.Current, ManagementObject))
      End Get
    End Property

    Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
      Return ObjectEnumerator.MoveNext()
    End Function

    Public Sub Reset() Implements IEnumerator.Reset
      ObjectEnumerator.Reset()
    End Sub
  End Class
End Class

''' <summary>
''' Used by CreateInstance; the other members write the same namespace as a literal.
''' </summary>
Private Shared CreatedWmiNamespace As String = "root\CimV2"
''' <summary>
''' Fallback class name for ManagementClassName and the class CreateInstance builds its instance
''' from.
''' </summary>
Private Shared CreatedClassName As String = "Win32_VolumeChangeEvent"

''' <summary>
''' Backing field of StaticScope; Nothing makes each call build its own root\CimV2 scope.
''' </summary>
Private Shared statMgmtScope As ManagementScope = Nothing

<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
<Browsable(True)> _
Public ReadOnly Property OriginatingNamespace() As String
  Get
    Return "root\CimV2"
  End Get
End Property

''' <summary>
''' Prefers the wrapped object's actual __CLASS, so for a subclass instance this returns the
''' subclass name; it falls back to CreatedClassName when there is no object, no class path, or an
''' empty __CLASS. CheckIfProperClass compares against this value.
''' </summary>
<Browsable(True)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property ManagementClassName() As String
  Get
    Dim strRet As String = CreatedClassName
    If Not curObj Is Nothing Then
      If Not curObj.ClassPath Is Nothing Then
        strRet = CType(curObj("__CLASS"), String)
        If ((strRet Is Nothing) _
           OrElse (strRet = String.Empty)) Then
          strRet = CreatedClassName
        End If
      End If
    End If
    Return strRet
  End Get
End Property

''' <summary>
''' Joins namespace and class with a colon, the WMI class path form.
''' </summary>
Private Shared Function ConstructPath() As String
  Return "root\CimV2:Win32_VolumeChangeEvent"
End Function

''' <summary>
''' The overloads without a scope or options pass Nothing, which the full overloads resolve to
''' StaticScope or a new root\CimV2 scope.
''' </summary>
Public Shared Function GetInstances() As VolumeChangeEventCollection
  Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
End Function

Public Shared Function GetInstances(ByVal condition As String) As VolumeChangeEventCollection
  Return GetInstances(Nothing, condition, Nothing)
End Function

Public Shared Function GetInstances(ByVal selectedProperties() As String) As VolumeChangeEventCollection
  Return GetInstances(Nothing, Nothing, selectedProperties)
End Function

Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As VolumeChangeEventCollection
  Return GetInstances(Nothing, condition, selectedProperties)
End Function

''' <summary>
''' Enumerates all instances through ManagementClass.GetInstances; options passed in are used as
''' given, while the default options set EnsureLocatable so each returned object carries a path
''' usable for later Put or Delete.
''' </summary>
Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As VolumeChangeEventCollection
  If (mgmtScope Is Nothing) Then
    If (statMgmtScope Is Nothing) Then
      mgmtScope = New ManagementScope
      mgmtScope.Path.NamespacePath = "root\CimV2"
    Else
      mgmtScope = statMgmtScope
    End If
  End If
  Dim pathObj As New ManagementPath
  pathObj.ClassName = "Win32_VolumeChangeEvent"
  pathObj.NamespacePath = "root\CimV2"
  Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
  If enumOptions Is Nothing Then
    enumOptions = New EnumerationOptions
    enumOptions.EnsureLocatable = True
  End If
  Return New VolumeChangeEventCollection(clsObject.GetInstances(enumOptions))
End Function

Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As VolumeChangeEventCollection
  Return GetInstances(mgmtScope, condition, Nothing)
End Function

Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As VolumeChangeEventCollection
  Return GetInstances(mgmtScope, Nothing, selectedProperties)
End Function

''' <summary>
''' Builds a WQL SELECT from the class, the optional WHERE condition and the optional property list,
''' where Nothing means no filter and all properties; for example the condition DriveName = 'E:'
''' restricts results to that drive. Unlike the other full overload, options here are always fresh
''' with EnsureLocatable set.
''' </summary>
Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As VolumeChangeEventCollection
  If (mgmtScope Is Nothing) Then
    If (statMgmtScope Is Nothing) Then
      mgmtScope = New ManagementScope
      mgmtScope.Path.NamespacePath = "root\CimV2"
    Else
      mgmtScope = statMgmtScope
    End If
  End If
  Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_VolumeChangeEvent", condition, selectedProperties))
  Dim enumOptions As New EnumerationOptions
  enumOptions.EnsureLocatable = True
  ObjectSearcher.Options = enumOptions
  Return New VolumeChangeEventCollection(ObjectSearcher.Get())
End Function

''' <summary>
''' Spawns a new, unsaved instance from the class definition and wraps it through the
''' ManagementObject constructor; nothing reaches WMI until a setter commits or CommitObject calls
''' Put.
''' </summary>
<Browsable(True)> _
Public Shared Function CreateInstance() As VolumeChangeEvent
  Dim mgmtScope As ManagementScope = Nothing
  If (statMgmtScope Is Nothing) Then
    mgmtScope = New ManagementScope
    mgmtScope.Path.NamespacePath = CreatedWmiNamespace
  Else
    mgmtScope = statMgmtScope
  End If
  Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim clsWMIClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
  Return New VolumeChangeEvent(clsWMIClass.CreateInstance())
End Function

''' <summary>
''' Removes the bound instance from WMI through ManagementObject.Delete.
''' </summary>
<Browsable(True)> _
Public Sub Delete()
  PrivateLateBoundObject.Delete()
End Sub

End Class
