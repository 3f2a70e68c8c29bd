' Wraps one Win32_LogicalShareSecuritySetting object from the root\CimV2 WMI namespace as a
' component whose typed, read-only properties read values by name from the underlying object. A
' wrapper is either bound or embedded. A bound wrapper holds a ManagementObject reachable by path,
' which supports Put, Delete and method calls. An embedded wrapper holds a bare
' ManagementBaseObject, for which scope and path give Nothing, commit does nothing and method
' calls return 0. curObj points at whichever object is held, and every property getter reads
' through it. The shared GetInstances overloads and CreateInstance pick a scope in order: the
' argument, then the shared StaticScope, then a fresh root\CimV2 scope.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports System.Collections
Imports System.Globalization

Public Class LogicalShareSecuritySetting
        Inherits System.ComponentModel.Component

        ''' <summary>
        ''' Exposes the WMI system properties (the double-underscore ones) of whichever object the
        ''' wrapper holds, bound or embedded. It is set once in each constructor.
        ''' </summary>
        Private PrivateSystemProperties As ManagementSystemProperties

        'Private property to hold the WMI namespace in which the class resides.
        Private Shared CreatedWmiNamespace As String = "root\CimV2"

        'Private property to hold the name of WMI class which created this class.
        Private Shared CreatedClassName As String = "Win32_LogicalShareSecuritySetting"

        'Private member variable to hold the ManagementScope which is used by the various
        'methods.
        Private Shared statMgmtScope As Management.ManagementScope = Nothing

        ''' <summary>
        ''' The bound object. It stays Nothing for an embedded wrapper, so Scope, Path, CommitObject
        ''' and the two security-descriptor methods check isEmbedded before touching it. Delete does
        ''' no such check and therefore needs a bound wrapper.
        ''' </summary>
        Private PrivateLateBoundObject As Management.ManagementObject

        'Member variable to store the 'automatic commit' behavior for the class.
        Private AutoCommitProp As Boolean = True

        'Private variable to hold the embedded property representing the instance.
        Private embeddedObj As Management.ManagementBaseObject

        ''' <summary>
        ''' The object all property getters read from. It is either the bound object or the embedded
        ''' one, depending on which constructor ran.
        ''' </summary>
        Private curObj As Management.ManagementBaseObject

        'Flag to indicate if the instance is an embedded object.
        Private isEmbedded As Boolean = False

        'Below are different overloads of constructors to initialize an instance of the 
        'class with a WMI object.
        Sub New()
                ' No path is passed, so the main constructor skips its class check and creates the
                ' ManagementObject from a null path.
                Me.New(CType(Nothing, Management.ManagementScope), CType(Nothing, Management.ManagementPath), CType(Nothing, Management.ObjectGetOptions))
        End Sub

        ''' <summary>
        ''' keyName must not be Nothing, because ConstructPath calls Replace on it.
        ''' </summary>
        Sub New(ByVal keyName As String)
                Me.New(CType(Nothing, Management.ManagementScope), New Management.ManagementPath(LogicalShareSecuritySetting.ConstructPath(keyName)), CType(Nothing, Management.ObjectGetOptions))
        End Sub

        Sub New(ByVal mgmtScope As Management.ManagementScope, ByVal keyName As String)
                Me.New(mgmtScope, New Management.ManagementPath(LogicalShareSecuritySetting.ConstructPath(keyName)), CType(Nothing, Management.ObjectGetOptions))
        End Sub

        Sub New(ByVal path As Management.ManagementPath, ByVal getOptions As Management.ObjectGetOptions)
                Me.New(CType(Nothing, Management.ManagementScope), path, getOptions)
        End Sub

        Sub New(ByVal mgmtScope As Management.ManagementScope, ByVal path As Management.ManagementPath)
                Me.New(mgmtScope, path, CType(Nothing, Management.ObjectGetOptions))
        End Sub

        Sub New(ByVal path As Management.ManagementPath)
                Me.New(CType(Nothing, Management.ManagementScope), path, CType(Nothing, Management.ObjectGetOptions))
        End Sub

        ''' <summary>
        ''' All other path-based overloads forward here. When a path is given it is checked before
        ''' binding: a matching class name passes without a WMI round trip, otherwise the object is
        ''' fetched and its class and ancestors are compared. The check runs before curObj is set,
        ''' so ManagementClassName falls back to the fixed class name during it.
        ''' </summary>
        Sub New(ByVal mgmtScope As Management.ManagementScope, ByVal path As Management.ManagementPath, ByVal getOptions As Management.ObjectGetOptions)
                MyBase.New()
                If Not (path Is Nothing) Then
                        If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                                Throw New ArgumentException("Class name does not match.")
                        End If
                End If
                PrivateLateBoundObject = New Management.ManagementObject(mgmtScope, path, getOptions)
                PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
                ' The system-properties helper and curObj share the same object reference as
                ' PrivateLateBoundObject.
                curObj = PrivateLateBoundObject
        End Sub

        ''' <summary>
        ''' Wraps an existing ManagementObject, such as those produced by enumeration or
        ''' CreateInstance. It is accepted if its __CLASS, or one of its __DERIVATION ancestors,
        ''' equals this class name, compared case-insensitively; otherwise ArgumentException is
        ''' raised.
        ''' </summary>
        Sub New(ByVal theObject As Management.ManagementObject)
                MyBase.New()
                If (CheckIfProperClass(theObject) = True) Then
                        Me.PrivateLateBoundObject = theObject
                        PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
                        Me.curObj = Me.PrivateLateBoundObject
                Else
                        Throw New ArgumentException("Class name does not match.")
                End If
        End Sub

        ''' <summary>
        ''' Wraps an object that has no path of its own, for example a value nested inside another
        ''' WMI object. A ManagementObject argument binds to the previous overload instead, because
        ''' that type is more specific. Setting isEmbedded makes Scope and Path return Nothing,
        ''' turns CommitObject into a no-op, and makes both security-descriptor methods return 0
        ''' without calling WMI.
        ''' </summary>
        Sub New(ByVal theObject As Management.ManagementBaseObject)
                MyBase.New()
                If (CheckIfProperClass(theObject) = True) Then
                        Me.embeddedObj = theObject
                        PrivateSystemProperties = New ManagementSystemProperties(theObject)
                        Me.curObj = Me.embeddedObj
                        Me.isEmbedded = True
                Else
                        Throw New ArgumentException("Class name does not match.")
                End If
        End Sub

        'Property returns the namespace of the WMI class.
        <BrowsableAttribute(true), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property OriginatingNamespace() As String
                Get
                        ' Returns the constant regardless of where the object actually lives;
                        ' SystemProperties.NAMESPACE gives the object's own namespace.
                        OriginatingNamespace = "root\CimV2"
                End Get
        End Property

        'Property returns the name of WMI class.
        <BrowsableAttribute(true), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property ManagementClassName() As String
                Get
                        ' Starts from the name this wrapper was created for. It switches to the
                        ' object's __CLASS only when an object with a class path is held and
                        ' __CLASS is non-empty. So a subclass instance reports its subclass name,
                        ' while during construction, with curObj still Nothing, the fixed name is
                        ' returned.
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

        'Property pointing to the WMI object holding the system properties.
        <BrowsableAttribute(True), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SystemProperties() As ManagementSystemProperties
                Get
                        SystemProperties = PrivateSystemProperties
                End Get
        End Property

        <BrowsableAttribute(false), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property LateBoundObject() As Management.ManagementBaseObject
                Get
                        ' Gives callers the bound or embedded object itself, so they can reach WMI
                        ' properties this class does not expose.
                        LateBoundObject = curObj
                End Get
        End Property

        <BrowsableAttribute(true), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property Scope() As Management.ManagementScope
                Get
                        ' Embedded objects have no scope, so Nothing is returned here and the
                        ' setter below ignores any value in that case.
                        If (isEmbedded = False) Then
                                Scope = PrivateLateBoundObject.Scope
                        Else
                                Scope = Nothing
                        End If
                End Get
                Set(Value As Management.ManagementScope)
                        If (isEmbedded = False) Then
                                PrivateLateBoundObject.Scope = Value
                        End If
                End Set
        End Property

        'Property to show the commit behaviour (True = automatically commits changes made on properties)
        <BrowsableAttribute(false), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property AutoCommit() As Boolean
                Get
                        AutoCommit = AutoCommitProp
                End Get
                Set(Value As Boolean)
                        ' Only stored and returned here; changes reach WMI through CommitObject.
                        AutoCommitProp = value
                End Set
        End Property

        'Property returns the full path of the WMI object.
        <BrowsableAttribute(true)> _
        Public Property Path() As Management.ManagementPath
                Get
                        If (isEmbedded = False) Then
                                Path = PrivateLateBoundObject.Path
                        Else
                                Path = Nothing
                        End If
                End Get
                Set(Value As Management.ManagementPath)
                        ' The new path is checked with no scope or options. If its class name
                        ' differs from this class, as with a subclass path, the object is fetched
                        ' to compare ancestors. A mismatch raises ArgumentException and leaves the
                        ' old path in place.
                        If (isEmbedded = False) Then
                                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                                        Throw New ArgumentException("Class name does not match.")
                                End If
                                PrivateLateBoundObject.Path = value
                        End If
                End Set
        End Property

        'Public static scope property which is used by the various methods.
        <BrowsableAttribute(True), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Shared Property StaticScope() As System.Management.ManagementScope
                Get
                        ' Shared by every instance in the process. GetInstances and CreateInstance
                        ' use it whenever no scope is passed, so setting it once redirects all of
                        ' them, for example to a remote machine's namespace.
                        Return statMgmtScope
                End Get
                Set(Value As Management.ManagementScope)
                        statMgmtScope = Value
                End Set
        End Property

        <BrowsableAttribute(true), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
         Description("A short textual description (one-line string) of the CIM_Setting object.")> _
        Public ReadOnly Property Caption() As String
                Get
                        ' CStr of a null property value gives Nothing, so Caption, Description,
                        ' Name and SettingID return Nothing when WMI holds no value.
                        Caption = CStr(curObj("Caption"))
                End Get
        End Property

        <BrowsableAttribute(false), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsControlFlagsNull() As Boolean
                Get
                        ' Lets callers tell a stored 0 from no value at all, since ControlFlags
                        ' reports both as 0. It also drives ShouldSerializeControlFlags.
                        If (curObj("ControlFlags") Is Nothing) Then
                                IsControlFlagsNull = True
                        Else
                                IsControlFlagsNull = False
                        End If
                End Get
        End Property

        <BrowsableAttribute(true), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
         Description("Inheritance-related flags.  See SECURITY_DESCRIPTOR_CONTROL"), _
         TypeConverter(GetType(WMIValueTypeConverter))> _
        Public ReadOnly Property ControlFlags() As UInteger
                Get
                        ' A null value maps to 0. Otherwise the boxed value is unboxed with
                        ' DirectCast, which requires it to already be a UInteger (a WMI uint32),
                        ' not another numeric type.
                        If (curObj("ControlFlags") Is Nothing) Then
                                ControlFlags = System.Convert.ToUInt32(0)
                        Else
                                ControlFlags = DirectCast(curObj("ControlFlags"), UInteger)
                        End If
                End Get
        End Property

        <BrowsableAttribute(true), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
         Description("A textual description of the CIM_Setting object.")> _
        Public ReadOnly Property Description() As String
                Get
                        Description = CStr(curObj("Description"))
                End Get
        End Property

        <BrowsableAttribute(true), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
         Description("The name of the share")> _
        Public ReadOnly Property Name() As String
                Get
                        Name = CStr(curObj("Name"))
                End Get
        End Property

        <BrowsableAttribute(true), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
         Description("The identifier by which the CIM_Setting object is known.")> _
        Public ReadOnly Property SettingID() As String
                Get
                        SettingID = CStr(curObj("SettingID"))
                End Get
        End Property

        'The constructor of the object calls this Private function. If the class name is
        'not equal to the name of the class which created the current instance then
        'the exception is raised.
        Private Function CheckIfProperClass(ByVal mgmtScope As Management.ManagementScope, ByVal path As Management.ManagementPath, ByVal OptionsParam As Management.ObjectGetOptions) As Boolean
                ' The cheap test compares only path.ClassName, case-insensitively; for example,
                ' "win32_logicalsharesecuritysetting" matches. A path naming a subclass, or one
                ' without a class name, falls through: a ManagementObject is built so its __CLASS
                ' and __DERIVATION can be compared instead.
                If ((Not (path Is Nothing)) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
                        CheckIfProperClass = True
                Else
                        CheckIfProperClass = CheckIfProperClass(New Management.ManagementObject(mgmtScope, path, OptionsParam))
                End If
        End Function

        Private Function CheckIfProperClass(ByVal theObj As Management.ManagementBaseObject) As Boolean
                ' An exact class match is accepted first. Otherwise the ancestor list in
                ' __DERIVATION is searched, so an instance of a class derived from
                ' Win32_LogicalShareSecuritySetting is accepted too. For example, a __DERIVATION
                ' holding this class name at index 0 returns True on the first pass.
                If ((Not (theObj Is Nothing)) AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
                        CheckIfProperClass = True
                Else
                        Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
                        If Not (parentClasses Is Nothing) Then
                                Dim count As Integer = 0
                                count = 0
                                ' Returns True on the first case-insensitive match. False results
                                ' only when every ancestor differs or __DERIVATION is Nothing.
                                While (count < parentClasses.Length)
                                        If (String.Compare(CStr(parentClasses.GetValue(count)), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                                                CheckIfProperClass = True
                                                Exit Function
                                        End If
                                        count = count + 1
                                End While
                        End If
                        CheckIfProperClass = False
                End If
        End Function

        'This method checks whether there is a value set for the ControlFlags property.
        'This method is internally used in the object serialization method.
        Private Function ShouldSerializeControlFlags() As Boolean
                ' Found by name convention: ComponentModel's property descriptor for ControlFlags
                ' calls ShouldSerializeControlFlags. When it returns False,
                ' WMIValueTypeConverter.ConvertTo yields an empty string, so a null ControlFlags
                ' shows blank in a property grid rather than 0.
                If (Me.IsControlFlagsNull = False) Then
                        ShouldSerializeControlFlags = True
                Else
                        ShouldSerializeControlFlags = false
                End If
        End Function

        <BrowsableAttribute(true)> _
        Public Sub CommitObject()
                ' Writes the bound object back with Put, which is how an instance from
                ' CreateInstance gets stored in WMI. Embedded wrappers are skipped because they
                ' have no path to write to.
                If (isEmbedded = False) Then
                        PrivateLateBoundObject.Put()
                End If
        End Sub

        'Function used to create the path for an instanace in WMI.
        Private Shared Function ConstructPath(ByVal keyName As String) As String
                Dim strPath As String = "root\CimV2:Win32_LogicalShareSecuritySetting"
                ' For keyName Public this gives
                ' root\CimV2:Win32_LogicalShareSecuritySetting.Name="Public". Name is the
                ' key property used to address the instance. Backslashes and quotes in
                ' keyName are escaped.
                strPath = String.Concat(strPath, ".Name=", """", keyName.Replace("\", "\\").Replace("""", "\"""), """")
                ConstructPath = strPath
        End Function

        Public Overloads Shared Function GetInstances() As LogicalShareSecuritySettingCollection
                ' Enumerates every instance with default options, the same as passing Nothing for
                ' both scope and options.
                GetInstances = GetInstances(CType(Nothing, Management.ManagementScope), CType(Nothing, Management.EnumerationOptions))
        End Function

        Public Overloads Shared Function GetInstances(ByVal condition As String) As LogicalShareSecuritySettingCollection
                ' condition is the body of a WQL WHERE clause without the keyword, for example
                ' Name='Public'. It is placed into a SelectQuery by the three-argument overload.
                GetInstances = GetInstances(Nothing, condition, Nothing)
        End Function

        Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As LogicalShareSecuritySettingCollection
                GetInstances = GetInstances(Nothing, Nothing, selectedProperties)
        End Function

        Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LogicalShareSecuritySettingCollection
                GetInstances = GetInstances(Nothing, condition, selectedProperties)
        End Function

        ''' <summary>
        ''' Enumeration path: resolves the scope (argument, then StaticScope, then a new root\CimV2
        ''' scope), binds the class object, and asks it for its instances.
        ''' </summary>
        Public Overloads Shared Function GetInstances(ByVal mgmtScope As Management.ManagementScope, ByVal enumOptions As Management.EnumerationOptions) As LogicalShareSecuritySettingCollection

                If (mgmtScope Is Nothing) Then
                        If (statMgmtScope Is Nothing) Then
                                ' Only the namespace of this fresh default scope is set; the rest
                                ' keeps the ManagementScope defaults.
                                mgmtScope = New Management.ManagementScope()
                                mgmtScope.Path.NamespacePath = "root\CimV2"
                        Else
                                mgmtScope = statMgmtScope
                        End If
                End If
                Dim pathObj As New Management.ManagementPath()
                pathObj.ClassName = "Win32_LogicalShareSecuritySetting"
                pathObj.NamespacePath = "root\CimV2"
                Dim ClassObj As New Management.ManagementClass(mgmtScope, pathObj, Nothing)

                ' Caller-supplied options are used exactly as given. Only when none are passed are
                ' defaults built with EnsureLocatable on, which keeps each returned object
                ' addressable by path for later Put, Delete or method calls.
                If (enumOptions Is Nothing) Then
                        enumOptions = New Management.EnumerationOptions()
                        enumOptions.EnsureLocatable = true
                End If

                ' The ManagementObjectCollection is wrapped, not copied. Each element becomes a
                ' LogicalShareSecuritySetting only when it is enumerated or copied out.
                GetInstances = New LogicalShareSecuritySettingCollection(ClassObj.GetInstances(enumOptions))
        End Function

        Public Overloads Shared Function GetInstances(ByVal mgmtScope As Management.ManagementScope, ByVal condition As String) As LogicalShareSecuritySettingCollection
                GetInstances = GetInstances(mgmtScope, condition, Nothing)
        End Function

        Public Overloads Shared Function GetInstances(ByVal mgmtScope As Management.ManagementScope, ByVal selectedProperties() As String) As LogicalShareSecuritySettingCollection
                GetInstances = GetInstances(mgmtScope, Nothing, selectedProperties)
        End Function

        ''' <summary>
        ''' Query path: builds a WQL select over this class from condition and selectedProperties,
        ''' either of which may be Nothing, and runs it with a ManagementObjectSearcher. The scope
        ''' is resolved the same way as in the enumeration overload.
        ''' </summary>
        Public Overloads Shared Function GetInstances(ByVal mgmtScope As Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As LogicalShareSecuritySettingCollection

                If (mgmtScope Is Nothing) Then
                        If (statMgmtScope Is Nothing) Then
                                mgmtScope = New Management.ManagementScope()
                                mgmtScope.Path.NamespacePath = "root\CimV2"
                        Else
                                mgmtScope = statMgmtScope
                        End If
                End If

                Dim ObjectSearcher As New Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_LogicalShareSecuritySetting", condition, selectedProperties))

                ' Unlike the enumeration overload, this one always uses its own fresh options with
                ' EnsureLocatable on; callers cannot supply options here.
                Dim enumOptions As New Management.EnumerationOptions()

                enumOptions.EnsureLocatable = true

                ObjectSearcher.Options = enumOptions

                GetInstances = New LogicalShareSecuritySettingCollection(ObjectSearcher.Get)
        End Function

        'Constructor used to create a very fresh instance which can be used to create a 
        'new WMI object.
        <BrowsableAttribute(true)> _
        Public Shared Function CreateInstance() As LogicalShareSecuritySetting
                ' Resolves the scope like GetInstances, spawns a blank instance from the class
                ' object, and wraps it through the ManagementObject constructor. The class check
                ' there passes because the spawned object's __CLASS is this class. Nothing is
                ' stored in WMI until CommitObject is called.
                Dim mgmtPath As Management.ManagementPath
                Dim mgmtScope As Management.ManagementScope = Nothing
                If (statMgmtScope Is Nothing) Then
                        mgmtScope = New Management.ManagementScope()
                        mgmtScope.Path.NamespacePath = CreatedWmiNamespace
                Else
                        mgmtScope = statMgmtScope
                End If
                mgmtPath = New Management.ManagementPath(CreatedClassName)
                CreateInstance = New LogicalShareSecuritySetting(New Management.ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance())
        End Function

        <BrowsableAttribute(true)> _
        Public Sub Delete()
                ' Removes the instance from WMI through the bound object. An embedded wrapper has
                ' no bound object, so this needs a bound instance.
                PrivateLateBoundObject.Delete()
        End Sub

        'Enumerator implementation to enumerate instances of the class.
        Public Class LogicalShareSecuritySettingCollection
                Implements ICollection

                ''' <summary>
                ''' The underlying WMI result set. Count, IsSynchronized, CopyTo and enumeration all
                ''' defer to it.
                ''' </summary>
                Private ObjectCollection As Management.ManagementObjectCollection

                Public Sub New(ByVal objCollection As Management.ManagementObjectCollection)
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
                                ' SyncRoot is this wrapper rather than the inner collection, so
                                ' locking on it does not lock the underlying
                                ' ManagementObjectCollection.
                                SyncRoot = Me
                        End Get
                End Property

                Public Sub CopyTo(ByVal [array] As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
                        ' Works in two passes: the raw ManagementObjects are copied into the array
                        ' first, then each copied slot is replaced in place by a wrapper. For
                        ' example, index 2 with 3 results fills slots 2, 3 and 4, then rewraps
                        ' slots 2 through 4. The array's element type must accept both
                        ' ManagementObject and LogicalShareSecuritySetting, as Object() does.
                        ObjectCollection.CopyTo([array], index)
                        Dim nCtr As Integer
                        For nCtr = index To index + ObjectCollection.Count - 1
                                [array].SetValue(New LogicalShareSecuritySetting(CType([array].GetValue(nCtr),Management.ManagementObject)), nCtr)
                        Next nCtr
                End Sub

                Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
                        ' Wraps the inner WMI enumerator so that items come out as
                        ' LogicalShareSecuritySetting rather than ManagementObject.
                        GetEnumerator = New LogicalShareSecuritySettingEnumerator(ObjectCollection.GetEnumerator)
                End Function

                Public Class LogicalShareSecuritySettingEnumerator
                        Implements System.Collections.IEnumerator

                        Private ObjectEnumerator As Management.ManagementObjectCollection.ManagementObjectEnumerator

                        Public Sub New(ByVal objEnum As Management.ManagementObjectCollection.ManagementObjectEnumerator)
                                ObjectEnumerator = objEnum
                        End Sub

                        Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                                Get
                                        ' Builds a new wrapper, including its class check, on
                                        ' every read. Two reads of Current at the same position
                                        ' therefore return different wrapper objects over the same
                                        ' ManagementObject.
                                        Current = New LogicalShareSecuritySetting(CType(ObjectEnumerator.Current,Management.ManagementObject))
                                End Get
                        End Property

                        Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                                MoveNext = ObjectEnumerator.MoveNext
                        End Function

                        Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                                ' Defers entirely to the WMI enumerator; no position is kept here.
                                ObjectEnumerator.Reset()
                        End Sub
                End Class
        End Class

        ''' <summary>
        ''' Delegates every conversion to the standard converter for the property's type, UInteger
        ''' for ControlFlags. The one change is in ConvertTo: it returns an empty string when the
        ''' property reports it should not be serialized, so a null value displays blank instead of
        ''' its default.
        ''' </summary>
        Public Class WMIValueTypeConverter
                Inherits TypeConverter

                Private baseConverter As TypeConverter

                Public Sub New(ByVal baseType As System.Type)
                        ' Receives the property's type when ComponentModel creates the converter
                        ' from the TypeConverter attribute. The base converter is looked up once
                        ' here and reused for every call.
                        Me.baseConverter = TypeDescriptor.GetConverter(baseType)
                End Sub

                Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
                        CanConvertFrom = baseConverter.CanConvertFrom(context, srcType)
                End Function

                Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
                        CanConvertTo = baseConverter.CanConvertTo(context, destinationType)
                End Function

                Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
                        ConvertFrom = baseConverter.ConvertFrom(context, culture, value)
                End Function

                Public Overloads Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
                        CreateInstance = baseConverter.CreateInstance(context, dictionary)
                End Function

                Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
                        GetCreateInstanceSupported = baseConverter.GetCreateInstanceSupported(context)
                End Function

                Public Overloads Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As PropertyDescriptorCollection
                        GetProperties = baseConverter.GetProperties(context, value, attributeVar)
                End Function

                Public Overloads Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
                        GetPropertiesSupported = baseConverter.GetPropertiesSupported(context)
                End Function

                Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
                        GetStandardValues = baseConverter.GetStandardValues(context)
                End Function

                Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
                        GetStandardValuesExclusive = baseConverter.GetStandardValuesExclusive(context)
                End Function

                Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
                        GetStandardValuesSupported = baseConverter.GetStandardValuesSupported(context)
                End Function

                Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
                        ' With no context, such as a direct call outside a property grid, the
                        ' value converts normally. With a context, ShouldSerializeValue decides
                        ' whether to blank it; for ControlFlags that means
                        ' ShouldSerializeControlFlags.
                        If Not (context Is Nothing) Then
                                If Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
                                        Return ""
                                End If
                        End If
                        ConvertTo = baseConverter.ConvertTo(context, culture, value, destinationType)
                End Function
        End Class

        'Function to invoke a WMI method.
        Public Function GetSecurityDescriptor(ByRef Descriptor As Management.ManagementBaseObject) As UInteger
                ' Embedded wrappers return 0 and set Descriptor to Nothing without contacting WMI.
                If (isEmbedded = False) Then
                        Dim inParams As Management.ManagementBaseObject = Nothing

                        ' The caller's EnablePrivileges setting on the bound object's scope
                        ' options is saved, so it can be put back after the call runs with
                        ' privileges on.
                        Dim curEnablePrivileges As Boolean = PrivateLateBoundObject.Scope.Options.EnablePrivileges
                        PrivateLateBoundObject.Scope.Options.EnablePrivileges = true

                        ' GetSecurityDescriptor takes no input arguments, so inParams stays
                        ' Nothing. The descriptor comes back as the Descriptor output property and
                        ' is handed to the caller through the ByRef argument.
                        Dim outParams As Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("GetSecurityDescriptor", inParams, Nothing)


                        ' Access the properties of the parameters objects to obtain return data
                        Descriptor = CType(outParams.Properties("Descriptor").Value,Management.ManagementBaseObject)

                        ' Restore privileges
                        PrivateLateBoundObject.Scope.Options.EnablePrivileges = curEnablePrivileges

                        ' ReturnValue is the WMI method's own status code, converted to UInteger
                        ' and passed through unchanged.
                        GetSecurityDescriptor = System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
                Else
                        Descriptor = Nothing
                        GetSecurityDescriptor = System.Convert.ToUInt32(0)
                End If
        End Function

        'Function to invoke a WMI method.
        Public Function SetSecurityDescriptor(ByVal Descriptor As Management.ManagementBaseObject) As UInteger
                If (isEmbedded = False) Then
                        Dim inParams As Management.ManagementBaseObject = Nothing

                        ' Same save, enable and restore of EnablePrivileges as in
                        ' GetSecurityDescriptor, bracketing the method call.
                        Dim curEnablePrivileges As Boolean = PrivateLateBoundObject.Scope.Options.EnablePrivileges
                        PrivateLateBoundObject.Scope.Options.EnablePrivileges = true

                        ' GetMethodParameters supplies an input object shaped for
                        ' SetSecurityDescriptor. The caller's descriptor is placed in it as the
                        ' Descriptor argument before the invoke.
                        inParams = PrivateLateBoundObject.GetMethodParameters("SetSecurityDescriptor")
                        inParams("Descriptor") = Descriptor

                        Dim outParams As Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetSecurityDescriptor", inParams, Nothing)


                        ' Restore privileges
                        PrivateLateBoundObject.Scope.Options.EnablePrivileges = curEnablePrivileges

                        SetSecurityDescriptor = System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
                Else
                        ' Embedded wrappers return 0 without sending the descriptor anywhere.
                        SetSecurityDescriptor = System.Convert.ToUInt32(0)
                End If
        End Function


        ''' <summary>
        ''' Read-only view over one object's WMI system properties. ExpandableObjectConverter lets a
        ''' property grid show them as a nested, expandable node under SystemProperties.
        ''' </summary>
        <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
        Public Class ManagementSystemProperties
                Private PrivateLateBoundObject As Management.ManagementBaseObject

                Public Sub New(ByVal ManagedObject As Management.ManagementBaseObject)
                        PrivateLateBoundObject = ManagedObject
                End Sub

                <BrowsableAttribute(True)> _
                Public ReadOnly Property GENUS() As Integer
                        Get
                                ' CInt of a null value gives 0, so GENUS and PROPERTY_COUNT read 0
                                ' when the value is absent. The string properties give Nothing in
                                ' that case.
                                GENUS = CInt(PrivateLateBoundObject("__GENUS"))
                        End Get
                End Property

                <BrowsableAttribute(True)> _
                Public ReadOnly Property [CLASS]() As String
                        Get
                                [CLASS] = CStr(PrivateLateBoundObject("__CLASS"))
                        End Get
                End Property

                <BrowsableAttribute(True)> _
                Public ReadOnly Property SUPERCLASS() As String
                        Get
                                SUPERCLASS = CStr(PrivateLateBoundObject("__SUPERCLASS"))
                        End Get
                End Property

                <BrowsableAttribute(True)> _
                Public ReadOnly Property DYNASTY() As String
                        Get
                                DYNASTY = CStr(PrivateLateBoundObject("__DYNASTY"))
                        End Get
                End Property

                <BrowsableAttribute(True)> _
                Public ReadOnly Property RELPATH() As String
                        Get
                                RELPATH = CStr(PrivateLateBoundObject("__RELPATH"))
                        End Get
                End Property

                <BrowsableAttribute(True)> _
                Public ReadOnly Property PROPERTY_COUNT() As Integer
                        Get
                                PROPERTY_COUNT = CInt(PrivateLateBoundObject("__PROPERTY_COUNT"))
                        End Get
                End Property

                <BrowsableAttribute(True)> _
                Public ReadOnly Property DERIVATION() As String()
                        Get
                                ' The ancestor chain that CheckIfProperClass searches, listed
                                ' nearest parent first. A null value stays Nothing through CType.
                                DERIVATION = CType(PrivateLateBoundObject("__DERIVATION"),String())
                        End Get
                End Property

                <BrowsableAttribute(True)> _
                Public ReadOnly Property SERVER() As String
                        Get
                                SERVER = CStr(PrivateLateBoundObject("__SERVER"))
                        End Get
                End Property

                <BrowsableAttribute(True)> _
                Public ReadOnly Property [NAMESPACE]() As String
                        Get
                                [NAMESPACE] = CStr(PrivateLateBoundObject("__NAMESPACE"))
                        End Get
                End Property

                <BrowsableAttribute(True)> _
                Public ReadOnly Property PATH() As String
                        Get
                                ' The full object path, including server and namespace. RELPATH
                                ' gives the same address without those two parts.
                                PATH = CStr(PrivateLateBoundObject("__PATH"))
                        End Get
                End Property
        End Class

End Class
