' Wraps one instance of the WMI class Win32_SerialPortSetting, which links a serial port path
' (Element) to a configuration path (Setting), as a Component. The constructors either bind a live
' ManagementObject (from a path, from the two key paths, or from a given object) or hold a
' ManagementBaseObject marked as embedded. curObj points at whichever one was used, and every
' property read goes through it. The shared GetInstances and CreateInstance methods pick a scope
' in this order: the argument, then StaticScope, then a new scope on root\CimV2. They return
' wrappers through the nested collection and enumerator, while ManagementSystemProperties exposes
' the double-underscore system properties of the same object.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections

Public Class SerialPortSetting
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Read-only view of the system properties of the object that curObj also points at; every
    ''' constructor sets it.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    ''' <summary>
    ''' Live WMI object for non-embedded wrappers; it stays Nothing when the ManagementBaseObject
    ''' constructor is used, which is why Scope, Path and CommitObject test isEmbedded before
    ''' touching it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject

    ''' <summary>
    ''' Only the AutoCommit property reads or writes this flag; nothing else in the class consults
    ''' it.
    ''' </summary>
    Private AutoCommitProp As Boolean = True

    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor, together with isEmbedded.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject

    ''' <summary>
    ''' The object that every property getter reads from, either PrivateLateBoundObject or
    ''' embeddedObj.
    ''' </summary>
    Private curObj As ManagementBaseObject

    ''' <summary>
    ''' True when the wrapper holds a plain ManagementBaseObject; Scope and Path then return Nothing
    ''' and their setters and CommitObject do nothing.
    ''' </summary>
    Private isEmbedded As Boolean = False

    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ''' <summary>
    ''' Default class name returned by ManagementClassName while no object is available, and the
    ''' class that CreateInstance instantiates.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_SerialPortSetting"

    ''' <summary>
    ''' Shared by every caller in the process; only GetInstances and CreateInstance fall back to it,
    ''' and the constructors ignore it.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing

    ''' <summary>
    ''' With a path of Nothing the class check is skipped, so the result is an unbound
    ''' ManagementObject.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
        ' Builds the key path with ConstructPath, so both key paths must be non-Nothing; the
        ' default scope is then used.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(SerialPortSetting.ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(SerialPortSetting.ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub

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
    ''' Main constructor that the other overloads delegate to. The class check runs only when a path
    ''' is given and throws ArgumentException on a mismatch. While it runs, curObj is still Nothing,
    ''' so ManagementClassName yields the default class name.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        If ((path IsNot Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Accepts the object when its __CLASS or any entry of __DERIVATION matches case-insensitively,
    ''' so instances of derived classes are also accepted.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Because ManagementObject derives from ManagementBaseObject, a typed ManagementObject
    ''' argument binds to the overload above; this one is reached only with a base-typed reference
    ''' and produces an embedded wrapper.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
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

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the default name when there is no object, when the object has no
            ' ClassPath, or when __CLASS is empty or Nothing; otherwise it reports the object's
            ' actual class, which can be a derived one.
            Dim strRet As String = SerialPortSetting.CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"), String)
                    If ((strRet Is Nothing) _
                                Or (strRet = String.Empty)) Then
                        strRet = SerialPortSetting.CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <BrowsableAttribute(True)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded wrappers have no scope of their own, so the getter returns Nothing and the
            ' setter is ignored.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As ManagementScope)
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    <BrowsableAttribute(True)> _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As ManagementPath)
            If (isEmbedded = False) Then
                ' Checks the new path against the default scope rather than the instance's current
                ' one; if the path's class name differs, a temporary ManagementObject is built to
                ' read its __CLASS and __DERIVATION.
                If ((CheckIfProperClass(Nothing, value, (Nothing)) <> True)) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal value As ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <Description("The Element reference represents the Win32_SerialPort containing the properties " & _
        "of a serial port on the computer system.")> _
    Public ReadOnly Property Element() As ManagementPath
        Get
            ' The reference is stored as an object path string and rewrapped in a new
            ' ManagementPath on each read; Nothing means the property has no value.
            If (Not (curObj("Element")) Is Nothing) Then
                Return New ManagementPath(curObj("Element").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <Description("The Setting reference represents the Win32_SerialPortConfiguration containing a con" & _
        "figuration setting for the serial port.")> _
    Public ReadOnly Property Setting() As ManagementPath
        Get
            ' Same pattern as Element: a new ManagementPath on each read, or Nothing when the
            ' value is absent.
            If (Not (curObj("Setting")) Is Nothing) Then
                Return New ManagementPath(curObj("Setting").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fast path: a path such as root\CimV2:Win32_SerialPortSetting.Element="A",Setting="B" has the
    ''' ClassName Win32_SerialPortSetting, which matches without contacting WMI. Any other class
    ''' name falls through to a ManagementObject check, which has to fetch the object to read its
    ''' class and ancestors.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((path IsNot Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' An object whose own class is derived from Win32_SerialPortSetting fails the __CLASS
    ''' comparison but lists the expected name in __DERIVATION, its ancestor chain, so the loop
    ''' accepts it.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Dim parentClasses As Array = CType(theObj("__DERIVATION"), Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim currClass As Integer
                For currClass = 0 To parentClasses.Length - 1
                    If (String.Compare(CType(parentClasses.GetValue(currClass), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next
            End If
        End If
        Return False
    End Function

    <BrowsableAttribute(True)> _
    Public Sub CommitObject()
        ' Put writes the local property values back to WMI; embedded wrappers have nothing to
        ' write to, so the call is skipped.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared Function ConstructPath(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_SerialPortSetting"
        ' Both key paths are inserted through ToString, so neither argument may be Nothing.
        ' For key paths whose text is A and B, the result is
        ' root\CimV2:Win32_SerialPortSetting.Element="A",Setting="B", with any backslash or
        ' double quote in A and B escaped by a backslash.
        strPath = String.Concat(strPath, String.Concat(".Element=", QuoteKey(keyElement.ToString)))
        strPath = String.Concat(strPath, String.Concat(",Setting=", QuoteKey(keySetting.ToString)))
        Return strPath
    End Function

    Private Shared Function QuoteKey(ByVal keyPath As String) As String
        ' Backslashes are doubled before quotes are escaped, so the backslashes added for quotes
        ' are not doubled again; for example a"b\c becomes "a\"b\\c".
        Return String.Concat("""", keyPath.Replace("\", "\\").Replace("""", "\"""), """")
    End Function

    Public Shared Function GetInstances() As SerialPortSettingCollection
        ' A condition and a property list of Nothing select every instance with all properties.
        Return SerialPortSetting.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As SerialPortSettingCollection
        Return SerialPortSetting.GetInstances((Nothing), condition, (Nothing))
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As SerialPortSettingCollection
        Return SerialPortSetting.GetInstances((Nothing), (Nothing), selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SerialPortSettingCollection
        Return SerialPortSetting.GetInstances((Nothing), condition, selectedProperties)
    End Function

    ''' <summary>
    ''' Enumerates through ManagementClass.GetInstances instead of a query. Options supplied by the
    ''' caller are used as given.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SerialPortSettingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim path As ManagementPath = New ManagementPath
        path.ClassName = "Win32_SerialPortSetting"
        path.NamespacePath = "root\CimV2"
        Dim clsObject As New ManagementClass(mgmtScope, path, (Nothing))
        If (enumOptions Is Nothing) Then
            ' EnsureLocatable makes returned objects carry system properties such as __PATH, so
            ' the wrappers can later be located for Put or Delete.
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        Return New SerialPortSettingCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SerialPortSettingCollection
        Return SerialPortSetting.GetInstances(mgmtScope, condition, (Nothing))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SerialPortSettingCollection
        Return SerialPortSetting.GetInstances(mgmtScope, (Nothing), selectedProperties)
    End Function

    ''' <summary>
    ''' Builds a WQL select on Win32_SerialPortSetting from the condition (the WHERE text) and the
    ''' selected property names; the enumeration options are always replaced here, because this
    ''' overload takes none from the caller.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SerialPortSettingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' When selectedProperties narrows the columns, the returned objects hold only those
        ' properties.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SerialPortSetting", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New SerialPortSettingCollection(ObjectSearcher.Get)
    End Function

    <BrowsableAttribute(True)> _
    Public Shared Function CreateInstance() As SerialPortSetting
        ' Resolves the scope from StaticScope or a new root\CimV2 scope only; there is no scope
        ' parameter.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim mgmtClass As New ManagementClass(mgmtScope, mgmtPath, (Nothing))
        ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
        ' constructor is chosen; the new instance exists only locally until CommitObject calls
        ' Put.
        Return New SerialPortSetting(mgmtClass.CreateInstance())
    End Function

    <BrowsableAttribute(True)> _
    Public Sub Delete()
        ' Removes the instance from WMI using the bound object's path.
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' Adapts a ManagementObjectCollection so that enumeration and CopyTo hand out
    ''' SerialPortSetting wrappers, built lazily from the raw objects.
    ''' </summary>
    Public Class SerialPortSettingCollection
        Implements ICollection

        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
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

        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns the wrapper itself rather than the inner collection's SyncRoot.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' The raw ManagementObject values are copied first and then each copied slot is
            ' overwritten with a wrapper. The target array must therefore accept both
            ' ManagementObject and SerialPortSetting values, for example an Object array.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            ' Only the slots just filled by the inner CopyTo, from index up to index plus Count
            ' minus one, are rewrapped.
            For nCtr = index To index + ObjectCollection.Count - 1
                array.SetValue(New SerialPortSetting(CType(array.GetValue(nCtr), ManagementObject)), nCtr)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New SerialPortSettingEnumerator(ObjectCollection.GetEnumerator)
        End Function

        ''' <summary>
        ''' Forwards MoveNext and Reset to the inner enumerator and wraps its current item.
        ''' </summary>
        Public Class SerialPortSettingEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new wrapper is created on every read, so two reads of Current give
                    ' distinct objects over the same ManagementObject.
                    Return New SerialPortSetting(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Forwards every TypeConverter operation to the default converter of the type passed to the
    ''' constructor, except ConvertTo.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            baseConverter = TypeDescriptor.GetConverter(baseType)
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
            ' When the property descriptor reports that the value should not be serialized, the
            ' string NOTSET is returned whatever destinationType was requested. With a context
            ' present, its PropertyDescriptor is assumed to be non-Nothing.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return "NOTSET"
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Each getter reads one WMI system property from the wrapped object at the moment it is
    ''' called; ExpandableObjectConverter lets a property grid show these values as an expandable
    ''' node.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <BrowsableAttribute(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' A missing value converts to 0 under VB conversion rules rather than failing.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The ancestor class names of the object, the same list CheckIfProperClass scans.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property PATH() As String
            Get
                ' The full object path, which is available only on objects that can be located,
                ' such as those returned with EnsureLocatable set.
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
