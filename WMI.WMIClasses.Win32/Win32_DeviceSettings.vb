' Wraps one instance of the WMI class Win32_DeviceSettings in namespace root\CimV2. Its two key
' properties, Element and Setting, hold object paths that the wrapper reads and writes as
' ManagementPath values. Every constructor stores either a bound ManagementObject or an embedded
' ManagementBaseObject, and curObj points at whichever one is in use, so property reads and writes
' share one code path. Writes change curObj; for bound objects with AutoCommit left on they are
' saved at once with Put, otherwise only when CommitObject is called. The shared GetInstances and
' CreateInstance methods choose a scope from the argument, then the shared StaticScope, then a new
' root\CimV2 scope, and the nested collection wraps the results one by one as they are read.
Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


''' <summary>
''' Derives from Component; the Browsable attribute on its properties decides which ones a property
''' grid lists, and DesignerSerializationVisibility Hidden keeps a designer from serializing their
''' values.
''' </summary>
Public Class DeviceSettings
    Inherits System.ComponentModel.Component
    
    '''<summary>
    '''Represents the WMI class Win32_DeviceSettings
    '''<para>The Element reference represents properties of the logical device on which the settings can be applied.</para>
    '''<para>The Setting reference represents settings that can be applied to the logical device.</para>
    '''</summary>
    
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' The bound object used by Put, Delete, Scope and Path; it stays Nothing when the instance
    ''' wraps an embedded object.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    
    ''' <summary>
    ''' When True (the default), each Element or Setting assignment on a bound object is written
    ''' back to WMI immediately with Put.
    ''' </summary>
    Private AutoCommitProp As Boolean = true
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject
    
    ''' <summary>
    ''' The object that every property read and write goes through: the bound object or the embedded
    ''' one, whichever the constructor stored.
    ''' </summary>
    Private curObj As ManagementBaseObject
    
    ''' <summary>
    ''' Checked by Scope, Path, both key setters and CommitObject, which all leave an embedded
    ''' object alone.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    ''' <summary>
    ''' Namespace that CreateInstance uses when no shared scope has been set.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ''' <summary>
    ''' Fallback class name used by ManagementClassName, and so by every class-match check.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_DeviceSettings"
    
    ''' <summary>
    ''' One value for the whole process; when set, it replaces the default root\CimV2 scope in
    ''' GetInstances and CreateInstance whenever no scope argument is given.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    Public Sub New()
        ' Passes a null path, which skips the class check and produces an unbound
        ' ManagementObject.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
        ' Builds the key path from both references through ConstructPath, which reads both of
        ' them, so neither may be Nothing.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(DeviceSettings.ConstructPath(keyElement,keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(DeviceSettings.ConstructPath(keyElement,keySetting)), CType(Nothing, ObjectGetOptions))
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
    ''' The constructor that every other path-based constructor delegates to.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        ' A null path skips validation; a non-null one must name Win32_DeviceSettings or a class
        ' derived from it, otherwise the constructor throws before any object is created.
        if (path Is Nothing = false) Then
            if (CheckIfProperClass(mgmtScope, path, getOptions) <> true) then
                throw new System.ArgumentException("Class name does not match.")
            end if
        end if
        ' The system-properties view and curObj both refer to this same object, so all three see
        ' the same data.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        ' Accepts the object only if its __CLASS, or one entry of its __DERIVATION list, matches
        ' the class name, ignoring case.
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Embedded mode: the object is only read and written in memory, because Scope, Path, the
    ''' auto-commit in the setters and CommitObject all skip it.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        If CheckIfProperClass(theObject) = True Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed value; unlike ManagementClassName, it does not consult the wrapped object.
            Return "root\CimV2"
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the fixed name and replaces it with the object's own __CLASS when one
            ' exists. For an instance of a derived class, this returns the derived name.
            Dim strRet As String = CreatedClassName
            If (curObj Is Nothing) = false Then
                If (curObj.ClassPath Is Nothing) = false Then
                    strRet = CStr(curObj("__CLASS"))
                    ' A missing or empty __CLASS falls back to the fixed name, so an unset class
                    ' still yields Win32_DeviceSettings.
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns the embedded object in embedded mode, otherwise the bound ManagementObject.
            Return curObj
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects have no scope here, so the getter returns Nothing and the setter
            ' ignores the value.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            if (isEmbedded = false) then
                PrivateLateBoundObject.Scope = value
            end if
        End Set
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <BrowsableAttribute(true)> _
    Public Property Path() As ManagementPath
        Get
            ' Follows the same embedded rule as Scope: no path is returned and assignments are
            ' ignored.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' Checked with no scope or options; a path naming an unrelated class is rejected
                ' before the bound object changes.
                if (CheckIfProperClass(Nothing, value, Nothing) <> true) then
                    throw new System.ArgumentException("Class name does not match.")
                    end if
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <DescriptionAttribute("The Element reference represents properties of the logical device on which the settings can be applied."), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Element() As ManagementPath
        Get
            ' References are stored as path text. Each read builds a new ManagementPath from that
            ' text, so changing the returned path does not change the object.
            If (curObj("Element") Is Nothing) = false Then
                Return New ManagementPath(curObj("Element").ToString)
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Stores only the path's text. With AutoCommit on and a bound object, Put saves the
            ' change now; otherwise it stays in memory until CommitObject.
            curObj("Element") = value.Path
            If ((isEmbedded = false) _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    <DescriptionAttribute("The Setting reference represents settings that can be applied to the logical device."), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Setting() As ManagementPath
        Get
            ' Works the same way as Element: a fresh ManagementPath is built from the stored text,
            ' or Nothing is returned when the value is unset.
            If (curObj("Setting") Is Nothing) = false Then
                Return New ManagementPath(curObj("Setting").ToString)
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Works the same way as the Element setter: the path text is stored, then saved at
            ' once only for a bound object with AutoCommit on.
            curObj("Setting") = value.Path
            If ((isEmbedded = false) _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Returns True without contacting WMI when the path's class name matches; otherwise it builds
    ''' a ManagementObject for the path and inspects its __CLASS and __DERIVATION. When called from
    ''' a constructor, curObj is still Nothing, so the comparison is against the fixed class name;
    ''' from the Path setter, it is against the bound object's current __CLASS.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((path Is Nothing) = false) Then
            ' The comparison ignores case and uses the invariant culture, so win32_devicesettings
            ' matches too.
            If (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                Return true
            End If
        End If
        return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((theObj Is Nothing) = false) Then
            If (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                Return true
            End If
        End If
        ' __DERIVATION lists the object's superclasses. A match anywhere in that list accepts an
        ' instance of a subclass whose own __CLASS differs.
        Dim derivation As System.Array = CType(theObj("__DERIVATION"),System.Array)
        If ((derivation Is Nothing) = false) Then
            Dim i As Integer
            
            For i = 0 To (derivation.Length - 1)
                If (String.Compare(CStr(derivation.GetValue(i)), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                    Return true
                End If
            Next
        End If
        Return false
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)> _
    Sub CommitObject()
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath) As String
        ' Both keys must be non-null. For element path E and setting path S the result is
        ' "root\CimV2:Win32_DeviceSettings.Element="E",Setting="S"", with each path's ToString text
        ' quoted and its backslashes and quotes escaped.
        Dim strPath As String = "root\CimV2:Win32_DeviceSettings"
        ' Backslashes are doubled before quotes are escaped, so the backslash added for a quote is
        ' not doubled again: the text a"b becomes a\"b, whereas the reverse order would give
        ' a\\\"b.
        strPath = (strPath + ".Element=""" & keyElement.ToString.Replace("\", "\\").Replace("""", "\""") & """")
        strPath = (strPath + ("," _
                    + ("Setting=""" & keySetting.ToString.Replace("\", "\\").Replace("""", "\""") & """")))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As DeviceSettingsCollection
        Return DeviceSettings.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As DeviceSettingsCollection
        Return DeviceSettings.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As DeviceSettingsCollection
        Return DeviceSettings.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As DeviceSettingsCollection
        Return DeviceSettings.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As DeviceSettingsCollection
        ' Scope fallback order: the argument, then StaticScope, then a new scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            if (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_DeviceSettings"
        pathObj.NamespacePath = "root\CimV2"
        ' Lists every instance through the class object; this overload applies no filter and no
        ' property list.
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Default options set EnsureLocatable so each returned object carries a path and can later
        ' be saved or deleted. Options passed in by the caller are used as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New DeviceSettingsCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As DeviceSettingsCollection
        Return DeviceSettings.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As DeviceSettingsCollection
        Return DeviceSettings.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As DeviceSettingsCollection
        If (mgmtScope Is Nothing) Then
            if (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' Builds a SelectQuery from the class name, the condition and the property list, then runs
        ' it in the chosen scope.
        Dim objectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_DeviceSettings", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        ' Unlike the enumeration overload, this one takes no caller options, so EnsureLocatable is
        ' always set.
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New DeviceSettingsCollection(objectSearcher.Get)
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)> _
    Public Shared Function CreateInstance() As DeviceSettings
        Dim mgmtScope As ManagementScope = Nothing
          
        ' Same fallback as GetInstances, minus the argument: StaticScope if set, otherwise a new
        ' scope on the stored namespace.
        if (statMgmtScope Is Nothing) then
            mgmtScope = new System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        else
            mgmtScope = statMgmtScope
        end if
              
        ' A path holding only the class name; the namespace comes from the scope.
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance yields a ManagementObject, so the ManagementObject constructor is chosen
        ' and the result is in bound mode. It exists only in memory until a setter with AutoCommit
        ' or CommitObject calls Put.
        Return New DeviceSettings(tmpMgmtClass.CreateInstance)
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)> _
    Public Sub Delete()
        ' Removes the bound instance from WMI through its path.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Holds the query result without converting it; items become DeviceSettings only as they are
    ''' enumerated or copied.
    ''' </summary>
    Public Class DeviceSettingsCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub
        
        ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property
        
        ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns this wrapper itself rather than anything from the inner collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Copies the raw ManagementObjects first, then replaces each copied slot in place with
            ' a wrapper, so the target array must accept DeviceSettings values. For index 2 and
            ' three items, slots 2, 3 and 4 are rewrapped.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New DeviceSettings(CType(array.GetValue(i),ManagementObject)), i)
            Next
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Wraps the inner enumerator, so MoveNext and Reset pass straight through to it.
            Return New DeviceSettingsEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class DeviceSettingsEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            
            ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read of Current creates a new wrapper, so two reads give distinct
                    ' DeviceSettings objects over the same ManagementObject.
                    Return New DeviceSettings(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    
    ''' <summary>
    ''' Passes every member through to the converter for the given base type; only ConvertTo adds
    ''' its own rule.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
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
        
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When the context's property descriptor reports that the value should not be
            ' serialized, the result is an empty string instead of the base conversion. A null
            ' context always uses the base converter.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Read-only view of the WMI system properties of the object the outer wrapper holds;
    ''' ExpandableObjectConverter lets a property grid expand it into its fields.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' The same reference the outer constructor passed in, so reads reflect that object's
        ''' current state.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each getter reads the property again on every call and casts it; a null __GENUS
                ' comes back as 0 from CType.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Cast to a String array here, whereas CheckIfProperClass reads the same property
                ' as a general Array.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
