' Wraps the WMI class Win32_SystemConfigurationChangeEvent in root\CimV2 as a strongly typed
' component. An instance is either bound to a WMI object reached by path, or it wraps an embedded
' ManagementBaseObject. Every constructor validates the class and then points curObj at the active
' object, and each typed property reads or writes through curObj. Setters on a bound object call
' Put at once while AutoCommit is true; otherwise changes wait for CommitObject. Shared
' GetInstances overloads query WMI and pass the results to a nested collection whose enumerator
' wraps each ManagementObject lazily, while a converter, a system-properties helper and an enum
' support designer display and EventType decoding.
Imports System.ComponentModel
Imports System.Management


''' <summary>
''' Derives from Component so property grids and designers honor the Browsable,
''' DesignerSerializationVisibility and TypeConverter attributes placed on its properties.
''' </summary>
Public Class SystemConfigurationChangeEvent
	Inherits System.ComponentModel.Component
   
   
   'Private property to hold the WMI namespace in which the class resides.
   Private Shared CreatedWmiNamespace As String = "root\CimV2"
   
   'Private property to hold the name of WMI class which created this class.
   Private Shared CreatedClassName As String = "Win32_SystemConfigurationChangeEvent"
   
   'Private member variable to hold the ManagementClass created as part of System.Management namespace
   Private PrivateLateBoundObject As ManagementObject
   
   'Member variable to hold the Autocommit value
   Private AutoCommitProp As Boolean = True
   
   'Private variable to hold the embedded property representing the instance.
   Private embeddedObj As ManagementBaseObject
   
   ''' <summary>
   ''' Points at whichever object is active, PrivateLateBoundObject for bound instances or
   ''' embeddedObj for embedded ones, so every property accessor works in both modes without
   ''' branching. It stays Nothing until a constructor assigns it, which ManagementClassName relies
   ''' on during validation.
   ''' </summary>
   Private curObj As ManagementBaseObject
   
   'Flag to indicate if the instance is an embedded object.
   Private isEmbedded As Boolean = False
   
   'Below are different overloads of constructors to initialize an instance of the class
   'with a WMI object.
   Public Sub New()
       ' Passing a Nothing path skips the class check in the three-argument constructor, so this
       ' yields an unbound ManagementObject whose path can be set later through Path.
       Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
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
   ''' All path-based overloads end here; a missing scope, path or options are passed on as Nothing
   ''' and left to ManagementObject to handle.
   ''' </summary>
   Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
       MyBase.New()
       ' The check runs only when a path is given. Because curObj is still Nothing here,
       ' ManagementClassName falls back to the stored class name, so a path naming
       ' Win32_SystemConfigurationChangeEvent in any letter case passes without binding another
       ' object.
       If ((Not (path) Is Nothing)  _
                   AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
           Throw New ArgumentException("Class name does not match.")
       End If
       PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
       ' The system-properties helper must wrap the same object as curObj so its __CLASS, __PATH
       ' and similar values describe this instance.
       PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
       curObj = PrivateLateBoundObject
   End Sub
   
   ''' <summary>
   ''' Used for bound objects, including those produced by CreateInstance and by the collection and
   ''' enumerator; the object is accepted only if its __CLASS or an entry of its __DERIVATION
   ''' matches the class name.
   ''' </summary>
   Public Sub New(ByVal theObject As ManagementObject)
       MyBase.New()
       If (CheckIfProperClass(theObject) = True) Then
           PrivateLateBoundObject = theObject
           PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
           curObj = PrivateLateBoundObject
       Else
           Throw New ArgumentException("Class name does not match.")
       End If
   End Sub
   
   ''' <summary>
   ''' An embedded object has no path or scope of its own, so this overload sets isEmbedded, which
   ''' makes Scope and Path return Nothing, makes their setters do nothing, and stops setters,
   ''' resets and CommitObject from calling Put.
   ''' </summary>
   Public Sub New(ByVal theObject As ManagementBaseObject)
       MyBase.New()
       If (CheckIfProperClass(theObject) = True) Then
           embeddedObj = theObject
           PrivateSystemProperties = New ManagementSystemProperties(theObject)
           curObj = embeddedObj
           isEmbedded = true
       Else
           Throw New ArgumentException("Class name does not match.")
       End If
   End Sub
   
   'Property returns the namespace of the WMI class.
   <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
   <Browsable(true)>  _
   Public ReadOnly Property OriginatingNamespace() As String
       Get
           ' Returns the fixed namespace string rather than reading __NAMESPACE from the object,
           ' so the value does not follow changes made through Scope.
           Return "root\CimV2"
       End Get
   End Property
   
   'Property returns the name of the WMI class.
   <Browsable(true)>  _
   <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
   Public ReadOnly Property ManagementClassName() As String
       Get
           ' Starts from the stored class name and replaces it with the object's __CLASS only when
           ' curObj exists, has a class path, and __CLASS is a non-empty string; in every other
           ' case the stored name stands.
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
   
   'Property pointing to an embedded object to get System properties of the WMI object.
   <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
   <Browsable(true)>  _
   Public ReadOnly Property SystemProperties() As ManagementSystemProperties
       Get
           Return PrivateSystemProperties
       End Get
   End Property
   
   'Property returning the underlying lateBound object.
   <browsable(false)>  _
   <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
   Public ReadOnly Property LateBoundObject() As ManagementBaseObject
       Get
           ' Gives direct access to the wrapped object, letting callers read properties this class
           ' does not expose as typed members.
           return curObj
       End Get
   End Property
   
   'Property representing the scope (namespace) of the object.
   <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
   <Browsable(true)>  _
   Public Property Scope() As ManagementScope
       Get
           ' Embedded objects have no scope, so Nothing is returned for them and assignments are
           ' ignored without error in the setter below.
           If (isEmbedded = false) Then
               Return PrivateLateBoundObject.Scope
           Else
               Return Nothing
           End If
       End Get
       Set
           if (isEmbedded = false) then
               PrivateLateBoundObject.Scope = value
           End If
       End Set
   End Property
   
   'Property representing the Autocommit setting of the object.
   <Browsable(false)>  _
   <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
   Public Property AutoCommit() As Boolean
       Get
           ' Only the flag is stored; switching it back to true does not write earlier edits, so
           ' those still need CommitObject.
           Return AutoCommitProp
       End Get
       Set
           AutoCommitProp = value
       End Set
   End Property
   
   'Property representing the Path (reference) of the object.
   <Browsable(true)>  _
   Public Property Path() As ManagementPath
       Get
           If (isEmbedded = false) Then
               Return PrivateLateBoundObject.Path
           Else
               Return Nothing
           End If
       End Get
       Set
           If (isEmbedded = false) Then
               ' A new path is checked before it is applied; when its class name differs from the
               ' current class name, the check binds a new ManagementObject to that path and
               ' inspects its __CLASS and __DERIVATION.
               If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                   Throw New ArgumentException("Class name does not match.")
               End If
               PrivateLateBoundObject.Path = value
           End If
       End Set
   End Property
   
   'Public static scope property which is used by the various methods.
   <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
   <Browsable(true)>  _
   Public Shared Property StaticScope() As ManagementScope
       Get
           ' Shared by all instances; the shared GetInstances overloads and CreateInstance use it
           ' whenever no scope is passed, and build a fresh root\CimV2 scope when it is Nothing.
           Return statMgmtScope
       End Get
       Set
           statMgmtScope = value
       End Set
   End Property
   Private Shared statMgmtScope As ManagementScope  = Nothing

   ''' <summary>
   ''' Set by every constructor to wrap the same object that becomes curObj, and exposed through
   ''' SystemProperties.
   ''' </summary>
   Private PrivateSystemProperties As ManagementSystemProperties
   
   'The IsNull functions return boolean value indicating whether the specified property has a 
   'NULL value. These functions are present for Nullable properties only.
   <browsable(false)>  _
   <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
   Public ReadOnly Property IsEventTypeNull() As Boolean
       Get
           ' WMI returns Nothing for an unset property, so this reports whether EventType is null;
           ' ShouldSerializeEventType uses it to decide whether the designer shows a value.
           If (curObj("EventType") Is Nothing) Then
               Return true
           End If
           Return false
       End Get
   End Property
   
   'Property indicates device change notification event type.
   ' Valid values are:
   '    <c>Configuration Changed</c>
   '    <c>Device Arrival</c>
   '    <c>Device Removal</c>
   '    <c>Docking</c>
   <ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)),  _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
    DescriptionAttribute("The EventType property indicates what type of device change notification even" &  _
       "t has occurred."),  _
    BrowsableAttribute(true)>  _
   Public ReadOnly Property EventType() As EventTypeValues
       Get
           ' A null EventType maps to 0, which is INVALID_ENUM_VALUE, so callers must test
           ' IsEventTypeNull to tell an unset value from a real one.
           If (curObj("EventType") Is Nothing) Then
               Return CType(0,EventTypeValues)
           End If
           ' Convert.ToInt32 accepts whatever integer type WMI boxes the value in; a stored 2, for
           ' example, becomes Device_Arrival and a stored 4 becomes Docking.
           Return CType(System.Convert.ToInt32(curObj("EventType")),EventTypeValues)
       End Get
   End Property
   
   'Property returns security descriptor for this event.
   <BrowsableAttribute(true)>  _
   <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
   Public Property SECURITY_DESCRIPTOR() As Byte()
       Get
           Return CType(curObj("SECURITY_DESCRIPTOR"),Byte())
       End Get
       Set
           ' The write lands on curObj first; only a bound object with AutoCommit on is pushed to
           ' WMI immediately, so edits to an embedded object stay in memory.
           curObj("SECURITY_DESCRIPTOR") = value
           If ((isEmbedded = false)  _
                       AndAlso (AutoCommitProp = true)) Then
               PrivateLateBoundObject.Put
           End If
       End Set
   End Property
   
   'The IsNull functions return boolean value indicating whether the specified property has a 
   'NULL value. These functions are present for Nullable properties only.
   <browsable(false)>  _
   <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
   Public ReadOnly Property IsTIME_CREATEDNull() As Boolean
       Get
           If (curObj("TIME_CREATED") Is Nothing) Then
               Return true
           End If
           Return false
       End Get
   End Property
   
   ' Property indicates the time when this event was created.
   <BrowsableAttribute(true),  _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
    ComponentModel.TypeConverter(GetType(WMIValueTypeConverter))>  _
   Public Property TIME_CREATED() As ULong
       Get
           If (curObj("TIME_CREATED") Is Nothing) Then
               Return CType(0,ULong)
           End If
           ' DirectCast needs the boxed value to be exactly a ULong; the null check above covers
           ' the unset case by returning 0.
           Return DirectCast(curObj("TIME_CREATED"),ULong)
       End Get
       Set
           ' Follows the same commit rule as SECURITY_DESCRIPTOR: the value is stored on curObj
           ' and Put runs only for bound objects with AutoCommit on.
           curObj("TIME_CREATED") = value
           If ((isEmbedded = false)  _
                       AndAlso (AutoCommitProp = true)) Then
               PrivateLateBoundObject.Put
           End If
       End Set
   End Property
   
   ''' <summary>
   ''' Validates a path. A case-insensitive, invariant-culture match of the path's class name
   ''' against ManagementClassName returns true at once; otherwise the path is bound to a new
   ''' ManagementObject and judged by the object-based overload.
   ''' </summary>
   Private Function CheckIfProperClass(mgmtScope As ManagementScope, path As ManagementPath, OptionsParam As ObjectGetOptions) As Boolean
       If ((Not (path) Is Nothing)  _
                   AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
           Return true
       Else
           ' Also reached when path is Nothing, since the first test requires a path.
           Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
       End If
   End Function
   
   ''' <summary>
   ''' Accepts an object whose __CLASS matches the expected name, or one derived from it:
   ''' __DERIVATION lists ancestor classes, so a subclass instance passes when any entry matches,
   ''' ignoring case.
   ''' </summary>
   Private Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean
       If ((Not (theObj) Is Nothing)  _
                   AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
           Return true
       Else
           ' Cast to System.Array because WMI returns the derivation list as an array; a Nothing
           ' result skips the loop and leads to false.
           Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
           If (Not (parentClasses) Is Nothing) Then
               Dim i As Integer = 0
               For i = 0 To parentClasses.Length - 1
                   If (String.Compare(CType(parentClasses.GetValue(i),String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                       Return true
                   End If
               Next
           End If
       End If
       Return false
   End Function
   
   ''' <summary>
   ''' Designers find ShouldSerialize and Reset methods by property name through reflection; this
   ''' one reports EventType as worth showing only when it holds a value, which
   ''' WMIValueTypeConverter.ConvertTo consults.
   ''' </summary>
   Private Function ShouldSerializeEventType() As Boolean
       If (false = Me.IsEventTypeNull) Then
           Return true
       End If
       Return false
   End Function
   
   ''' <summary>
   ''' Lets a designer reset clear SECURITY_DESCRIPTOR to null, applying the same AutoCommit rule as
   ''' the setter.
   ''' </summary>
   Private Sub ResetSECURITY_DESCRIPTOR()
       curObj("SECURITY_DESCRIPTOR") = Nothing
       If ((isEmbedded = false)  _
                   AndAlso (AutoCommitProp = true)) Then
           PrivateLateBoundObject.Put
       End If
   End Sub
   
   Private Function ShouldSerializeTIME_CREATED() As Boolean
       If (false = Me.IsTIME_CREATEDNull) Then
           Return true
       End If
       Return false
   End Function
   
   ''' <summary>
   ''' Clears TIME_CREATED to null, so IsTIME_CREATEDNull becomes true and the getter then returns
   ''' 0; the change is committed only for bound objects with AutoCommit on.
   ''' </summary>
   Private Sub ResetTIME_CREATED()
       curObj("TIME_CREATED") = Nothing
       If ((isEmbedded = false)  _
                   AndAlso (AutoCommitProp = true)) Then
           PrivateLateBoundObject.Put
       End If
   End Sub
   
   'Method to commit the changes from an instance of the class object to the WMI repository.
   <Browsable(true)>  _
   Public Sub CommitObject
       ' Writes all pending changes of a bound object in one Put; for an embedded object there is
       ' nothing to write back, so the call does nothing.
       If (isEmbedded = false) Then
           PrivateLateBoundObject.Put
       End If
   End Sub
   
   ''' <summary>
   ''' Returns the class path qualified by its namespace, joined as namespace, colon, class name.
   ''' </summary>
   Private Shared Function ConstructPath() As String        
       Dim strPath As String
       strPath = "root\CimV2:Win32_SystemConfigurationChangeEvent"
       Return strPath
   End Function
   
   'Static method to retrieve the collection of WMI objects in the current WMI namespace.
   Public Shared Function GetInstances() As SystemConfigurationChangeEventCollection
       ' The typed Nothing values are needed to pick the scope-and-EnumerationOptions overload,
       ' since a bare Nothing would match several two-argument overloads.
       Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
   End Function
   
   Public Shared Function GetInstances(condition As String) As SystemConfigurationChangeEventCollection
       Return GetInstances(Nothing, condition, Nothing)
   End Function
   
   Public Shared Function GetInstances(selectedProperties As String()) As SystemConfigurationChangeEventCollection
       Return GetInstances(Nothing, Nothing, selectedProperties)
   End Function
   
   Public Shared Function GetInstances(condition As String, selectedProperties As String()) As SystemConfigurationChangeEventCollection
       Return GetInstances(Nothing, condition, selectedProperties)
   End Function
   
   Public Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As SystemConfigurationChangeEventCollection
       ' Scope precedence is an explicit scope first, then StaticScope, then a new scope on
       ' root\CimV2.
       If (mgmtScope Is Nothing) Then
           If (statMgmtScope Is Nothing) Then
               mgmtScope = New ManagementScope
               mgmtScope.Path.NamespacePath = "root\CimV2"
           Else
               mgmtScope = statMgmtScope
           End If
       End If
       Dim ManagedClassPath As ManagementPath =  New ManagementPath()
       ManagedClassPath.ClassName = "Win32_SystemConfigurationChangeEvent"
       ManagedClassPath.NamespacePath = "root\CimV2"
       ' Enumerates all instances of the class directly, with no query, through
       ' ManagementClass.GetInstances.
       Dim ManagedClass As ManagementClass = New ManagementClass(mgmtScope, ManagedClassPath, Nothing)
       ' Default options are built only when none are passed, with EnsureLocatable set so returned
       ' objects carry their locatable path information.
       If (enumOptions Is Nothing) Then
           enumOptions = New EnumerationOptions
           enumOptions.EnsureLocatable = true
       End If
       Return New SystemConfigurationChangeEventCollection(ManagedClass.GetInstances(enumOptions))
   End Function
   
   Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String) As SystemConfigurationChangeEventCollection
       Return GetInstances(mgmtScope, condition, Nothing)
   End Function
   
   Public Shared Function GetInstances(mgmtScope As ManagementScope, selectedProperties As String()) As SystemConfigurationChangeEventCollection
       Return GetInstances(mgmtScope, Nothing, selectedProperties)
   End Function
   
   Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties As String()) As SystemConfigurationChangeEventCollection
       If (mgmtScope Is Nothing) Then
           If (statMgmtScope Is Nothing) Then
               mgmtScope = New ManagementScope
               mgmtScope.Path.NamespacePath = "root\CimV2"
           Else
               mgmtScope = statMgmtScope
           End If
       End If
       ' Used when a condition or property list is given: SelectQuery builds a query on the class
       ' with condition as its WHERE text and selectedProperties limiting the returned properties;
       ' either may be Nothing.
       Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SystemConfigurationChangeEvent", condition, selectedProperties))
       ' Unlike the other enumeration overload, options are always built here with EnsureLocatable
       ' on, and callers cannot supply their own.
       Dim enumOptions As EnumerationOptions = New EnumerationOptions
       enumOptions.EnsureLocatable = true
       ObjectSearcher.Options = enumOptions
       Return New SystemConfigurationChangeEventCollection(ObjectSearcher.Get)
   End Function
   
   'Return a new instance of the class
   <Browsable(true)>  _
   Public Shared Function CreateInstance() As SystemConfigurationChangeEvent
       ' Resolves the scope from StaticScope or a new root\CimV2 scope, then asks the
       ' ManagementClass for a fresh instance.
       Dim mgmtPath As ManagementPath
       Dim mgmtScope As ManagementScope = Nothing
       If (statMgmtScope Is Nothing) Then
           mgmtScope = New ManagementScope
           mgmtScope.Path.NamespacePath = CreatedWmiNamespace
       Else
           mgmtScope = statMgmtScope
       End If
       mgmtPath = New ManagementPath(CreatedClassName)
       ' ManagementClass.CreateInstance returns a ManagementObject, so the bound-object
       ' constructor is chosen; the new instance exists only in memory until Put runs through a
       ' setter with AutoCommit or through CommitObject.
       Return New SystemConfigurationChangeEvent(New ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance())
   End Function
   
   'Delete the WMI object from the WMI repository.
   <Browsable(true)>  _
   Public Sub Delete
       ' Deletes the WMI object at the bound path through the wrapped ManagementObject.
       PrivateLateBoundObject.Delete
   End Sub
   
   'Enumerator implementation to enable instances walking using For Each statements...
   Public Class SystemConfigurationChangeEventCollection
           Implements ICollection
       
       ''' <summary>
       ''' Holds the raw WMI result set; wrapping into SystemConfigurationChangeEvent happens only
       ''' in CopyTo and during enumeration.
       ''' </summary>
       Private ObjectCollection As ManagementObjectCollection
       
       Public Sub New(objCollection As ManagementObjectCollection)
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
       
       Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
           Get
               ' Returns the wrapper itself as the lock object, not the inner collection's
               ' SyncRoot.
               Return Me
           End Get
       End Property
       
       ''' <summary>
       ''' Works in two passes: the inner collection copies raw ManagementObjects into array, then
       ''' each filled slot is replaced with a wrapper. With index 2 and Count 3, slots 2, 3 and 4
       ''' are rewritten, so array must accept both element types, as an Object array does.
       ''' </summary>
       Public Sub CopyTo(array As System.[Array], index As Integer) Implements ICollection.CopyTo
           ObjectCollection.CopyTo(array, index)
           Dim i As Integer
           For  i = index To index + ObjectCollection.Count - 1
               array.SetValue(New SystemConfigurationChangeEvent(CType(array.GetValue(i),ManagementObject)), i)
           Next
       End Sub
       
       ''' <summary>
       ''' The returned enumerator wraps the inner one, so For Each yields
       ''' SystemConfigurationChangeEvent objects rather than raw ManagementObjects.
       ''' </summary>
       Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
           Return New SystemConfigurationChangeEventEnumerator(ObjectCollection.GetEnumerator)
       End Function
       
       Public Class SystemConfigurationChangeEventEnumerator
               Implements IEnumerator
           
           Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
           
           Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
               MyBase.New()
               ObjectEnumerator = objEnum
           End Sub
           
           Public ReadOnly Property Current() As Object Implements IEnumerator.Current
               Get
                   ' Builds a new wrapper on every read, so two reads of Current at the same
                   ' position give distinct wrapper objects.
                   Return New SystemConfigurationChangeEvent(CType(ObjectEnumerator.Current,ManagementObject))
               End Get
           End Property
           
           Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
               Return ObjectEnumerator.MoveNext
           End Function
           
           Public Sub Reset() Implements IEnumerator.Reset
               ObjectEnumerator.Reset
           End Sub
       End Class
   End Class
   
   ' TypeConverter to handle null values for ValueType properties
   Public Class WMIValueTypeConverter
       Inherits TypeConverter
       
       ''' <summary>
       ''' Converter for the declared type of the decorated property, obtained from TypeDescriptor
       ''' in the constructor; every member except ConvertTo forwards to it unchanged.
       ''' </summary>
       Private baseConverter As TypeConverter
       
       ''' <summary>
       ''' When a TypeConverter has a constructor taking a Type, TypeDescriptor passes the
       ''' property's type, so baseType is EventTypeValues or ULong for the properties here.
       ''' </summary>
       Public Sub New(baseType As System.Type)
           MyBase.New
           Me.baseConverter = TypeDescriptor.GetConverter(baseType)
       End Sub
       
       Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, srcType As System.Type) As Boolean
           Return Me.baseConverter.CanConvertFrom(context,srcType)
       End Function
       
       Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As System.Type) As Boolean
           Return Me.baseConverter.CanConvertTo(context, destinationType)
       End Function
       
       Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
           Return Me.baseConverter.ConvertFrom(context,culture,value)
       End Function
       
       Public Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As IDictionary) As Object
           Return Me.baseConverter.CreateInstance(context, dictionary)
       End Function
       
       Public Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
           Return Me.baseConverter.GetCreateInstanceSupported(context)
       End Function
       
       Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar As Attribute()) As PropertyDescriptorCollection
           Return Me.baseConverter.GetProperties(context,value,attributeVar)
       End Function
       
       Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
           Return Me.baseConverter.GetPropertiesSupported(context)
       End Function
       
       Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
           Return Me.baseConverter.GetStandardValues(context)
       End Function
       
       Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
           Return Me.baseConverter.GetStandardValuesExclusive(context)
       End Function
       
       Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
           Return Me.baseConverter.GetStandardValuesSupported(context)
       End Function
       
       ''' <summary>
       ''' Shows an empty string for a property whose ShouldSerialize method reports no value, so a
       ''' null EventType or TIME_CREATED appears blank instead of as INVALID_ENUM_VALUE or 0.
       ''' </summary>
       Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
           ' A Nothing context skips this test and goes straight to the base converter, since
           ' there is no property descriptor to ask.
           If ((Not (context) Is Nothing)  _
                       AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
               Return ""
           End If
           Return Me.baseConverter.ConvertTo(context,culture,value,destinationType)
       End Function
   End Class
   
   'Helper class to represent the __SystemProperties object.
   <ComponentModel.TypeConverter(GetType(ExpandableObjectConverter))>  _
   Public Class ManagementSystemProperties
       
       ''' <summary>
       ''' Holds the same object given to the owner's constructor; each property reads one WMI
       ''' system property, whose name starts with two underscores, and casts it, so a missing value
       ''' comes back as Nothing, or as 0 for the Integer properties.
       ''' </summary>
       Private PrivateLateBoundObject As ManagementBaseObject
       
       Public Sub New(ManagedObject As ManagementBaseObject)
           MyBase.New
           PrivateLateBoundObject = ManagedObject
       End Sub
       
       <Browsable(true)>  _
       Public ReadOnly Property GENUS() As Integer
           Get
               Return CType(PrivateLateBoundObject("__GENUS"),Integer)
           End Get
       End Property
       
       <Browsable(true)>  _
       Public ReadOnly Property [CLASS]() As String
           Get
               Return CType(PrivateLateBoundObject("__CLASS"),String)
           End Get
       End Property
       
       <Browsable(true)>  _
       Public ReadOnly Property SUPERCLASS() As String
           Get
               Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
           End Get
       End Property
       
       <Browsable(true)>  _
       Public ReadOnly Property DYNASTY() As String
           Get
               Return CType(PrivateLateBoundObject("__DYNASTY"),String)
           End Get
       End Property
       
       <Browsable(true)>  _
       Public ReadOnly Property RELPATH() As String
           Get
               Return CType(PrivateLateBoundObject("__RELPATH"),String)
           End Get
       End Property
       
       <Browsable(true)>  _
       Public ReadOnly Property PROPERTY_COUNT() As Integer
           Get
               Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
           End Get
       End Property
       
       ''' <summary>
       ''' Lists the ancestor classes of the object, the same data CheckIfProperClass scans when
       ''' accepting subclasses.
       ''' </summary>
       <Browsable(true)>  _
       Public ReadOnly Property DERIVATION() As String()
           Get
               Return CType(PrivateLateBoundObject("__DERIVATION"),String())
           End Get
       End Property
       
       <Browsable(true)>  _
       Public ReadOnly Property SERVER() As String
           Get
               Return CType(PrivateLateBoundObject("__SERVER"),String)
           End Get
       End Property
       
       <Browsable(true)>  _
       Public ReadOnly Property [NAMESPACE]() As String
           Get
               Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
           End Get
       End Property
       
       <Browsable(true)>  _
       Public ReadOnly Property PATH() As String
           Get
               Return CType(PrivateLateBoundObject("__PATH"),String)
           End Get
       End Property
   End Class
   
   ' Enumerated values for the EventType property
   Public Enum EventTypeValues
       
       ''' <summary>
       ''' Values 1 to 4 match the integers stored in the EventType property and are decoded by its
       ''' getter.
       ''' </summary>
       Configuration_Changed = 1
       
       Device_Arrival = 2
       
       Device_Removal = 3
       
       Docking = 4
       
       ''' <summary>
       ''' Zero is not one of the event types; it is the fallback the EventType getter returns when
       ''' the value is null.
       ''' </summary>
       INVALID_ENUM_VALUE = 0
   End Enum
End Class
