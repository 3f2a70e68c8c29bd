' Wraps one WMI Win32_DriverForDevice association instance from root\CimV2 as a component, and
' exposes its two reference keys as ManagementPath values. A constructor either binds a new
' ManagementObject from a scope, path and options, possibly building the path from the two keys
' with ConstructPath, or wraps an object it is given; each one checks the WMI class name against
' __CLASS or __DERIVATION first. Every property read goes through curObj, and isEmbedded turns off
' Scope, Path and CommitObject for embedded objects. The shared GetInstances and CreateInstance
' methods fall back to StaticScope when no scope is passed, and the nested collection and
' enumerator wrap each result as it is reached.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

Public Class DriverForDevice
    Inherits System.ComponentModel.Component
    
    #Region "Property variable for system properties"
    ''' <summary>
    ''' Built over the same object that curObj points to, so system property reads follow the
    ''' wrapped object.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    #End Region
    
    #Region "Late bound WMI object"
    ''' <summary>
    ''' Assigned only by the scope/path constructor and the ManagementObject constructor; Scope,
    ''' Path, CommitObject and Delete act on it.
    ''' </summary>
    Private PrivateLateBoundObject As Management.ManagementObject
    #End Region

    #Region "Auto Commit property"
    Private AutoCommitProp As Boolean
    #End Region

    #Region "CommitObject for embedded objects"
    Private embeddedObj As Management.ManagementBaseObject
    #End Region

    #Region "Property variable for the current object exposed out of embedded object"
    ''' <summary>
    ''' The object that every class-name and key read goes through: PrivateLateBoundObject for bound
    ''' instances, embeddedObj for embedded ones. It is still Nothing while CheckIfProperClass runs
    ''' inside a constructor, so ManagementClassName returns CreatedClassName during that check.
    ''' </summary>
    Private curObj As Management.ManagementBaseObject
    #End Region

    #Region "Embedded property to represent the embedded object"
    ''' <summary>
    ''' Set true only by the ManagementBaseObject constructor; while true, Scope and Path return
    ''' Nothing and their setters and CommitObject do nothing.
    ''' </summary>
    Private isEmbedded As Boolean = false
    #End Region

    #Region "Namespace and classname used to create object"
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    ''' <summary>
    ''' Read by ManagementClassName and CreateInstance, but GetInstances, ConstructPath and
    ''' OriginatingNamespace use their own literal copies, so a rename must change all of them.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_DriverForDevice"
    #End Region

    #Region "Static mgmtScope Property"
    ''' <summary>
    ''' Shared by every instance. When set, it replaces the default root\CimV2 scope in GetInstances
    ''' and CreateInstance whenever the caller passes no scope.
    ''' </summary>
    Private  Shared statMgmtScope As System.Management.ManagementScope = Nothing 
    #End Region

    #Region "Constructors"
    Public Sub New()
        ' With a path of Nothing the class check is skipped, and the result is a ManagementObject
        ' with no path until Path is set.
        MyClass.New(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyAntecedent As Management.ManagementPath, ByVal keyDependent As Management.ManagementPath)
        ' ConstructPath calls ToString on both keys, so neither key may be Nothing.
        MyClass.New(CType(Nothing,System.Management.ManagementScope), new System.Management.ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As Management.ManagementScope, ByVal keyAntecedent As Management.ManagementPath, ByVal keyDependent As Management.ManagementPath)
        MyClass.New(mgmtScope, new System.Management.ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As Management.ManagementPath, ByVal getOptions As Management.ObjectGetOptions)
        MyClass.New(CType(Nothing,System.Management.ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As Management.ManagementScope, ByVal path As Management.ManagementPath)
        MyClass.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As Management.ManagementPath)
        MyClass.New(CType(Nothing,System.Management.ManagementScope), path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As Management.ManagementScope, ByVal path As Management.ManagementPath, ByVal getOptions As Management.ObjectGetOptions)
        ' The class check runs only when a path is given. It may fetch the object from WMI (see
        ' CheckIfProperClass) before the wrapped ManagementObject is created, and a failed check
        ' throws before any field but AutoCommitProp is set.
        AutoCommitProp = true
        if ((Not (path) Is Nothing)) Then
            if (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    Public Sub New(ByVal theObject As Management.ManagementObject)
        AutoCommitProp = true
        ' Accepts an object that is already fetched; instances of classes derived from
        ' Win32_DriverForDevice also pass, through __DERIVATION.
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    Public Sub New(ByVal theObject As Management.ManagementBaseObject)
        ' For an object with no path of its own, such as one held in another object's property; it
        ' can be read but not scoped, re-pathed or committed.
        AutoCommitProp = true
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    #End Region

    #Region "Property accessors for embedded object"
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A constant, not read from the object, so it does not report the namespace an object
            ' was actually fetched from.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Reads __CLASS only when curObj exists and has a class path, and falls back to
            ' CreatedClassName when __CLASS is Nothing or empty. Example: during construction
            ' curObj is Nothing, so the result is Win32_DriverForDevice.
            Dim strRet  As String = CreatedClassName
            if ((Not (curObj) Is Nothing)) Then
                if ((Not (curObj.ClassPath) Is Nothing)) Then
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
    #End Region

    #Region "Property for managment system properties"
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    #End Region

    #Region "Property to expose the embedded or contained object"
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' For embedded wrappers this is the same ManagementBaseObject that was passed to the
            ' constructor.
            Return curObj
        End Get
    End Property
    #End Region

    #Region "Property to expose the Scope of the contained or embedded object"
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no scope of its own, so the getter returns Nothing and the
            ' setter ignores the value.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property
    #End Region

    #Region "Property to show the commit behavior for the WMI object"
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = value
        End Set
    End Property
    #End Region

    #Region "Property to expose the ManagementPath of the contained object"
    <Browsable(true)>  _
    Public Property Path() As Management.ManagementPath
        Get
            ' The getter returns Nothing for embedded objects, and the setter then leaves
            ' everything unchanged.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementPath)
            If (isEmbedded = false) Then
                ' Validates with no scope or options before assigning, so a rejected path leaves
                ' the old path in place. When ClassName does not match, the check fetches the
                ' object in the default scope to read its class.
                if (CheckIfProperClass(Nothing, Value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property
    #End Region

    #Region "Static scope property to control the namespace"
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Changing this affects only later shared calls, not the scope of wrappers already
            ' created.
            return statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            statMgmtScope = value
        End Set
    End Property
    #End Region

    #Region "Key properties of the association"
    <Browsable(true),  _
     Description("The Antecedent reference represents the printing device controlled by the driver."),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Antecedent() As System.Management.ManagementPath
        Get
            ' Reference keys are stored as path strings. Each read builds a new ManagementPath, so
            ' changing the returned path does not write back to the object. Nothing is returned
            ' when the property holds no value.
            If (Not (curObj("Antecedent")) Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("Antecedent").ToString)
            End If
            Return Nothing
        End Get
    End Property
    
    <Description("The Dependent reference represents the driver that supports the printing device."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Dependent() As System.Management.ManagementPath
        Get
            ' Same handling as Antecedent, for the driver side of the association.
            If (Not (curObj("Dependent")) Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("Dependent").ToString)
            End If
            Return Nothing
        End Get
    End Property
    #End Region

    #Region "Helper method to check class type in constructors"
    Private Function CheckIfProperClass(ByVal mgmtScope As Management.ManagementScope, ByVal path As Management.ManagementPath, ByVal OptionsParam As Management.ObjectGetOptions) As Boolean
        ' Fast path: a case-insensitive, invariant-culture match on the path's ClassName returns
        ' true without contacting WMI. Otherwise the object is fetched with the given scope and
        ' options and checked by the other overload. Example: a path of
        ' Win32_DriverForDevice.Antecedent=... matches at once, while a path to another class
        ' needs a fetch.
        if ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As Management.ManagementBaseObject) As Boolean
        ' Accepts an exact match on __CLASS. Failing that, it walks __DERIVATION, the list of
        ' ancestor class names, and accepts any ancestor that matches. It returns false when there
        ' is no derivation list or no entry matches.
        if ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
            if ((parents Is Nothing) = false) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parents.Length)
                    ' Uses the same case-insensitive, invariant-culture comparison as the __CLASS
                    ' check, so WIN32_DRIVERFORDEVICE also matches.
                    if (String.Compare(CType(parents.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If

        Return false
    End Function
    #End Region

    #Region "Method to commit the WMI object"
    <Browsable(true)>  _
    Public Sub CommitObject()
        if ((isEmbedded = false)) Then
            ' Put writes the current property values back to WMI; an embedded object has no path
            ' to write to, so the call is skipped.
            PrivateLateBoundObject.Put
        End If
    End Sub
    #End Region

    #Region "ConstructPath from keys"
    ''' <summary>
    ''' Both keys are appended as their full ToString text, quoted, with backslashes and double
    ''' quotes escaped. For example, keys A and B give
    ''' root\CimV2:Win32_DriverForDevice.Antecedent="A",Dependent="B".
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyAntecedent As Management.ManagementPath, ByVal keyDependent As Management.ManagementPath) As String
        Dim strPath As string = "root\CimV2:Win32_DriverForDevice"
        ' Backslashes are escaped before quotes. Example: key text a"b\c becomes a"b\\c and then
        ' a\"b\\c. In the reverse order it would become a\"b\c and then a\\"b\\c, doubling the
        ' backslash that was added for the quote.
        strPath = String.Concat(strPath, String.Concat(".Antecedent=", String.Concat("""", keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\"""), """")))
        strPath = String.Concat(strPath, String.Concat(",Dependent=", String.Concat("""", keyDependent.ToString.Replace("\", "\\").Replace("""", "\"""), """")))
        Return strPath
    End Function
    #End Region

    #Region "Enumeration method for retrieving instances"
    ''' <summary>
    ''' Every overload ends in one of two workers. The scope-and-options worker lists all instances
    ''' through ManagementClass.GetInstances. The scope, condition and properties worker runs a
    ''' SelectQuery.
    ''' </summary>
    Public Shared Overloads Function GetInstances() As DriverForDeviceCollection
        Return GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal condition As String) As DriverForDeviceCollection
        ' The condition is WHERE-clause text for the SelectQuery; Nothing means no filter.
        Return GetInstances(CType(Nothing,System.Management.ManagementScope), condition, CType(Nothing,String()))
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal selectedProperties() As String) As DriverForDeviceCollection
        ' selectedProperties limits which properties are returned; Nothing returns them all.
        Return GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,String), selectedProperties)
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As DriverForDeviceCollection
        Return GetInstances(CType(Nothing,System.Management.ManagementScope), condition, selectedProperties)
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As Management.ManagementScope, ByVal enumOptions As Management.EnumerationOptions) As DriverForDeviceCollection
        ' Scope resolution order: the argument first, then StaticScope, then a new default scope
        ' on root\CimV2.
        if ((mgmtScope Is Nothing)) then
            if ((statMgmtScope Is Nothing)) then
                mgmtScope = new System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If 
        End If
        Dim ClsPath As New System.Management.ManagementPath
        ClsPath.ClassName = "Win32_DriverForDevice"
        ClsPath.NamespacePath = "root\CimV2"
        Dim tmpMgmtClass As System.Management.ManagementClass
        tmpMgmtClass = New System.Management.ManagementClass(mgmtScope, ClsPath, Nothing)
        ' EnsureLocatable is set only on the default options; options from the caller are used
        ' exactly as given.
        If (enumOptions Is Nothing)Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' The ManagementObjectCollection is kept as it is, and wrappers are made per item during
        ' enumeration or CopyTo.
        Return New DriverForDeviceCollection(tmpMgmtClass.GetInstances(enumOptions))
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As Management.ManagementScope, ByVal condition As String) As DriverForDeviceCollection
        Return GetInstances(mgmtScope, condition, CType(Nothing,String()))
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As Management.ManagementScope, ByVal selectedProperties() As String) As DriverForDeviceCollection
        Return GetInstances(mgmtScope, CType(Nothing,String), selectedProperties)
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As DriverForDeviceCollection
        ' Same scope resolution as the options-based worker.
        if ((mgmtScope Is Nothing)) then
            if ((statMgmtScope Is Nothing)) then
                mgmtScope = new System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If 
        End If
        ' The query is built from the class name, the condition and the property list. This worker
        ' always enumerates with EnsureLocatable and gives the caller no way to change the
        ' options.
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_DriverForDevice", condition, selectedProperties))
        Dim enumOptions As New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New DriverForDeviceCollection(ObjectSearcher.Get)
    End Function
    #End Region

    #Region "Method to create a new WMI instance"
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As DriverForDevice
        Dim mgmtPath As System.Management.ManagementPath
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        mgmtPath = New System.Management.ManagementPath(CreatedClassName)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the ManagementObject
        ' constructor is chosen and isEmbedded stays false. Its __CLASS is set, so the class check
        ' passes.
        Return New DriverForDevice(New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance)
    End Function
    #End Region

    #Region "Method to delete WMI object"
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the instance from WMI through PrivateLateBoundObject's path.
        PrivateLateBoundObject.Delete
    End Sub
    #End Region

    #Region "Collection class for the WMI object"
    ''' <summary>
    ''' Wraps a ManagementObjectCollection and turns each element into a DriverForDevice only when
    ''' it is reached by enumeration or CopyTo.
    ''' </summary>
    Public Class DriverForDeviceCollection
        Implements System.Collections.ICollection
        
        Dim objCollection As System.Management.ManagementObjectCollection
        
        #Region "Constructor for calss DriverForDeviceCollection"
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            Me.objCollection = objCollection
        End Sub
        #End Region
        
        #Region "Implementation of ICollection interface"
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return Me.objCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.objCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns this wrapper itself rather than the inner collection's SyncRoot.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal [array] As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' First copies the raw ManagementObjects, then replaces each slot from index through
            ' index + Count - 1 with a wrapper. Example: with index 2 and Count 3, slots 2, 3 and
            ' 4 are replaced. The array must accept both element types, such as Object().
            Me.objCollection.CopyTo(array, index)
            Dim i As Integer = 0
            i = index
            Do While (i < (index + Me.objCollection.Count))
                array.SetValue(New DriverForDevice(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' The enumerator wraps the inner enumerator one to one; MoveNext and Reset are passed
            ' straight through.
            Return New DriverForDeviceEnumerator(Me.objCollection.GetEnumerator)
        End Function
        #End Region
        
        #Region "Inner class implement IEnumerator interface"
        Public Class DriverForDeviceEnumerator
            Implements System.Collections.IEnumerator
            
            Dim objEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            #Region "Constructor for calss DriverForDeviceEnumerator"
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                Me.objEnumerator = objEnum
            End Sub
            #End Region
            
            #Region "Implementation of IEnumerator interface"
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read of Current builds a new wrapper, so two reads give separate
                    ' DriverForDevice objects over the same ManagementObject.
                    Return New DriverForDevice(CType(Me.objEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.objEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.objEnumerator.Reset
            End Sub
            #End Region
            
        End Class
        #End Region
        
    End Class
    #End Region

    #Region "Helper class used for TypeConverter and UITypeEditor"
    ''' <summary>
    ''' Forwards every TypeConverter call to the converter that TypeDescriptor gives for baseType;
    ''' only ConvertTo adds any logic of its own.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Dim baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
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
            ' Returns an empty string when the property descriptor reports that the value should
            ' not be serialized, so an unset value shows blank rather than its converted text.
            if ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
        
    End Class
    #End Region

    #Region "Helper class for system properties"
    ''' <summary>
    ''' Reads WMI system properties, the ones with double-underscore names, from the object passed
    ''' in. ExpandableObjectConverter lets a property grid expand this object into those values.
    ''' </summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        #Region "Private variables to hold the property values"
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        #End Region
        
        #Region "Constructor with the managed object"
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        #End Region
        
        #Region "Property to return the genus of the object"
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' The indexer returns Object; Option Strict Off lets it convert to Integer
                ' implicitly at run time.
                Return PrivateLateBoundObject("__GENUS")
            End Get
        End Property
        #End Region
        
        #Region "Property to hold the WMI class name"
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return PrivateLateBoundObject("__CLASS")
            End Get
        End Property
        #End Region
        
        #Region "Property for WMI superclass name"
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return PrivateLateBoundObject("__SUPERCLASS")
            End Get
        End Property
        #End Region
        
        #Region "Property to return the dynasty"
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return PrivateLateBoundObject("__DYNASTY")
            End Get
        End Property
        #End Region
        
        #Region "Property to return the relative path"
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return PrivateLateBoundObject("__RELPATH")
            End Get
        End Property
        #End Region
        
        #Region "Property to return the number of properties"
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return PrivateLateBoundObject("__PROPERTY_COUNT")
            End Get
        End Property
        #End Region
        
        #Region "Property to return the derivation of the class"
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The names of the ancestor classes, the same list CheckIfProperClass walks to
                ' accept derived classes.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        #End Region
        
        #Region "Property to return the server name"
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return PrivateLateBoundObject("__SERVER")
            End Get
        End Property
        #End Region
        
        #Region "Property to return the namespace of the class"
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return PrivateLateBoundObject("__NAMESPACE")
            End Get
        End Property
        #End Region
        
        #Region "Property to return the full path of the WMI object"
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' The full object path, including server and namespace, where RELPATH holds only
                ' the class and key part.
                Return PrivateLateBoundObject("__PATH")
            End Get
        End Property
        #End Region
        
    End Class
    #End Region

End Class
