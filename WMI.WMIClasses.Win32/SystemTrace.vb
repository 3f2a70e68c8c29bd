Option Strict Off
Option Explicit On

Imports System
Imports System.Management
Imports System.ComponentModel
Imports System.Collections
Imports System.Globalization



'/// <remarks>
'/// Wrapper for the Win32_SystemTrace WMI class.
'/// </remarks>
Public Class SystemTrace
       Inherits Component
	
	''' <summary>
	''' curObj points at whichever of PrivateLateBoundObject or embeddedObj the constructor set.
	''' All property reads and writes go through curObj, while Put, Delete, Scope and Path use
	''' PrivateLateBoundObject.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	
	Private PrivateLateBoundObject As ManagementObject
	
       ''' <summary>
       ''' Defaults to True, so every setter writes to WMI at once until this is switched off.
       ''' </summary>
       Private AutoCommitProp As Boolean = True
	
	'/// <remarks>
	'/// The embedded WMI object
	'/// </remarks>
	Private embeddedObj As System.Management.ManagementBaseObject
	
	'/// <remarks>
	'/// The current WMI object used
	'/// </remarks>
	Private curObj As System.Management.ManagementBaseObject
	
	'/// <remarks>
	' Flag to indicate if the instance is an embedded object.
	'/// </remarks>
       Private isEmbedded As Boolean = False
	
	'/// <remarks>
	'/// Static property to hold the WMI namespace that is used to manipulate
	'/// objects of this class
	'/// </remarks>
       Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	'/// <remarks>
	'/// Static property to hold the name of the WMI class that is used to
	'/// manipulate objects of this class.
	'/// </remarks>
       Private Shared CreatedClassName As String = "Win32_SystemTrace"
	
	'/// <remarks>
	'/// Private static variable to hold a reference to the static System.Management.ManagementScope.
	'/// </remarks>
	Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
	
	'/// <remarks>
	'/// The Constructor for the Win32_SystemTrace class.
	'/// </remarks>
	Public Sub New()
           Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
       End Sub
	
	'/// <remarks>
	'/// Another constructor.
	'/// </remarks>
	Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
           ' The typed Nothing arguments choose overloads by type. Bare Nothing in two-argument
           ' calls would be ambiguous between the (path, getOptions) and (mgmtScope, path)
           ' constructors.
           Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
	End Sub
	
	'/// <remarks>
	'/// Another constructor for the Win32_SystemTrace class.
	'/// </remarks>
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
           Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	'/// <remarks>
	'/// Another constructor for the Win32_SystemTrace class.
	'/// </remarks>
	Public Sub New(ByVal path As System.Management.ManagementPath)
           Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	'/// <remarks>
	'/// Another constructor for the Win32_SystemTrace class.
	'/// </remarks>
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
           MyBase.New()

           ' ManagementClassName is read here before curObj is assigned, so this check always
           ' compares against Win32_SystemTrace. A Nothing path skips the check entirely and
           ' leaves an unbound ManagementObject.
           If ((Not (path) Is Nothing) _
                       AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
               Throw New ArgumentException("Class name does not match.")
           End If
           ' A Nothing scope is passed straight to ManagementObject. Unlike the shared
           ' GetInstances and CreateInstance methods, constructors never consult StaticScope.
           Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
           Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
           Me.curObj = Me.PrivateLateBoundObject
       End Sub

       '/// <remarks>
       '/// Another constructor for the Win32_SystemTrace class.
       '/// </remarks>
       Public Sub New(ByVal theObject As System.Management.ManagementObject)
           MyBase.New()

           ' Wraps the caller's bound object itself, so writes, Put and Delete act on that same
           ' instance.
           If (Me.CheckIfProperClass(theObject) = True) Then
               Me.PrivateLateBoundObject = theObject
               Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
               Me.curObj = Me.PrivateLateBoundObject
           Else
               Throw New ArgumentException("Class name does not match.")
           End If
       End Sub

       '/// <remarks>
       '/// Another constructor for the Win32_SystemTrace class.
       '/// </remarks>
       Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
           MyBase.New()

           ' Reached only when the argument's static type is ManagementBaseObject, because a
           ' ManagementObject argument binds to the overload above. Embedded wrappers leave
           ' PrivateLateBoundObject unset, so Scope and Path return Nothing, their setters do
           ' nothing, and no Put is ever issued.
           If (Me.CheckIfProperClass(theObject) = True) Then
               Me.embeddedObj = theObject
               Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
               Me.curObj = Me.embeddedObj
               Me.isEmbedded = True
           Else
               Throw New ArgumentException("Class name does not match.")
           End If
       End Sub

       '/// <remarks>
       '/// Property returns the namespace of the WMI class.
       '/// </remarks>
       <BrowsableAttribute(True)> _
       <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property OriginatingNamespace() As String
           Get
               ' Hard-coded, so it does not follow StaticScope or Scope.
               Return "root\CimV2"
           End Get
       End Property

       '/// <remarks>
       '/// Property returns the  WMI class name.
       '/// </remarks>
       <BrowsableAttribute(True)> _
       <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property ManagementClassName() As String
           Get
               Dim strRet As String = CreatedClassName
               ' Prefers the live object's __CLASS, so a wrapper over a derived instance reports
               ' the derived name. Falls back to Win32_SystemTrace when there is no object, no
               ' class path or no class value.
               If Not (Me.curObj Is Nothing) Then
                   If (Not (Me.curObj.ClassPath) Is Nothing) Then
                       strRet = CType(Me.curObj("__CLASS"), String)
                       If ((strRet Is Nothing) _
                                   OrElse (strRet = String.Empty)) Then
                           strRet = CreatedClassName
                       End If
                   End If
               End If
               Return strRet
           End Get
       End Property

       '/// <remarks>
       '/// Property to show the available system properties
       '/// </remarks>
       <BrowsableAttribute(True)> _
       <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property SystemProperties() As ManagementSystemProperties
           Get
               Return Me.PrivateSystemProperties
           End Get
       End Property

       '/// <remarks>
       '/// Property to show the underlying managment object.
       '/// </remarks>
       <BrowsableAttribute(False)> _
       <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
           Get
               Return Me.curObj
           End Get
       End Property

       '/// <remarks>
       '/// Property to return the underlying ManagementScope to manipulate
       '/// wmi objects
       '/// </remarks>
       <BrowsableAttribute(True)> _
       <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public Property Scope() As ManagementScope
           Get
               ' Embedded objects have no scope of their own, so Nothing is returned and
               ' assignments are ignored.
               If (Me.isEmbedded = False) Then
                   Return Me.PrivateLateBoundObject.Scope
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal value As ManagementScope)
               If (Me.isEmbedded = False) Then
                   Me.PrivateLateBoundObject.Scope = value
               End If
           End Set
       End Property

       '/// <remarks>
       '/// Property indicates if the object is committed immediately after modification.
       '/// </remarks>
       <BrowsableAttribute(False)> _
       <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public Property AutoCommit() As Boolean
           Get
               Return Me.AutoCommitProp
           End Get
           Set(ByVal value As Boolean)
               Me.AutoCommitProp = value
           End Set
       End Property

       '/// <remarks>
       '/// Property pointing to the WMI object path.
       '/// </remarks>
       <BrowsableAttribute(True)> _
       Public Property Path() As ManagementPath
           Get
               If (Me.isEmbedded = False) Then
                   Return Me.PrivateLateBoundObject.Path
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal value As ManagementPath)
               If (Me.isEmbedded = False) Then
                   ' By now curObj is set, so the new path must name the current object's own
                   ' class or a class derived from it, not merely Win32_SystemTrace.
                   If (Me.CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                       Throw New ArgumentException("Class name does not match.")
                   End If
                   Me.PrivateLateBoundObject.Path = value
               End If
           End Set
       End Property

       '/// <remarks>
       '/// Static property that returns the base ManagementScope used to manipulate the object.
       '/// </remarks>
       <BrowsableAttribute(True)> _
       <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public Shared Property StaticScope() As ManagementScope
           Get
               Return statMgmtScope
           End Get
           Set(ByVal value As ManagementScope)
               ' Shared by every SystemTrace in the process. Changing it redirects later
               ' GetInstances and CreateInstance calls that pass no scope, but not wrappers that
               ' already exist.
               statMgmtScope = value
           End Set
       End Property

       <BrowsableAttribute(True)> _
       <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public Property SECURITY_DESCRIPTOR() As Byte()
           Get
               Return CType(Me.curObj("SECURITY_DESCRIPTOR"), Byte())
           End Get
           Set(ByVal value As Byte())
               ' The value is stored in curObj before Put, so if Put throws, the wrapper keeps
               ' the new value uncommitted. With AutoCommit on, each setter issues its own Put:
               ' one write per property change.
               Me.curObj("SECURITY_DESCRIPTOR") = value
               If ((Me.isEmbedded = False) _
                           AndAlso (Me.AutoCommitProp = True)) Then
                   Me.PrivateLateBoundObject.Put()
               End If
           End Set
       End Property

       <BrowsableAttribute(False)> _
       <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsTIME_CREATEDNull() As Boolean
           Get
               If (Me.curObj("TIME_CREATED") Is Nothing) Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

       <BrowsableAttribute(True)> _
       <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       <TypeConverter(GetType(WMIValueTypeConverter))> _
       Public Property TIME_CREATED() As System.UInt64
           Get
               ' A null TIME_CREATED reads as 0, the same as a stored 0. Use IsTIME_CREATEDNull
               ' to tell them apart.
               If (Me.curObj("TIME_CREATED") Is Nothing) Then
                   Return CType(0, UInt64)
               Else
                   ' DirectCast requires the stored value to be boxed as UInt64; any other boxed
                   ' numeric type throws InvalidCastException.
                   Return DirectCast(Me.curObj("TIME_CREATED"), UInt64)
               End If
           End Get
           Set(ByVal value As UInt64)
               Me.curObj("TIME_CREATED") = value
               If ((Me.isEmbedded = False) _
                           AndAlso (Me.AutoCommitProp = True)) Then
                   Me.PrivateLateBoundObject.Put()
               End If
           End Set
       End Property

       '/// <remarks>
       '/// Method to check that WMI object pointed by this class is the
       '/// right class type.
       '/// </remarks>
       Private Overloads Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
           If ((Not (path) Is Nothing) _
                       AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
               Return True
           Else
               ' When the path does not name the class directly, a separate ManagementObject is
               ' bound from it so that its __CLASS and __DERIVATION can be read; reading them
               ' fetches the instance from WMI.
               Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
           End If
       End Function

       '/// <remarks>
       '/// Private function to checks if the underlying WMI object is a derived
       '/// class type of this class.
       '/// </remarks>
       Private Overloads Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
           ' Accepts the object when __CLASS matches or when any name in its __DERIVATION
           ' ancestor list matches. The comparison ignores case and uses the invariant culture,
           ' so instances of derived classes are wrapped too.
           If ((theObj Is Nothing) _
                       OrElse (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) <> 0)) Then
               Dim parents As System.Array = CType(theObj("__DERIVATION"), System.Array)
               If (parents Is Nothing) Then
                   Return False
               Else
                   Dim count As Integer
                   count = 0
                   Do While (count < parents.Length)
                       If (String.Compare(CType(parents.GetValue(count), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                           Return True
                       End If
                       count = (count + 1)
                   Loop
               End If
               Return False
           End If
           Return True
       End Function

       '/// <remarks>
       '/// Reset the PropertyVeto (specific to this property)
       '/// </remarks>
       Private Sub ResetSECURITY_DESCRIPTOR()
           ' Found by name as the reset method for SECURITY_DESCRIPTOR. It clears the value to
           ' null and commits under the same AutoCommit rule as the setter.
           Me.curObj("SECURITY_DESCRIPTOR") = Nothing
           If ((Me.isEmbedded = False) _
                       AndAlso (Me.AutoCommitProp = True)) Then
               Me.PrivateLateBoundObject.Put()
           End If
       End Sub

       ''' <summary>
       ''' The designer and PropertyGrid find ShouldSerializeTIME_CREATED and ResetTIME_CREATED by
       ''' name. WMIValueTypeConverter depends on this method to display a null value as blank.
       ''' </summary>
       Private Function ShouldSerializeTIME_CREATED() As Boolean
           If (Me.IsTIME_CREATEDNull = False) Then
               Return True
           End If
           Return False
       End Function

       '/// <remarks>
       '/// Reset the PropertyVeto (specific to this property)
       '/// </remarks>
       Private Sub ResetTIME_CREATED()
           ' Clears the value to null, so IsTIME_CREATEDNull becomes True and the getter returns
           ' 0.
           Me.curObj("TIME_CREATED") = Nothing
           If ((Me.isEmbedded = False) _
                       AndAlso (Me.AutoCommitProp = True)) Then
               Me.PrivateLateBoundObject.Put()
           End If
       End Sub

       '/// <remarks>
       '/// Commit the embedded object to the WMI database. That is., if the newly
       '/// created (or modified) object was not committed, then call this function
       '/// to save the changes.
       '/// </remarks>
       <BrowsableAttribute(True)> _
       Public Sub CommitObject()
           ' Does nothing for embedded objects, since they have no bound object to Put.
           If (Me.isEmbedded = False) Then
               Me.PrivateLateBoundObject.Put()
           End If
       End Sub

       '/// <remarks>
       '/// Private function to explicitly construct the path of this WMI object
       '/// </remarks>
       Private Shared Function ConstructPath() As String
           Dim strRet As String = "root\CimV2:Win32_SystemTrace"
           Return strRet
       End Function

       '/// <remarks>
       '/// Public static method that is use to return collection of objects that
       '/// corresponds to this WMI class
       '/// </remarks>
       Public Shared Function GetInstances() As SystemTraceCollection
           Return SystemTrace.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
       End Function

       '/// <remarks>
       '/// Public static method that is use to return collection of objects that
       '/// corresponds to this WMI class
       '/// </remarks>
       Public Shared Function GetInstances(ByVal condition As String) As SystemTraceCollection
           ' Typed Nothing is needed because a bare Nothing would be ambiguous between the String
           ' condition and String() property-list overloads.
           Return SystemTrace.GetInstances(CType(Nothing, System.Management.ManagementScope), condition, CType(Nothing, String()))
       End Function

       '/// <remarks>
       '/// Public static method that is use to return collection of objects that
       '/// corresponds to this WMI class
       '/// </remarks>
       Public Shared Function GetInstances(ByVal selectedProperties() As String) As SystemTraceCollection
           Return SystemTrace.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, String), selectedProperties)
       End Function

       '/// <remarks>
       '/// Public static method that is use to return collection of objects that
       '/// corresponds to this WMI class
       '/// </remarks>
       Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemTraceCollection
           Return SystemTrace.GetInstances(CType(Nothing, System.Management.ManagementScope), condition, selectedProperties)
       End Function

       '/// <remarks>
       '/// Public static method that is use to return collection of objects that
       '/// corresponds to this WMI class
       '/// </remarks>
       Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As SystemTraceCollection
           ' Scope resolution order: the argument, then the shared StaticScope, then a new scope
           ' on root\CimV2.
           If (mgmtScope Is Nothing) Then
               If (Not (SystemTrace.statMgmtScope) Is Nothing) Then
                   mgmtScope = SystemTrace.statMgmtScope
               Else
                   mgmtScope = New ManagementScope()
                   mgmtScope.Path.NamespacePath = CreatedWmiNamespace
               End If
           End If
           Dim pathObj As ManagementPath = New ManagementPath()
           pathObj.ClassName = "Win32_SystemTrace"
           pathObj.NamespacePath = CreatedWmiNamespace
           Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
           If (enumOptions Is Nothing) Then
               enumOptions = New EnumerationOptions
               ' EnsureLocatable makes returned objects carry system properties such as __PATH.
               ' Options supplied by the caller are used unchanged.
               enumOptions.EnsureLocatable = True
           End If
           Return New SystemTraceCollection(clsObject.GetInstances(enumOptions))
       End Function

       '/// <remarks>
       '/// Public static method that is use to return collection of objects that
       '/// corresponds to this WMI class
       '/// </remarks>
       Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As SystemTraceCollection
           Return SystemTrace.GetInstances(mgmtScope, condition, CType(Nothing, String()))
       End Function

       '/// <remarks>
       '/// Public static method that is use to return collection of objects that
       '/// corresponds to this WMI class
       '/// </remarks>
       Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As SystemTraceCollection
           Return SystemTrace.GetInstances(mgmtScope, CType(Nothing, String), selectedProperties)
       End Function

       '/// <remarks>
       '/// Public static method that is use to return collection of objects that
       '/// corresponds to this WMI class
       '/// </remarks>
       Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemTraceCollection
           If (mgmtScope Is Nothing) Then
               If (Not (SystemTrace.statMgmtScope) Is Nothing) Then
                   mgmtScope = SystemTrace.statMgmtScope
               Else
                   mgmtScope = New ManagementScope()
                   mgmtScope.Path.NamespacePath = CreatedWmiNamespace
               End If
           End If
           ' A Nothing condition selects all instances, and a Nothing property list selects all
           ' properties. This overload always uses its own enumeration options, with
           ' EnsureLocatable on.
           Dim objectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SystemTrace", condition, selectedProperties))
           Dim enumOptions As EnumerationOptions = New EnumerationOptions
           enumOptions.EnsureLocatable = True
           objectSearcher.Options = enumOptions
           Return New SystemTraceCollection(objectSearcher.Get)
       End Function

       '/// <remarks>
       '/// Return a new instance of the WMI object
       '/// </remarks>
       <BrowsableAttribute(True)> _
       Public Shared Function CreateInstance() As SystemTrace
           Dim tmpMgmtClass As ManagementClass
           Dim mgmtScope As ManagementScope = Nothing
           If (SystemTrace.statMgmtScope Is Nothing) Then
               mgmtScope = New ManagementScope
               mgmtScope.Path.NamespacePath = CreatedWmiNamespace
           Else
               mgmtScope = SystemTrace.statMgmtScope
           End If
           Dim tmpPath As ManagementPath = New ManagementPath(CreatedClassName)
           tmpMgmtClass = New ManagementClass(mgmtScope, tmpPath, Nothing)
           ' CreateInstance returns a ManagementObject, so this wrapper is not embedded. Nothing
           ' is written to WMI until a setter runs with AutoCommit on or CommitObject is called.
           Return New SystemTrace(tmpMgmtClass.CreateInstance)
       End Function

       '/// <remarks>
       '/// Delete the WMI object from the database.
       '/// </remarks>
       <BrowsableAttribute(True)> _
       Public Sub Delete()
           Me.PrivateLateBoundObject.Delete()
       End Sub

       '/// <remarks>
       '/// Enumerator implementation for enumerating instances of the class.
       '/// </remarks>
       Public Class SystemTraceCollection
           Implements System.Collections.ICollection
           Private ObjectCollection As ManagementObjectCollection
           Public Sub New(ByVal objCollection As ManagementObjectCollection)
               MyBase.New()

               Me.ObjectCollection = objCollection
           End Sub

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
                   ' Returns this wrapper rather than the inner collection's SyncRoot.
                   Return Me
               End Get
           End Property

           ''' <summary>
           ''' Copies the raw ManagementObject values into the array first, then reads every copied slot
           ''' back and replaces it with a SystemTrace wrapper, so callers get wrappers rather than
           ''' ManagementObject instances. Each wrapped slot goes through the class-name check and
           ''' throws ArgumentException if it holds an object of an unrelated class.
           ''' </summary>
           Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
               Me.ObjectCollection.CopyTo(array, index)
               Dim i As Integer
               i = index
               Do While (i < (index + Me.ObjectCollection.Count))
                   array.SetValue(New SystemTrace(CType(array.GetValue(i), ManagementObject)), i)
                   i = (i + 1)
               Loop
           End Sub

           Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
               Return New SystemTraceEnumerator(Me.ObjectCollection.GetEnumerator)
           End Function

           '/// <remarks>
           '/// The Enumerator object for this class.
           '/// </remarks>
           Public Class SystemTraceEnumerator
               Implements System.Collections.IEnumerator
               Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
               Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                   MyBase.New()

                   Me.ObjectEnumerator = objEnum
               End Sub

               Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                   Get
                       ' Each read of Current builds a new wrapper, so two reads return different
                       ' SystemTrace objects over the same enumerator position.
                       Return New SystemTrace(CType(ObjectEnumerator.Current, ManagementObject))
                   End Get
               End Property

               Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                   Return Me.ObjectEnumerator.MoveNext
               End Function

               Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                   Me.ObjectEnumerator.Reset()
               End Sub
           End Class
       End Class

       '/// <remarks>
       '/// TypeConverter to handle null values for ValueType properties
       '/// </remarks>
       Public Class WMIValueTypeConverter
           Inherits TypeConverter
           Private baseConverter As TypeConverter
           ''' <summary>
           ''' TypeDescriptor builds this converter through its Type constructor and passes the
           ''' property's type. Every other conversion is delegated to that type's standard
           ''' converter.
           ''' </summary>
           Public Sub New(ByVal baseType As System.Type)
               MyBase.New()
               Me.baseConverter = TypeDescriptor.GetConverter(baseType)
           End Sub

           Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
               Return Me.baseConverter.CanConvertFrom(context, srcType)
           End Function

           Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
               Return Me.baseConverter.CanConvertTo(context, destinationType)
           End Function

           Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
               Return Me.baseConverter.ConvertFrom(context, culture, value)
           End Function

           Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
               Return Me.baseConverter.CreateInstance(context, dictionary)
           End Function

           Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
               Return Me.baseConverter.GetCreateInstanceSupported(context)
           End Function

           Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
               Return Me.baseConverter.GetProperties(context, value, attributeVar)
           End Function

           Public Overloads Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
               Return Me.baseConverter.GetPropertiesSupported(context)
           End Function

           Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
               Return Me.baseConverter.GetStandardValues(context)
           End Function

           Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
               Return Me.baseConverter.GetStandardValuesExclusive(context)
           End Function

           Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
               Return Me.baseConverter.GetStandardValuesSupported(context)
           End Function

           Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
               ' When the property reports nothing to serialize, which for TIME_CREATED means a
               ' null WMI value, an empty string is shown instead of the text for 0.
               If ((Not (context) Is Nothing) _
                           AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                   Return ""
               End If
               Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
           End Function
       End Class

       '/// <remarks>
       '/// Embedded class to represent WMI system properties.
       '/// </remarks>
       <TypeConverter(GetType(ExpandableObjectConverter))> _
       Public Class ManagementSystemProperties
           ''' <summary>
           ''' Holds the object passed in, so each getter reads that object's current system
           ''' property value rather than a snapshot.
           ''' </summary>
           Private PrivateLateBoundObject As System.Management.ManagementBaseObject
           Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
               MyBase.New()

               Me.PrivateLateBoundObject = ManagedObject
           End Sub

           <BrowsableAttribute(True)> _
           Public ReadOnly Property GENUS() As Integer
               Get
                   Return CType(Me.PrivateLateBoundObject("__GENUS"), Integer)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property [CLASS]() As String
               Get
                   Return CType(Me.PrivateLateBoundObject("__CLASS"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property SUPERCLASS() As String
               Get
                   Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property DYNASTY() As String
               Get
                   Return CType(Me.PrivateLateBoundObject("__DYNASTY"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property RELPATH() As String
               Get
                   Return CType(Me.PrivateLateBoundObject("__RELPATH"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property PROPERTY_COUNT() As Integer
               Get
                   Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property DERIVATION() As String()
               Get
                   Return CType(Me.PrivateLateBoundObject("__DERIVATION"), String())
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property SERVER() As String
               Get
                   Return CType(Me.PrivateLateBoundObject("__SERVER"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property [NAMESPACE]() As String
               Get
                   Return CType(Me.PrivateLateBoundObject("__NAMESPACE"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property PATH() As String
               Get
                   Return CType(Me.PrivateLateBoundObject("__PATH"), String)
               End Get
           End Property
       End Class
   End Class
