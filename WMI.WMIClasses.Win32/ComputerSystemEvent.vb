' Wraps one WMI Win32_ComputerSystemEvent object from root\CimV2 as a designer-friendly component
' and exposes MachineName, SECURITY_DESCRIPTOR and TIME_CREATED as typed properties. Every
' property reads and writes through curObj. That field points either at a bound ManagementObject
' held in PrivateLateBoundObject or at an embedded ManagementBaseObject. Only the bound case can
' be written back with Put, and setters do that at once while AutoCommit is true. Constructors and
' the Path setter first confirm the class through __CLASS or the __DERIVATION chain. Shared
' GetInstances and CreateInstance fall back to StaticScope when no scope is given, and the nested
' collection and enumerator wrap each returned ManagementObject in a new instance.
Option Strict Off
Option Explicit On


''' <summary>
''' Deriving from Component lets designers and property grids host the wrapper, which is why the
''' members below carry Browsable and serialization attributes.
''' </summary>
Public Class ComputerSystemEvent
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Wraps the same object as curObj and exposes its double-underscore system properties. It is
    ''' set in every constructor, so it is never Nothing after construction.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Stays Nothing when the instance is built from an embedded ManagementBaseObject. Scope, Path,
    ''' Put and Delete all go through this field, so those operations apply only to the bound case.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    'Member variable storing the automatic commit behavior of the class
    Private AutoCommitProp As Boolean
    
    'Private variable to hold the embedded property representing the instance
    Private embeddedObj As System.Management.ManagementBaseObject
    
    'Private variable to hold the cached property representing the instance
    Private curObj As System.Management.ManagementBaseObject
    
    'Flag to indicate if the instance is an embedded object
    Private isEmbedded As Boolean
    
    'The current WMI namespace and class name for this object
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Used as the fallback result of ManagementClassName and as the class that CreateInstance
    ''' instantiates.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_ComputerSystemEvent"
    
    'Private static variable to hold the WMI namespace in which the object resides.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ''' <summary>
    ''' Every argument is Nothing, so the class check is skipped and the wrapper holds a
    ''' ManagementObject with no path until Path is set.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Uses no explicit scope, so the ManagementObject gets the library's default scope rather than
    ''' StaticScope.
    ''' </summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' The class check runs only when a path is given. It runs before curObj is assigned, so
    ''' ManagementClassName returns "Win32_ComputerSystemEvent" during the check.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If ((Not (path) Is Nothing)  _
                    AndAlso Not (CheckIfProperClass(mgmtScope, path, getOptions))) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' The wrapper, its system-properties view and curObj all refer to this one
        ' ManagementObject, so a change made through one is seen by the others.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Wraps an existing ManagementObject in bound mode. Setters can therefore Put, and Scope, Path
    ''' and Delete act on it. When the class does not match, the constructor throws and nothing is
    ''' stored.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If CheckIfProperClass(CType(theObject,System.Management.ManagementBaseObject)) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Embedded mode. PrivateLateBoundObject stays Nothing, Scope and Path return Nothing, and
    ''' setters change only the in-memory object without a Put. For a ManagementObject argument, VB
    ''' picks the more specific overload above, so this one runs only for other ManagementBaseObject
    ''' values.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If CheckIfProperClass(theObject) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <System.ComponentModel.BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns the fixed namespace text, whatever scope the wrapped object actually uses.
            Return "root\CimV2"
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Begins with the fixed class name and replaces it with the object's own __CLASS only
            ' when curObj and its ClassPath exist. A null or empty __CLASS falls back again, so
            ' the property never returns Nothing.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CStr(curObj("__CLASS"))
                    If ((strRet Is Nothing)  _
                                OrElse (strRet Is System.String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns curObj, which is the embedded object in embedded mode and the bound
            ' ManagementObject otherwise. This gives callers raw access to properties that have no
            ' typed wrapper.
            Return curObj
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' In embedded mode there is no bound object, so the getter returns Nothing and the
            ' setter silently ignores the value.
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
    
    ''' <summary>
    ''' Every constructor sets this to true. When it is false, setters and Reset methods change only
    ''' the local copy until CommitObject sends it with Put.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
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
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' The new path is validated by CheckIfProperClass with no scope or options. A matching
            ' ClassName passes without a lookup; any other path is checked by building a
            ' ManagementObject from it. In embedded mode the assignment is ignored.
            If (isEmbedded = false) Then
                If Not (CheckIfProperClass(Nothing, value, Nothing)) Then
                    Throw New System.ArgumentException("Class name does not match.")
                Else
                    PrivateLateBoundObject.Path = value
                End If
            End If
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared by all instances. GetInstances and CreateInstance use it whenever no scope is
            ' passed. While it is Nothing, each call builds a fresh scope on root\CimV2.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("The MachineName property contains the name of the machine for which the event had occurred.") _
    > _
    Public ReadOnly Property MachineName() As String
        Get
            ' Read-only and read straight from curObj on every access, so it always reflects the
            ' current in-memory object.
            Return CStr(curObj("MachineName"))
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SECURITY_DESCRIPTOR() As Byte()
        Get
            Return CType(curObj("SECURITY_DESCRIPTOR"),Byte())
        End Get
        Set
            ' The value is written into curObj before Put, because Put sends the whole current
            ' object and so includes this change. In embedded mode only the in-memory copy
            ' changes.
            curObj("SECURITY_DESCRIPTOR") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTIME_CREATEDNull() As Boolean
        Get
            ' A missing TIME_CREATED value is read as null here. ShouldSerializeTIME_CREATED
            ' relies on this test, and the type converter relies on it through that method.
            If (curObj("TIME_CREATED") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Links the property to WMIValueTypeConverter, which shows an empty string instead of 0 when
    ''' TIME_CREATED is null.
    ''' </summary>
    <System.ComponentModel.TypeConverterAttribute(GetType(ComputerSystemEvent.WMIValueTypeConverter)), _
     System.ComponentModel.BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property TIME_CREATED() As ULong
        Get
            ' A null value is returned as 0, so a result of 0 can mean either a stored zero or no
            ' value. Use IsTIME_CREATEDNull to tell the two apart.
            If (curObj("TIME_CREATED") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            End If
            Return CType(curObj("TIME_CREATED"),UInt64)
        End Get
        Set
            ' The ULong is boxed into the WMI property as is, then committed under the same
            ' embedded and AutoCommit rule as the other setters.
            curObj("TIME_CREATED") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' A fast path compares path.ClassName with ManagementClassName, ignoring case under the
    ''' invariant culture; for example "win32_computersystemevent" passes. Any other path is checked
    ''' by building a ManagementObject from it and testing its __CLASS and __DERIVATION, which means
    ''' reading the object from WMI.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (System.String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(CType(New System.Management.ManagementObject(mgmtScope, path, OptionsParam),System.Management.ManagementBaseObject))
        End If
    End Function
    
    ''' <summary>
    ''' An object passes when its own __CLASS matches, or when any name in its __DERIVATION list of
    ''' ancestor classes matches. That lets an instance of a derived class be wrapped as well.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (System.String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' When __DERIVATION is null there are no ancestors to search, so the method falls
            ' through to false.
            Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parents) Is Nothing) Then
                Dim count As Int32 = 0
                count = 0
                Do While (count < parents.Length)
                    If (System.String.Compare(CStr(parents.GetValue(count)), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Designers find Reset and ShouldSerialize methods by their names through reflection. This one
    ''' clears SECURITY_DESCRIPTOR to null and commits under the usual embedded and AutoCommit rule.
    ''' </summary>
    Private Sub ResetSECURITY_DESCRIPTOR()
        curObj("SECURITY_DESCRIPTOR") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Returns true only while TIME_CREATED has a value. A property descriptor's
    ''' ShouldSerializeValue consults this method, which is how WMIValueTypeConverter decides to
    ''' show a blank.
    ''' </summary>
    Private Function ShouldSerializeTIME_CREATED() As Boolean
        If (Me.IsTIME_CREATEDNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Clears TIME_CREATED to null, after which IsTIME_CREATEDNull becomes true and the getter
    ''' returns 0.
    ''' </summary>
    Private Sub ResetTIME_CREATED()
        curObj("TIME_CREATED") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Writes the bound object with Put whatever AutoCommit says. In embedded mode it does
        ' nothing, because no bound object exists.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Returns the namespace-qualified class path as one string, in the "namespace:class" form.
    ''' </summary>
    Private Shared Function ConstructPath() As String
        Return "root\CimV2:Win32_ComputerSystemEvent"
    End Function
    
    ''' <summary>
    ''' Enumerates every instance of the class, using StaticScope or a default root\CimV2 scope and
    ''' locatable enumeration options.
    ''' </summary>
    Public Shared Function GetInstances() As ComputerSystemEventCollection
        Return GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    ''' <summary>
    ''' The condition is the WHERE text for the query. These overloads reach the query-based
    ''' GetInstances with a scope of Nothing, so StaticScope is used when it is set.
    ''' </summary>
    Public Shared Function GetInstances(ByVal [condition] As String) As ComputerSystemEventCollection
        Return GetInstances(Nothing, [condition], Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ComputerSystemEventCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal [condition] As String, ByVal selectedProperties() As String) As ComputerSystemEventCollection
        Return GetInstances(Nothing, [condition], selectedProperties)
    End Function
    
    ''' <summary>
    ''' The scope is chosen in this order: the argument, then StaticScope, then a new scope on
    ''' root\CimV2. The instances are then enumerated from a ManagementClass of the fixed class.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ComputerSystemEventCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath()
        pathObj.ClassName = "Win32_ComputerSystemEvent"
        pathObj.NamespacePath = "root\CimV2"
        Dim classObj As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Default options set EnsureLocatable so that returned objects carry path information.
        ' Options passed by the caller are used unchanged, so EnsureLocatable is not forced on
        ' them.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            enumOptions.EnsureLocatable = true
        End If
        Return New ComputerSystemEventCollection(classObj.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal [condition] As String) As ComputerSystemEventCollection
        Return GetInstances(mgmtScope, [condition], Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ComputerSystemEventCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Resolves the scope in the same order as above, then runs a SelectQuery built from the fixed
    ''' class name, the condition and the property list. Nothing for the condition adds no filter,
    ''' and Nothing for the property list selects all properties.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal [condition] As String, ByVal selectedProperties() As String) As ComputerSystemEventCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_ComputerSystemEvent", [condition], selectedProperties))
        ' Unlike the enumeration overload, this one always uses fresh options with EnsureLocatable
        ' set and offers no way to pass other options.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions()
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New ComputerSystemEventCollection(ObjectSearcher.Get())
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As ComputerSystemEvent
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        Return New ComputerSystemEvent(tmpMgmtClass.CreateInstance())
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Deletes the bound WMI object through its path.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Wraps a ManagementObjectCollection and turns each item into a ComputerSystemEvent only when
    ''' it is copied or enumerated, so no wrappers are built up front.
    ''' </summary>
    Public Class ComputerSystemEventCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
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
                ' Returns the wrapper itself as the lock object, not the inner collection's
                ' SyncRoot.
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' The raw ManagementObjects are copied first, then each target slot is replaced with a
        ''' wrapper. For example, with index 2 and Count 3, slots 2, 3 and 4 are rewritten. The
        ''' array's element type must accept both ManagementObject and ComputerSystemEvent values,
        ''' such as Object.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New ComputerSystemEvent(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New ComputerSystemEventEnumerator(ObjectCollection.GetEnumerator())
        End Function
        
        ''' <summary>
        ''' Forwards MoveNext and Reset to the inner enumerator. Current builds a new wrapper on
        ''' each read, so two reads of Current return different objects over the same
        ''' ManagementObject.
        ''' </summary>
        Public Class ComputerSystemEventEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    Return New ComputerSystemEvent(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext()
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Passes every operation to the default TypeDescriptor converter for the type given to the
    ''' constructor. The designer supplies the property's type when it creates this converter from
    ''' the TypeConverterAttribute. Only ConvertTo adds its own behaviour.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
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
            ' When a context is given and its property descriptor reports that the value should
            ' not be serialized, as happens for a null TIME_CREATED through
            ' ShouldSerializeTIME_CREATED, the display text is an empty string. Otherwise the base
            ' converter formats the value, so a real 0 still shows as 0.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' A read-only view of the WMI system properties of the wrapped object.
    ''' ExpandableObjectConverter lets a property grid expand it into these fields. Each getter
    ''' reads live from the object, so the values follow any change to it.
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
                ' Under Option Strict Off, CType turns a null value into 0 for the Integer
                ' properties here and in PROPERTY_COUNT, while the String properties come back as
                ' Nothing.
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
                ' Lists the ancestor class names of the object, the same list that
                ' CheckIfProperClass searches when the object's own __CLASS does not match.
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
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
