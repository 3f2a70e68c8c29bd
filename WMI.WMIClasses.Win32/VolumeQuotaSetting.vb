' Wraps one instance of the WMI class Win32_VolumeQuotaSetting in root\CimV2 as a component, bound
' either to a live ManagementObject or to an embedded ManagementBaseObject, and exposes its two
' reference keys, Element and Setting, as ManagementPath values. All constructors either funnel
' into the scope/path/options overload, which checks the class name before binding, or take an
' existing object and check it. Every property read then goes through curObj. Static GetInstances
' overloads enumerate or query instances, choosing the scope passed in, else the shared
' StaticScope, else a new scope on root\CimV2, and return a collection whose enumerator wraps each
' result as it is read. CommitObject writes a non-embedded instance back with Put, and Delete
' removes it.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
' Summary of WMI class : Win32_VolumeQuotaSetting
'-----------------------------------
'Associates a disk quota with a volume.
'
Public Class VolumeQuotaSetting
       Inherits System.ComponentModel.Component

       ''' <summary>
       ''' Exposes the __ system properties of the same object that curObj holds; every constructor
       ''' sets it.
       ''' </summary>
       Private PrivateSystemProperties As ManagementSystemProperties
	'Private member variable to hold the ManagementObject which is wrapped
       Private PrivateLateBoundObject As ManagementObject
	'Flag to indicate from which scope the class was instantiated
	Private AutoCommitProp As Boolean = True
	'Private variable to hold the embedded property representing the instance
       Private embeddedObj As Management.ManagementBaseObject
       ''' <summary>
       ''' The object all property reads use: the live ManagementObject for path-based and
       ''' ManagementObject constructors, or embeddedObj when a base object is wrapped.
       ''' </summary>
       Private curObj As Management.ManagementBaseObject
       ''' <summary>
       ''' Becomes True only in the ManagementBaseObject constructor; from then on Scope and Path
       ''' read as Nothing, their setters do nothing, and CommitObject skips Put.
       ''' </summary>
       Private isEmbedded As Boolean = false
       ''' <summary>
       ''' Used to build paths, as the default scope namespace, and with the class name below as the
       ''' fallback for ManagementClassName.
       ''' </summary>
       Private Shared CreatedWmiNamespace As String = "root\CimV2"
       Private Shared CreatedClassName As String = "Win32_VolumeQuotaSetting"
	
	'Private variable to hold the ManagementScope of the WMI object
       Private Shared statMgmtScope As ManagementScope = Nothing
	
	''' <summary>
	''' Passes a Nothing path, so the class check in the main constructor is skipped and the object
	''' starts unbound.
	''' </summary>
	Public Sub New()
		Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
	End Sub
	
	Public Sub New(	keyElement As ManagementPath, _
					keySetting As ManagementPath)
		' The two key references are turned into a full object path by ConstructPath before
		' binding.
		Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	Public Sub New(	mgmtScope As ManagementScope, _
					keyElement As ManagementPath, _
					keySetting As ManagementPath)
		Me.New(mgmtScope, New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
	End Sub

       Public Sub New(path As ManagementPath, getOptions As ObjectGetOptions)
		Me.New(CType(Nothing, ManagementScope), path, getOptions)
	End Sub
	
	Public Sub New(	mgmtScope As ManagementScope, _
					path As ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
	End Sub
	
       Public Sub New(path As ManagementPath)
           Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
       End Sub

       ''' <summary>
       ''' Main constructor that the path-based overloads call.
       ''' </summary>
       Public Sub New(mgmtScope As ManagementScope, _
                      path As ManagementPath, _
                      getOptions As ObjectGetOptions)
           MyBase.New()
           ' A Nothing path skips validation; any other path must name this class or a class
           ' derived from it, or an ArgumentException is thrown before any field is set.
           If (Not (path) Is Nothing) _
                       AndAlso Not CheckIfProperClass(mgmtScope, path, getOptions) Then
               Throw New ArgumentException("Class name does not match.")
           End If
           PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
           ' Both the system-property view and curObj point at the same ManagementObject, so they
           ' always agree.
           PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
           curObj = PrivateLateBoundObject
       End Sub
	
	''' <summary>
	''' Accepts the object only if its __CLASS, or one entry of its __DERIVATION, equals
	''' ManagementClassName ignoring case.
	''' </summary>
	Public Sub New(theObject As ManagementObject)
		MyBase.New()
           If CheckIfProperClass(theObject) Then
               PrivateLateBoundObject = theObject
               PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
               curObj = PrivateLateBoundObject
           Else
               Throw New ArgumentException("Class name does not match.")
           End If
	End Sub
       ''' <summary>
       ''' The empty Then branch means only a failed check has an effect, throwing;
       ''' PrivateLateBoundObject stays Nothing in this mode.
       ''' </summary>
       Public Sub New(theObject As Management.ManagementBaseObject)
           MyBase.New()
           If CheckIfProperClass(theObject) Then
           Else
               Throw New ArgumentException("Class name does not match.")
           End If
           embeddedObj = theObject
           PrivateSystemProperties = New ManagementSystemProperties(theObject)
           curObj = embeddedObj
           ' Marks the wrapper as holding an object with no scope or path of its own.
           isEmbedded = true
       End Sub
	
	<Browsable(True), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
               ' A constant, not read from the bound object, so it does not reflect the namespace
               ' of a remote or differently scoped instance.
               Return "root\CimV2"
		End Get
	End Property
	
	<Browsable(True), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
               ' While a constructor is still checking, curObj is Nothing, so the comparison uses
               ' Win32_VolumeQuotaSetting; once bound, the object's own __CLASS wins unless it is
               ' Nothing or empty.
               Dim strRet As [String] = CreatedClassName
               If ((Not (curObj) Is Nothing)  _
                           AndAlso (Not (curObj.ClassPath) Is Nothing)) Then
                   strRet = CType(curObj("__CLASS"), String)
                   If ((strRet Is Nothing)  _
                               OrElse (strRet = String.Empty)) Then
                       strRet = CreatedClassName
                   End If
               End If
               Return strRet
		End Get
	End Property
	
	<Browsable(True), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	<Browsable(false), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property LateBoundObject() As Management.ManagementBaseObject
		Get
               Return curObj
		End Get
	End Property
	
	<Browsable(True), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property Scope() As ManagementScope
		Get
               If (isEmbedded = false) Then
                   ' Delegates to the live object; embedded objects have no scope to report.
                   Return PrivateLateBoundObject.Scope
               Else
                   Return Nothing
               End If
           End Get
           Set(value As ManagementScope)
               ' Assigning a scope to an embedded instance is silently ignored.
               If (isEmbedded = false) Then
                   PrivateLateBoundObject.Scope = value
               End If
		End Set
	End Property
	
	<Browsable(false), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public Property AutoCommit() As Boolean
           Get
               Return AutoCommitProp
           End Get
           Set(value As Boolean)
               AutoCommitProp = value
           End Set
       End Property
	
	<Browsable(True)> _
	Public Property Path() As ManagementPath
		Get
               If (isEmbedded = false) Then
                   Return PrivateLateBoundObject.Path
               Else
                   Return Nothing
               End If
           End Get
           Set(value As ManagementPath)
               If (isEmbedded = false) Then
                   ' A new path must name this class; when its class name differs, the check binds
                   ' a ManagementObject with no scope to read __CLASS and __DERIVATION.
                   If Not CheckIfProperClass(Nothing, value, Nothing) Then
                       Throw New ArgumentException("Class name does not match.")
                   End If

                   PrivateLateBoundObject.Path = value
               End If
           End Set
	End Property
	
	
	<Browsable(True), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Shared Property StaticScope() As ManagementScope
		Get
			Return statMgmtScope
		End Get
           Set(value As ManagementScope)
               ' Shared by all instances and threads; GetInstances and CreateInstance fall back to
               ' it whenever no scope is passed.
               statMgmtScope = value
		End Set
	End Property
	
       <Browsable(True), _
	Description("The DiskVolume for the associated disk quota setting."), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property Element() As ManagementPath
           Get
               ' The reference is kept by WMI as a path string, so a new ManagementPath is built
               ' from it on each read; a null property gives Nothing.
               If (Not (curObj("Element")) Is Nothing) Then
                   Return New ManagementPath(curObj("Element").ToString())
               Else
                   Return Nothing
               End If
           End Get
	End Property
	
	<Browsable(True), _
	Description("The QuotaSetting associated with the referenced LogicalDisk."), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property Setting() As ManagementPath
           Get
               ' Same conversion as Element, for the quota setting side of the association.
               If (Not (curObj("Setting")) Is Nothing) Then
                   Return New ManagementPath(curObj("Setting").ToString())
               Else
                   Return Nothing
               End If
           End Get
	End Property
	
	' Helper function to check that the WMI Class object supports the ManagementObject we're setting
	Private Function CheckIfProperClass(	mgmtScope As ManagementScope, _
										path As ManagementPath, _
										OptionsParam As ObjectGetOptions) As [Boolean]
           ' Fast path: a path whose ClassName equals this class, such as
           ' Win32_VolumeQuotaSetting.Element="...", passes without touching WMI; any other path
           ' is bound and checked through its system properties.
           If ((Not (path) Is Nothing) _
                       AndAlso (String.Compare(path.ClassName, ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
               Return True
           Else
               Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
           End If
	End Function
	
	'Going to make private for now
       Private Function CheckIfProperClass(theObj As System.Management.ManagementBaseObject) As Boolean
           If ((Not (theObj) Is Nothing) _
                       AndAlso (String.Compare(CStr(theObj("__CLASS")), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
               Return true
           End If
           ' Lets subclasses pass: __DERIVATION lists the ancestor class names, and a match on any
           ' of them, ignoring case, accepts the object.
           Dim DerivationArr As Array = CType(theObj("__DERIVATION"), Array)
           If (Not (DerivationArr) Is Nothing) Then
               Dim parentLoop As Integer = 0
               For parentLoop = 0 To (DerivationArr.Length - 1)
                   If (String.Compare(CStr(DerivationArr.GetValue(parentLoop)), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                       Return true
                   End If
               Next
           End If
           Return false
	End Function
	
	<Browsable(True)> _
	Public Sub CommitObject()
           If (isEmbedded = false) Then
               ' Writes the live object back to WMI; embedded objects have no live counterpart, so
               ' nothing is sent for them.
               PrivateLateBoundObject.Put()
           End If
       End Sub
	
	Private Shared Function ConstructPath(	keyElement As ManagementPath, _
											keySetting As ManagementPath) As [String]
           ' Both keys are inserted as their path strings in double quotes, with backslashes and
           ' quotes escaped. If keyElement.ToString() is "A" and keySetting.ToString() is "B",
           ' the result is "root\CimV2:Win32_VolumeQuotaSetting.Element="A",Setting="B"". Either
           ' key being Nothing throws a NullReferenceException.
           Dim strPath As System.String = "root\CimV2:Win32_VolumeQuotaSetting"
           strPath = (strPath + ".Element=""" + keyElement.ToString().Replace("\", "\\").Replace("""", "\""") + """")
           strPath = (strPath + ("," _
                           + ("Setting=""" + keySetting.ToString().Replace("\", "\\").Replace("""", "\""") + """")))
           Return strPath
	End Function
	
	' Enumerator implementation for enabling foreach construct
       Public Class VolumeQuotaSettingCollection
           Implements ICollection

           ''' <summary>
           ''' The WMI result set that every member of this collection reads from.
           ''' </summary>
           Private ObjectCollection As ManagementObjectCollection

           Public Sub New(objCollection As ManagementObjectCollection)
               ObjectCollection = objCollection
           End Sub

           Public ReadOnly Property Count() As Int32 Implements ICollection.Count
               Get
                   ' Count comes straight from the WMI result set.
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
                   ' The wrapper itself is the lock object, not the underlying collection.
                   Return Me
               End Get
           End Property
           Public Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
               ObjectCollection.CopyTo(array, index)
               ' After the raw copy, each slot just copied, from index on, is replaced by a
               ' wrapper.
               For i As Integer = index To index + ObjectCollection.Count - 1
                   ' Every copied element is cast to ManagementObject before wrapping, so the
                   ' target array must accept VolumeQuotaSetting values.
                   array.SetValue(New VolumeQuotaSetting(CType(array.GetValue(i), ManagementObject)), i)
               Next
           End Sub

           Public Class VolumeQuotaSettingEnumerator
               Implements IEnumerator

               ''' <summary>
               ''' Underlying WMI enumerator that MoveNext and Reset move.
               ''' </summary>
               Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

               Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                   ObjectEnumerator = objEnum
               End Sub

               Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                   Get
                       ' A new wrapper is built on every read of Current, so two reads at the same
                       ' position give distinct objects over the same ManagementObject.
                       Return New VolumeQuotaSetting(CType(ObjectEnumerator.Current, ManagementObject))
                   End Get
               End Property
               Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                   ' Position and end of data are decided by the WMI enumerator alone.
                   Return ObjectEnumerator.MoveNext()
               End Function
               Public Sub Reset() Implements IEnumerator.Reset
                   ObjectEnumerator.Reset()
               End Sub
           End Class
           Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
               ' Each call starts a new enumeration over the same result set.
               Return CType(New VolumeQuotaSettingEnumerator(ObjectCollection.GetEnumerator()), IEnumerator)
           End Function
       End Class
       Public Shared Function GetInstances() As VolumeQuotaSettingCollection
           ' Both arguments Nothing: default scope resolution and default enumeration options.
           Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
       End Function
       Public Shared Function GetInstances(condition As String) As VolumeQuotaSettingCollection
           ' Only a WQL condition; scope and property list fall back to defaults.
           Return GetInstances(Nothing, condition, Nothing)
       End Function
       Public Shared Function GetInstances(selectedProperties As String()) As VolumeQuotaSettingCollection
           Return GetInstances(Nothing, Nothing, selectedProperties)
       End Function
       Public Shared Function GetInstances(condition As String, selectedProperties As String()) As VolumeQuotaSettingCollection
           Return GetInstances(Nothing, condition, selectedProperties)
       End Function
       Public Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As VolumeQuotaSettingCollection
           ' Scope order: the argument, then StaticScope, then a new scope on root\CimV2.
           If (mgmtScope Is Nothing) Then
               If (statMgmtScope Is Nothing) Then
                   mgmtScope = New ManagementScope()
                   mgmtScope.Path.NamespacePath = CreatedWmiNamespace
               Else
                   mgmtScope = statMgmtScope
               End If
           End If
           Dim pathObj As ManagementPath = New ManagementPath()
           pathObj.ClassName = CreatedClassName
           pathObj.NamespacePath = CreatedWmiNamespace
           ' Enumerates every instance of the class directly, without building a query.
           Dim classObj As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
           ' Caller options are used as given; only when none are passed are defaults created with
           ' EnsureLocatable set, so each returned object carries a path that can be used to reach
           ' it again.
           If (enumOptions Is Nothing) Then
               enumOptions = New EnumerationOptions()
               enumOptions.EnsureLocatable = true
           End If
           Return New VolumeQuotaSettingCollection(classObj.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(	mgmtScope As ManagementScope, _
											condition As String) As VolumeQuotaSettingCollection
           ' Passes a Nothing property list, so all properties are selected.
           Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(	mgmtScope As ManagementScope, _
											selectedProperties As String()) As VolumeQuotaSettingCollection
           ' Passes a Nothing condition, so every instance is returned.
           Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
       ''' <summary>
       ''' Query form: the class name, optional WHERE condition and optional property list become a
       ''' SelectQuery.
       ''' </summary>
       Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties As String()) As VolumeQuotaSettingCollection
           If (mgmtScope Is Nothing) Then
               If (statMgmtScope Is Nothing) Then
                   mgmtScope = New ManagementScope()
                   mgmtScope.Path.NamespacePath = CreatedWmiNamespace
               Else
                   mgmtScope = statMgmtScope
               End If
           End If
           ' Resolves the scope in the same order as the enumeration overload above.
           Dim objectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery(CreatedClassName, condition, selectedProperties))
           Dim enumOptions As EnumerationOptions = New EnumerationOptions()
           enumOptions.EnsureLocatable = true
           ' Unlike the enumeration overload, options here are always new, with EnsureLocatable
           ' set, since no options argument exists.
           objectSearcher.Options = enumOptions
           Return New VolumeQuotaSettingCollection(objectSearcher.Get())
	End Function
	
	<Browsable(True)> _
	Public Shared Function CreateInstance() As VolumeQuotaSetting
           ' Uses StaticScope when set, else a new scope on root\CimV2.
           Dim mgmtScope As ManagementScope = Nothing
           If (statMgmtScope Is Nothing) Then
               mgmtScope = New ManagementScope()
               mgmtScope.Path.NamespacePath = CreatedWmiNamespace
           Else
               mgmtScope = statMgmtScope
           End If
           Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
           Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
           ' The new instance passes the class check through its __CLASS and exists only in memory
           ' until CommitObject calls Put.
           Return New VolumeQuotaSetting(tmpMgmtClass.CreateInstance())
	End Function
	
	
	<Browsable(True)> _
	Public Sub Delete()
		' Acts on the live object; it removes the instance from WMI.
		PrivateLateBoundObject.Delete()
	End Sub
	
       ''' <summary>
       ''' Type converter that hands every operation to the standard converter of a given type, only
       ''' changing what ConvertTo returns.
       ''' </summary>
       Public Class WMIValueTypeConverter
           Inherits TypeConverter

           Private baseConverter As TypeConverter

           Public Sub New(baseType As Type)
               ' The converter for baseType is looked up once here and reused by every call.
               baseConverter = TypeDescriptor.GetConverter(baseType)
           End Sub

           Public Overloads Overrides Function CanConvertFrom(context As ITypeDescriptorContext, srcType As Type) As Boolean
               ' Conversion support is decided entirely by the base type's converter.
               Return baseConverter.CanConvertFrom(context, srcType)
           End Function

           Public Overloads Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
               Return baseConverter.CanConvertTo(context, destinationType)
           End Function
           Public Overloads Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
               ' Parsing is delegated unchanged; only ConvertTo adds behavior.
               Return baseConverter.ConvertFrom(context, culture, value)
           End Function
           Public Overloads Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As System.Collections.IDictionary) As Object
               ' Instance creation from a property dictionary is left to the base converter.
               Return baseConverter.CreateInstance(context, dictionary)
           End Function
           Public Overloads Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
               Return baseConverter.GetCreateInstanceSupported(context)
           End Function
           Public Overloads Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar As Attribute()) As PropertyDescriptorCollection
               ' Property listing and its support flag are delegated too.
               Return baseConverter.GetProperties(context, value, attributeVar)
           End Function
           Public Overloads Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
               Return baseConverter.GetPropertiesSupported(context)
           End Function
           Public Overloads Overrides Function GetStandardValues(context As ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
               ' Standard value lists and whether they are exclusive come from the base converter.
               Return baseConverter.GetStandardValues(context)
           End Function
           Public Overloads Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
               Return baseConverter.GetStandardValuesExclusive(context)
           End Function
           Public Overloads Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
               Return baseConverter.GetStandardValuesSupported(context)
           End Function
           Public Overloads Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As Type) As Object
               ' When a context is given and its property says the value should not be serialized,
               ' an empty string is returned instead of converting, so a property grid shows a
               ' blank.
               If Not context Is Nothing Then
                   If Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
                       Return ""
                   End If
               End If

               ' Every other case is a plain conversion by the base type's converter.
               Return baseConverter.ConvertTo(context, culture, value, destinationType)

           End Function
       End Class

       ' Embedded class to represent the WMI system properties
       <TypeConverter(GetType(ExpandableObjectConverter))> _
       Public Class ManagementSystemProperties
           ''' <summary>
           ''' Holds the object whose __ system properties are read; each getter reads and casts one
           ''' of them at call time.
           ''' </summary>
           Private PrivateLateBoundObject As ManagementBaseObject
           Public Sub New(ManagedObject As ManagementBaseObject)
               PrivateLateBoundObject = ManagedObject
           End Sub

           <Browsable(True)> _
           Public ReadOnly Property GENUS() As Integer
               Get
                   ' __GENUS read from the wrapped object and cast to Integer.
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
                   ' __SUPERCLASS names the immediate parent class of the instance's class.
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
                   ' __PROPERTY_COUNT read from the wrapped object and cast to Integer.
                   Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
               End Get
           End Property

           <Browsable(True)> _
           Public ReadOnly Property DERIVATION() As String()
               Get
                   ' The same ancestor list that CheckIfProperClass scans, returned as a string
                   ' array.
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
                   ' __PATH is the full object path, including server and namespace.
                   Return CType(PrivateLateBoundObject("__PATH"), String)
               End Get
           End Property

       End Class
   End Class
