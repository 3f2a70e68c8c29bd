' Wraps one instance of the WMI association class Win32_LogonSessionMappedDisk in the root\CimV2
' namespace as a component, exposing its Antecedent and Dependent references as ManagementPath
' values. An instance is bound either to a ManagementObject, which is addressed by a path and can
' be saved or deleted, or to an embedded ManagementBaseObject, which has no path or scope. Every
' constructor checks the class name against __CLASS or __DERIVATION before binding, and all
' property reads go through curObj. The shared GetInstances and CreateInstance methods fall back
' to StaticScope and then to a fresh root\CimV2 scope. Query results come back in a collection
' whose enumerator and CopyTo wrap each raw ManagementObject.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections


Public Class LogonSessionMappedDisk
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Typed view of the double-underscore system properties of whichever object is bound. Every
    ''' successful constructor sets it.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set only by the path-based and ManagementObject constructors and left Nothing for embedded
    ''' wrappers, which is why Scope, Path and CommitObject test isEmbedded before touching it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Set to true by every constructor. Within this class, only the AutoCommit property reads or
    ''' writes it.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Holds the object only when the wrapper was built from a ManagementBaseObject.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The object every property getter reads from. It points at PrivateLateBoundObject or at
    ''' embeddedObj, depending on the constructor used.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Becomes true only at the end of the ManagementBaseObject constructor. When true, the Scope
    ''' and Path getters return Nothing, their setters do nothing, and CommitObject skips its Put.
    ''' </summary>
    Private isEmbedded As Boolean
    
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    Private Shared CreatedClassName As String = "Win32_LogonSessionMappedDisk"
    
    ''' <summary>
    ''' Shared across every caller of this class. When no scope argument is given, GetInstances and
    ''' CreateInstance use it; when it is Nothing, they build a new scope on root\CimV2.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    Public Sub New()
        ' Because the path is Nothing, the class check is skipped and the wrapper binds to an
        ' unaddressed ManagementObject.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath)
        ' Both references are rendered into a full object path by ConstructPath. The main
        ' constructor then validates and binds that path.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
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
    ''' Every path-based overload ends here. On success, the object is bound but not yet fetched
    ''' from WMI.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' The class check runs only when a path is supplied. At this point curObj is still
        ' Nothing, so ManagementClassName resolves to Win32_LogonSessionMappedDisk.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' Binding happens only after validation, so a mismatched path throws ArgumentException
        ' before PrivateLateBoundObject, PrivateSystemProperties or curObj are set.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' The object is accepted when its __CLASS matches, or when Win32_LogonSessionMappedDisk
        ' appears among its __DERIVATION ancestors, so instances of derived classes also pass.
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' Set last, after the object has passed the class check, so a rejected object never
            ' leaves the wrapper marked as embedded.
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Browsable(true)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the fixed class name and replaces it with the bound object's __CLASS
            ' only when curObj exists and has a class path. An empty or Nothing __CLASS falls back
            ' to the fixed name. CheckIfProperClass compares against this value.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibility(      DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false), _
     DesignerSerializationVisibility(      DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibility(      DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope of their own, so the getter reports Nothing and the
            ' setter is ignored.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false), _
     DesignerSerializationVisibility(      DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(true)> _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' For an embedded wrapper the assignment is dropped without checking or raising an
            ' error.
            If (isEmbedded = false) Then
                ' Checks the new path with no scope or options. Because curObj is already set
                ' here, the comparison uses the bound object's __CLASS.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibility(      DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Assigning this changes the default scope for all later shared calls that pass no
            ' scope, not just for one instance.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <Browsable(true), _
     Description("The Antecedent property references a logon session."), _
     DesignerSerializationVisibility(      DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Antecedent() As ManagementPath
        Get
            ' The Antecedent value is a reference stored as an object path string and is parsed
            ' into a new ManagementPath on each read. It returns Nothing when the property is
            ' unset.
            If (Not (curObj("Antecedent")) Is Nothing) Then
                Return New ManagementPath(curObj("Antecedent").ToString)
            End If
            Return Nothing
        End Get
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Browsable(true)>  _
    <Description("The Dependent property references a mapped l"& _
        "ogical disk defined within the session referenced by the Antecedent prop"& _
        "erty.")>  _
    Public ReadOnly Property Dependent() As ManagementPath
        Get
            ' Same as Antecedent. Each read parses the stored reference string into a fresh
            ' ManagementPath.
            If (Not (curObj("Dependent")) Is Nothing) Then
                Return New ManagementPath(curObj("Dependent").ToString)
            End If
            Return Nothing
        End Get
    End Property
    
    Private Function CheckIfProperClass(mgmtScope As ManagementScope, path As ManagementPath, OptionsParam As ObjectGetOptions) As Boolean
        ' This is a fast path: the class name in the path is compared case-insensitively with
        ' invariant culture, so "win32_logonsessionmappeddisk" matches. Otherwise the check falls
        ' through to building a ManagementObject for the path and testing its __CLASS and
        ' __DERIVATION, which requires reading the object from WMI.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the superclasses of the object's class. A match anywhere in the
            ' list means the object is an instance of a class derived from the expected one, so it
            ' is accepted.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                ' Stops at the first matching ancestor. An empty array leaves the loop at once,
                ' and the result is false.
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
    
    <Browsable(true)> _
    Public Sub CommitObject()
        ' Put writes the bound object back to WMI, including one created by CreateInstance. An
        ' embedded wrapper has nothing to write through, so the call does nothing.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' The result has the form
    ''' root\CimV2:Win32_LogonSessionMappedDisk.Antecedent="&lt;a&gt;",Dependent="&lt;d&gt;", where
    ''' each key is inserted as its ToString text in double quotes, with backslashes and quotes
    ''' escaped. A Nothing key throws NullReferenceException here.
    ''' </summary>
    Private Shared Function ConstructPath(keyAntecedent As ManagementPath, keyDependent As ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_LogonSessionMappedDisk"
        ' Backslashes must be escaped before quotes. For key text a"b\c, the first step gives
        ' a"b\\c and the second gives a\"b\\c. In the reverse order, the backslash added before
        ' the quote would itself be doubled, giving a\\"b\\c, which no longer escapes the quote.
        strPath = (strPath + (".Antecedent=""" + keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        strPath = (strPath + (",Dependent=""" + keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As LogonSessionMappedDiskCollection
        ' With no arguments this uses the class-enumeration overload rather than a WQL query.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(condition As String) As LogonSessionMappedDiskCollection
        ' The condition text becomes the WHERE clause of the generated SELECT.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(selectedProperties() As String) As LogonSessionMappedDiskCollection
        ' Restricts the returned properties to the listed names, with no WHERE clause.
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(condition As String, selectedProperties() As String) As LogonSessionMappedDiskCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As LogonSessionMappedDiskCollection
        ' The scope is resolved in order: the argument, then StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim requiredMgmtPath As New System.Management.ManagementPath
        requiredMgmtPath.ClassName = "Win32_LogonSessionMappedDisk"
        requiredMgmtPath.NamespacePath = "root\CimV2"
        ' Enumerates instances of the class directly rather than through a query. With default
        ' options, instances of derived classes are included too.
        Dim ClassObj As New System.Management.ManagementClass(mgmtScope, requiredMgmtPath, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' Only default options get EnsureLocatable. Caller-supplied options are used exactly
            ' as given.
            enumOptions.EnsureLocatable = true
        End If
        Return New LogonSessionMappedDiskCollection(ClassObj.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String) As LogonSessionMappedDiskCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As ManagementScope, selectedProperties() As String) As LogonSessionMappedDiskCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties() As String) As LogonSessionMappedDiskCollection
        ' Scope resolution follows the same order as the enumeration overload.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds the WQL from these parts. For example, selectedProperties
        ' {"Antecedent"} with a Nothing condition yields SELECT Antecedent FROM
        ' Win32_LogonSessionMappedDisk, with no WHERE clause.
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_LogonSessionMappedDisk", condition, selectedProperties))
        Dim enumOptions As New EnumerationOptions
        ' Unlike the enumeration overload, this always uses fresh options with EnsureLocatable
        ' set, so the caller cannot supply options here.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New LogonSessionMappedDiskCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)> _
    Public Shared Function CreateInstance() As LogonSessionMappedDisk
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' This ignores any explicit scope and relies only on StaticScope or a new root\CimV2
        ' scope.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Spawns an unsaved instance from the class definition. It exists in WMI only after
        ' CommitObject calls Put.
        Return New LogonSessionMappedDisk(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)> _
    Public Sub Delete()
        ' Acts on PrivateLateBoundObject, so it applies to wrappers bound by path or
        ' ManagementObject.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Holds the raw query result and wraps items in LogonSessionMappedDisk only as they are read
    ''' through the enumerator or CopyTo.
    ''' </summary>
    Public Class LogonSessionMappedDiskCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(objCollection As ManagementObjectCollection)
            MyBase.New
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
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(array As System.Array, index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The array first receives the raw ManagementObjects, so it must be able to hold both
            ' those and the wrappers that replace them, for example an Object array.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            ' Covers slots index through index plus Count minus one. With index 2 and Count 3,
            ' slots 2, 3 and 4 are rewrapped.
            Dim nEnd As Integer = (index + ObjectCollection.Count)
            nCtr = index
            Do While (nCtr < nEnd)
                ' Each raw item is wrapped through the ManagementObject constructor, which checks
                ' its class again.
                array.SetValue(New LogonSessionMappedDisk(CType(array.GetValue(nCtr),ManagementObject)), nCtr)
                nCtr = (nCtr + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Wraps the underlying enumerator so callers of For Each receive
            ' LogonSessionMappedDisk values instead of raw ManagementObjects.
            Return New LogonSessionMappedDiskEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class LogonSessionMappedDiskEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads at the same
                    ' position return distinct objects over the same ManagementObject.
                    Return New LogonSessionMappedDisk(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advancing and resetting are passed straight to the underlying enumerator, so its
                ' rules on rewinding apply unchanged.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''<summary>
    '''Supporting ValueType Property for Polymorphism
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        ''' <summary>
        ''' The converter TypeDescriptor supplies for the constructor's baseType. Every override
        ''' except ConvertTo simply forwards to it.
        ''' </summary>
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(baseType As System.Type)
            MyBase.New
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(context As System.ComponentModel.ITypeDescriptorContext, destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(context As System.ComponentModel.ITypeDescriptorContext, dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(context As System.ComponentModel.ITypeDescriptorContext, value As Object, attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
            ' When the descriptor reports that the value should not be serialized, for example
            ' because it is unset, the value is shown as an empty string rather than being
            ' converted.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Read-only typed access to the WMI system properties of one object. The
    ''' ExpandableObjectConverter lets a property grid expand it as a nested node.
    ''' </summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ManagedObject As ManagementBaseObject)
            MyBase.New
            ' Keeps a reference to the object rather than copying values, so each getter reads the
            ' current property value at call time.
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)> _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' CType turns a Nothing value into 0, so a missing __GENUS reads as 0 rather than
                ' raising an error.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' As with GENUS, a missing value converts to 0.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The stored array is cast straight to a string array of ancestor class names, the
                ' same list that CheckIfProperClass scans.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property PATH() As String
            Get
                ' Full object path text. This is the system property, distinct from the outer
                ' class's Path property.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
