' Wraps instances of the WMI class Win32_ModuleTrace in the root\CimV2 namespace as a
' designer-friendly component with typed properties. Each wrapper holds either a bound
' ManagementObject or an embedded ManagementBaseObject, and curObj points at whichever one is
' active, so every property read and write goes through the same object. Setters store the value
' in curObj and then call Put on the bound object when AutoCommit is on and the wrapper is not
' embedded. Otherwise CommitObject must be called to save changes. The shared GetInstances and
' CreateInstance methods pick a scope: the one passed in, then the shared StaticScope, then a new
' scope on root\CimV2. The resulting ManagementObjectCollection is wrapped so that enumeration
' yields ModuleTrace objects, while the nested converter and system-properties classes support
' display in a property grid.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

'// Module trace.
Public Class ModuleTrace
    Inherits System.ComponentModel.Component
    
    '// Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    '// Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_ModuleTrace"
    
    '// Private member variable to hold the ManagementScope which is used by the various
    '// methods.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ''' <summary>
    ''' Each constructor builds this over the same object that curObj is set to, so SystemProperties
    ''' reads the double-underscore system properties of whichever object is wrapped.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    '// Underlying lateBound WMI object.
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    '// Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean = true
    
    '// Private variable to hold the embedded property representing the instance.
    Private embeddedObj As System.Management.ManagementBaseObject
    
    '// The current WMI object used
    Private curObj As System.Management.ManagementBaseObject
    
    '// Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean = false
    
    '// Below are different overloads of constructors to initialize an instance of the class
    '// with a WMI object.
    Public Sub New()
        ' Delegates with every argument Nothing; because path is Nothing the class check is
        ' skipped and the ManagementObject is created unbound.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    '// Initializes a new instance of the ModuleTrace class.
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' A Nothing scope is handed on unchanged to the ManagementObject constructor, which then
        ' applies its own default scope.
        Me.New(Nothing, path, getOptions)
    End Sub
    
    '// Initializes a new instance of the ModuleTrace class.
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    '// Initializes a new instance of the ModuleTrace class.
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    '// Initializes a new instance of the ModuleTrace class.
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' The class check runs only when a path is given; with a Nothing path the object is
        ' created without validation.
        MyBase.new
        ' curObj is still Nothing at this point, so ManagementClassName yields the constant
        ' Win32_ModuleTrace. Any path whose ClassName matches it case-insensitively, such as
        ' win32_moduletrace, passes without loading the object.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            ' Raised before any field is set, so a rejected path leaves no bound object behind.
            Throw New System.ArgumentException("Class name does not match.")
        End If
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        ' Pointing curObj at the bound object lets every property accessor work the same way
        ' whether the wrapper is bound or embedded.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    '// Initializes a new instance of the ModuleTrace class.
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.new
        ' Accepts the object when its __CLASS is Win32_ModuleTrace or when that name appears in
        ' its __DERIVATION list, so instances of subclasses are also wrapped.
        If (CheckIfProperClass(theObject) = True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '// Initializes a new instance of the ModuleTrace class.
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.new
        If (CheckIfProperClass(theObject) = True) Then
            ' Embedded wrappers leave PrivateLateBoundObject unset. Scope and Path then return
            ' Nothing, setters never call Put, and CommitObject does nothing.
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            ' isEmbedded is checked by every setter and by CommitObject to decide whether a Put on
            ' the bound object is possible.
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '// Property returns the namespace of the WMI class.
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns a fixed value and never consults curObj, unlike ManagementClassName.
            Return "root\CimV2"
        End Get
    End Property
    
    '// Property returns the ManagementClassName of the WMI class.
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Browsable(true)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the constant name so that a missing curObj, a missing ClassPath, or an
            ' empty __CLASS all fall back to Win32_ModuleTrace.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    ' Reads the live __CLASS value, so a wrapper over a subclass instance reports
                    ' the subclass name here. Class checks made after construction compare against
                    ' that name.
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            ' Returns either the live __CLASS value or the constant; it never returns Nothing or
            ' an empty string.
            Return strRet
        End Get
    End Property
    
    '// Property pointing to an embedded object to get System properties of the WMI
    '// instance.
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Browsable(true)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    '// Property returning the underlying lateBound object.
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Browsable(false)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns the embedded object for embedded wrappers and the bound ManagementObject
            ' otherwise, because both are stored in curObj.
            Return Me.curObj
        End Get
    End Property
    
    '// The ManagementScope property is used to set the WMI namespace to which the class is bound
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Only a bound wrapper owns a ManagementObject with a scope; embedded wrappers report
            ' Nothing.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Setting the scope on an embedded wrapper is silently ignored.
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    '// Specifies whether the object is automatically committed when a property is changed.
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            ' Affects only later property writes; switching it back on does not save changes made
            ' while it was off, which still need CommitObject.
            Me.AutoCommitProp = value
        End Set
    End Property
    
    '// The ManagementPath property is used to set the WMI path
    '// to which the object is bound.
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                ' Embedded wrappers have no path of their own, so Nothing is returned for them
                ' below.
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' The new path must name Win32_ModuleTrace or a class derived from it, otherwise
                ' ArgumentException is raised and the bound path stays unchanged.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    '// Static scope means that it is shared by all instances of this
    '// class.
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Browsable(true)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared by every instance and used by GetInstances and CreateInstance whenever no
            ' scope is passed; changing it affects only later calls.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    '// Specifies the security access granted to a user or group.
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Browsable(true)>  _
    Public Property SECURITY_DESCRIPTOR() As Byte()
        Get
            ' Returns the raw array stored in the WMI property, or Nothing when the property holds
            ' no value.
            Return CType(Me.curObj("SECURITY_DESCRIPTOR"),Byte())
        End Get
        Set
            ' The value is written to curObj first so that embedded wrappers and wrappers with
            ' AutoCommit off still keep the change locally.
            Me.curObj("SECURITY_DESCRIPTOR") = value
            If ((Me.isEmbedded = false)  _
                        AndAlso (Me.AutoCommitProp = true)) Then
                ' Each setter call with AutoCommit on is a separate Put, so setting several
                ' properties saves the object several times.
                Me.PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Lets callers tell an unset TIME_CREATED from a stored zero, since the TIME_CREATED getter
    ''' returns 0 in both cases; ShouldSerializeTIME_CREATED depends on it.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Browsable(false)>  _
    Public ReadOnly Property IsTIME_CREATEDNull() As Boolean
        Get
            If (Me.curObj("TIME_CREATED") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The converter displays an empty string instead of 0 when ShouldSerializeTIME_CREATED reports
    ''' no value.
    ''' </summary>
    <TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property TIME_CREATED() As ULong
        Get
            If (Me.curObj("TIME_CREATED") Is Nothing) Then
                ' A missing value is reported as 0; use IsTIME_CREATEDNull to detect that case.
                Return Convert.ToUInt64(0)
            Else
                ' DirectCast needs the stored value to be a boxed UInt64; a value boxed as any
                ' other type throws InvalidCastException.
                Return DirectCast((Me.curObj("TIME_CREATED")),UInt64)
            End If
        End Get
        Set
            ' Assigning the ULong stores a value; only ResetTIME_CREATED clears the property back
            ' to Nothing.
            Me.curObj("TIME_CREATED") = value
            If ((Me.isEmbedded = false)  _
                        AndAlso (Me.AutoCommitProp = true)) Then
                Me.PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    '// Method checks if the passed in object is of the correct class type.
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' The fast path compares only the class name in the path, so no round trip to WMI is made.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' When the names differ, a ManagementObject is built from the same scope, path and
            ' options, and its __CLASS and __DERIVATION are inspected. Reading them fetches the
            ' object from WMI.
            Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    '// Methods checks if the passed in object is of the correct class type.
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' The comparison ignores case and uses the invariant culture, so the current UI culture
        ' cannot change the result.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the ancestor classes of the object. If Win32_ModuleTrace appears
            ' at any index the object is accepted, for example at index 1 of a two-entry list.
            Dim propValue As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (propValue) Is Nothing) Then
                Dim i As Integer = 0
                For i = 0 To (propValue.Length - 1)
                    If (String.Compare(CType(propValue.GetValue(i),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next
            End If
        End If
        ' Reached when neither __CLASS nor any __DERIVATION entry matches, or when __DERIVATION is
        ' Nothing.
        Return false
    End Function
    
    '// Resets SECURITY_DESCRIPTOR to its default value.
    Private Sub ResetSECURITY_DESCRIPTOR()
        ' Found by the component model through the Reset<Property> naming pattern; it clears the
        ' value and saves immediately under the same rules as the setter.
        Me.curObj("SECURITY_DESCRIPTOR") = Nothing
        If ((Me.isEmbedded = false)  _
                    AndAlso (Me.AutoCommitProp = true)) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Found through the ShouldSerialize&lt;Property&gt; naming pattern. WMIValueTypeConverter also
    ''' reaches it through PropertyDescriptor.ShouldSerializeValue to decide whether to show a
    ''' value.
    ''' </summary>
    Private Function ShouldSerializeTIME_CREATED() As Boolean
        If (Me.IsTIME_CREATEDNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '// Resets TIME_CREATED to its default value.
    Private Sub ResetTIME_CREATED()
        ' Setting Nothing removes the value, so IsTIME_CREATEDNull becomes True and the getter
        ' returns 0.
        Me.curObj("TIME_CREATED") = Nothing
        If ((Me.isEmbedded = false)  _
                    AndAlso (Me.AutoCommitProp = true)) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    '// Commits the object.
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Required after changes made with AutoCommit off; on embedded wrappers it does nothing
        ' because there is no bound object to save.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub

    ''' <summary>
    ''' Builds the namespace:class form of the class path from the same literals that GetInstances
    ''' uses.
    ''' </summary>
    Private Shared Function ConstructPath() As String
        Return "root\CimV2:Win32_ModuleTrace"
    End Function
    
    '// Enumerator implementation for enumerating instances of the class.
    Public Shared Function GetInstances() As ModuleTraceCollection
        ' Nothing for both scope and options lets the two-argument overload choose the default
        ' scope and enumeration options.
        Return ModuleTrace.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    ''' <summary>
    ''' The condition becomes the WHERE part of the SelectQuery built in the three-argument
    ''' overload; all properties are selected.
    ''' </summary>
    Public Shared Function GetInstances(ByVal condition As String) As ModuleTraceCollection
        Return ModuleTrace.GetInstances(Nothing, condition, Nothing)
    End Function
    
    ''' <summary>
    ''' selectedProperties limits which properties are returned; with no condition every instance is
    ''' included.
    ''' </summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ModuleTraceCollection
        Return ModuleTrace.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ModuleTraceCollection
        Return ModuleTrace.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ModuleTraceCollection
        ' Scope resolution order: the argument, then the shared StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_ModuleTrace"
        ' The class path always names root\CimV2, even when the chosen scope points elsewhere.
        pathObj.NamespacePath = "root\CimV2"
        ' Passing Nothing for the options uses the default ObjectGetOptions for the class object.
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' EnsureLocatable asks WMI to return path information with each object, so wrappers
            ' built from the results can later Put or Delete. It applies only when the caller
            ' passes no options.
            enumOptions.EnsureLocatable = true
        End If
        ' The collection wraps results lazily; no ModuleTrace exists until an element is
        ' enumerated or copied.
        Return New ModuleTraceCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ModuleTraceCollection
        Return ModuleTrace.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ModuleTraceCollection
        Return ModuleTrace.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ModuleTraceCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery combines the class name, the optional condition and the optional property
        ' list into one WQL query. Nothing for either part means no filter or all properties.
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ModuleTrace", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        ' This overload always uses its own options with EnsureLocatable set; callers cannot
        ' supply other enumeration options here.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        ' Get runs the query, and the returned ManagementObjectCollection is wrapped just like in
        ' the class-based overload.
        Return New ModuleTraceCollection(ObjectSearcher.Get)
    End Function
    
    '// Returns a new instance of the 'ModuleTrace' class.
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As ModuleTrace
        Dim tmpMgmtPath As System.Management.ManagementPath
        Dim tmpMgmtScope As System.Management.ManagementScope = Nothing
        ' Uses the same scope fallback as GetInstances, except that the namespace comes from
        ' CreatedWmiNamespace.
        If (statMgmtScope Is Nothing) Then
            tmpMgmtScope = New System.Management.ManagementScope
            tmpMgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            tmpMgmtScope = statMgmtScope
        End If
        tmpMgmtPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(tmpMgmtScope, tmpMgmtPath, Nothing)
        ' CreateInstance on the class yields an unsaved instance whose __CLASS is
        ' Win32_ModuleTrace, so the wrapper constructor accepts it. It is stored in WMI only after
        ' a Put from an auto-committed setter or CommitObject.
        Return New ModuleTrace(tmpMgmtClass.CreateInstance)
    End Function
    
    '// Deletes a specific instance of the WMI class.
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the WMI instance the bound object refers to; the wrapper's local property values
        ' stay readable afterwards.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Presents a ManagementObjectCollection as a collection of ModuleTrace wrappers, converting
    ''' each element only when it is copied or enumerated.
    ''' </summary>
    Public Class ModuleTraceCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.new
            Me.ObjectCollection = objCollection
        End Sub
        
        ''' <summary>
        ''' Count and IsSynchronized simply pass through to the wrapped WMI collection.
        ''' </summary>
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the wrapper itself rather than the inner collection, so locking on
                ' SyncRoot does not lock the ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The raw ManagementObjects are copied first and then replaced in place, so the target
            ' array must accept both types, for example an Object array.
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            ' Rewrites exactly the copied slots; with index 2 and three objects, slots 2 through 4
            ' are replaced by ModuleTrace wrappers.
            For i = index To (index + Me.ObjectCollection.Count - 1)
                array.SetValue(New ModuleTrace(CType(array.GetValue(i),System.Management.ManagementObject)), i)
            Next
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each enumeration gets a fresh enumerator over the inner collection, wrapped so that
            ' Current yields ModuleTrace objects.
            Return New ModuleTraceEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class ModuleTraceEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.new
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Every read of Current builds a new ModuleTrace, so two reads at the same
                    ' position give distinct wrappers over the same ManagementObject. Each one
                    ' passes through the __CLASS and __DERIVATION check.
                    Return New ModuleTrace(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Moving and resetting are passed straight to the WMI enumerator; no wrapper is
                ' created here.
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '// TypeConverter to handle null values for ValueType
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        ''' <summary>
        ''' The component model supplies the type of the property the attribute is on, ULong for
        ''' TIME_CREATED, and this converter delegates almost everything to that type's standard
        ''' converter.
        ''' </summary>
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.new
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        ''' <summary>
        ''' This override and the ones that follow pass straight through to the base converter; only
        ''' ConvertTo adds behavior.
        ''' </summary>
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
            ' When the owning property reports no value through ShouldSerializeValue, an empty
            ' string is shown. An unset TIME_CREATED therefore displays as blank rather than 0.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            ' With no context, or when a value exists, conversion falls back to the base
            ' converter, for example turning a ULong into its decimal text.
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid show these system properties as an expandable
    ''' node under SystemProperties.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' Holds the object given at construction; each getter reads it live, so values reflect the
        ''' object's current state.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each getter reads one double-underscore system property; the Integer casts give
                ' 0 and the String casts give Nothing when the value is absent.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Returns the ancestor class names that CheckIfProperClass searches to accept
                ' subclass instances.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' The full object path as text; it is filled for objects returned with
                ' EnsureLocatable set.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
