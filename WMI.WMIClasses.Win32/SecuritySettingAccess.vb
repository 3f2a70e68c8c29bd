' Wraps one Win32_SecuritySettingAccess instance from the root\CimV2 WMI namespace as a
' designer-visible component with typed properties. Each wrapper holds either a bound
' ManagementObject, which can be saved with Put or deleted, or an embedded ManagementBaseObject,
' which is only read and changed in memory. All property reads and writes go through curObj,
' whichever of the two it points at. The shared GetInstances and CreateInstance methods pick a
' scope in this order: the argument, then StaticScope, then a new root\CimV2 scope. The nested
' collection and enumerator wrap each ManagementObject as it is reached. WMIValueTypeConverter
' shows an empty string for values that are null in WMI.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization


Public Class SecuritySettingAccess
	Inherits System.ComponentModel.Component


       ' Private property to hold the WMI namespace in which the class resides.
       Private Shared CreatedWmiNamespace As String = "root\CimV2"

       ' Private property to hold the name of WMI class which created this class.
       Private Shared CreatedClassName As String = "Win32_SecuritySettingAccess"

       ' Private member variable to hold the ManagementSystemProperties object which aggregates 
       ' some of the WMI system properties that are held by every WMI object.
       Private PrivateSystemProperties As ManagementSystemProperties

       ' Underlying lateBound WMI object.
       Private PrivateLateBoundObject As System.Management.ManagementObject

	' Private property to hold the AutoCommit value of the managed object whether to save the object after every 
	' property change automatically.
	Private AutoCommitProp As Boolean

	' The ManagementScope property whhich holds the WMI namespace in which the object resides.
	Private Shared statMgmtScope As ManagementScope = Nothing

	' The Embedded object representing the WMI instance
	Private embeddedObj As System.Management.ManagementBaseObject = Nothing

	' The Current object representing the WMI instance(Either Embedded or Late bound)
	Private curObj As System.Management.ManagementBaseObject = Nothing

       ' Flag to indicate if the instance is an embedded object.
       Private isEmbedded As Boolean = False

       ''' <summary>
       ''' Passes a Nothing path, so the class check is skipped and an unbound ManagementObject is
       ''' created with default scope and options.
       ''' </summary>
       Public Sub New()
           Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
       End Sub

       ''' <summary>
       ''' Joins the two key references into one object path through ConstructPath and binds with
       ''' the default scope and no get options.
       ''' </summary>
       Public Sub New(ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath)
           Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keySecuritySetting, keyTrustee)), CType(Nothing, ObjectGetOptions))
       End Sub

	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath)
		Me.New(mgmtScope, New ManagementPath(ConstructPath(keySecuritySetting, keyTrustee)), CType(Nothing, ObjectGetOptions))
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
	''' Every other instance constructor ends here. AutoCommit starts True, so each property setter
	''' saves at once. The class check runs only when a path is given.
	''' </summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New()
		AutoCommitProp = True
		' Inside a constructor curObj is still Nothing, so ManagementClassName yields
		' "Win32_SecuritySettingAccess" and the check compares against that fixed name.
		If ((Not (path) Is Nothing) _
			AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = False)) Then
			Throw New ArgumentException("Class name does not match.")
		End If
		' curObj refers to the same object, so the typed properties read and write this
		' ManagementObject directly.
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub

	''' <summary>
	''' Accepts the object if its __CLASS, or any entry in its __DERIVATION, matches the class name,
	''' so instances of derived classes are accepted too.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New()
		AutoCommitProp = True
		If (CheckIfProperClass(theObject) = True) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub

	''' <summary>
	''' Because a ManagementObject argument binds to the more specific overload above, this one
	''' receives only base objects. isEmbedded makes Scope and Path return Nothing, and makes
	''' setters and CommitObject skip Put.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New()
		AutoCommitProp = True

		If (CheckIfProperClass(theObject) = True) Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = True
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
       End Sub

	#Region "Public Static Constants for WMI namespace and class "
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
               ' Returns the same namespace literal as CreatedWmiNamespace without consulting the
               ' wrapped object.
               Return "root\CimV2"
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
               ' Starts from the fixed class name and replaces it with the object's __CLASS only
               ' when curObj exists and has a class path. A missing or empty __CLASS falls back to
               ' the fixed name.
               Dim strRet As String = CreatedClassName
               If Not (curObj) Is Nothing Then
				If (Not (curObj.ClassPath) Is Nothing) Then
					strRet = CType(curObj("__CLASS"), String)
                       If ((strRet Is Nothing) _
                                   OrElse (strRet = String.Empty) = True) Then
                           strRet = CreatedClassName
                       End If
                   End If
               End If
               Return strRet
		End Get
	End Property
	#End Region

	#Region "Property accessors for all System Properties"
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
       End Property

       <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
           Get
               ' Gives the embedded object or the bound object, whichever the constructor chose.
               Return curObj
           End Get
       End Property

       <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public Property Scope() As ManagementScope
           Get
               ' An embedded object has no scope of its own, so Nothing is returned rather than
               ' reading PrivateLateBoundObject.
               If isEmbedded Then
                   Return Nothing
               Else
                   Return PrivateLateBoundObject.Scope
               End If
           End Get
           Set(ByVal value As ManagementScope)
               ' Setting the scope on an embedded wrapper does nothing.
               If Not isEmbedded Then
                   PrivateLateBoundObject.Scope = value
               End If
           End Set
       End Property

       <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public Property AutoCommit() As Boolean
           Get
               Return AutoCommitProp
           End Get
           Set(ByVal value As Boolean)
               AutoCommitProp = value
           End Set
	End Property

	<Browsable(True)> _
	Public Property Path() As ManagementPath
		Get
               ' An embedded wrapper reports no path.
               If isEmbedded = False Then
                   Return PrivateLateBoundObject.Path
               Else
                   Return Nothing
			End If
		End Get
		Set(ByVal value As ManagementPath)
               If isEmbedded = False Then
                   ' Validated with no scope or options. If the path's class name matches, no WMI
                   ' call is made; otherwise a temporary ManagementObject is bound to read its
                   ' class. Here curObj is set, so the match is against the current object's
                   ' __CLASS.
                   If CheckIfProperClass(Nothing, value, Nothing) = False Then
                       Throw New ArgumentException("Class name does not match.")
                   End If
                   PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Shared Property StaticScope() As ManagementScope
		Get
			' Shared by all instances. GetInstances and CreateInstance use it whenever no scope is
			' passed.
			Return statMgmtScope
		End Get
		Set(ByVal value As ManagementScope)
			statMgmtScope = value
		End Set
	End Property
	#End Region

	#Region "Property accessors for properties"

       <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsAccessMaskNull() As Boolean
           Get
               ' Read by ShouldSerializeAccessMask, and through it by WMIValueTypeConverter, to
               ' tell a null mask from a real zero.
               If curObj("AccessMask") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

       <TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
        Browsable(True), _
        Description("Bit flags specifying what permissions are affected"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property AccessMask() As UInt32
           Get
               ' A null value comes back as 0, so only IsAccessMaskNull separates "unset" from "no
               ' bits". DirectCast needs the stored value to be a boxed UInt32.
               If curObj("AccessMask") Is Nothing Then
                   Return System.Convert.ToUInt32(0)
               Else
                   Return DirectCast(curObj("AccessMask"), UInt32)
               End If
           End Get
       End Property

       <Browsable(True), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        Description("The guid of the type of object this object inherits from")> _
       Public ReadOnly Property GuidInheritedObjectType() As String
           Get
               ' CType of a missing value gives Nothing, so no null check is needed for strings.
               Return CType(curObj("GuidInheritedObjectType"), String)
           End Get
       End Property

       <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        Browsable(True), _
        Description("The guid of the type of object the security settings are applied to")> _
       Public ReadOnly Property GuidObjectType() As String
           Get
               Return CType(curObj("GuidObjectType"), String)
           End Get
       End Property

       <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsInheritanceNull() As Boolean
           Get
               If curObj("Inheritance") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

       <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        Description("Bit flags specifying how the access rights are inherited"), _
        TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
        Browsable(True)> _
       Public ReadOnly Property Inheritance() As UInt32
           Get
               ' As with AccessMask, a null Inheritance reads as 0; IsInheritanceNull
               ' distinguishes the two.
               If curObj("Inheritance") Is Nothing Then
                   Return System.Convert.ToUInt32(0)
               Else
                   Return DirectCast(curObj("Inheritance"), UInt32)
               End If
           End Get
       End Property

       <Description("The security settings of an object"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        Browsable(True)> _
       Public Property SecuritySetting() As ManagementPath
           Get
               ' The reference is stored as path text, so each read builds a new ManagementPath.
               ' Changing the returned object does not change the instance.
               If curObj("SecuritySetting") Is Nothing Then
                   Return Nothing
               Else
                   Return New ManagementPath(curObj("SecuritySetting").ToString())
               End If
           End Get
           Set(ByVal value As ManagementPath)
               ' Stores the path text in the object. A bound wrapper with AutoCommit on saves at
               ' once; an embedded one changes only in memory.
               curObj("SecuritySetting") = value.Path
               If (isEmbedded = False) _
                   AndAlso (AutoCommitProp = True) Then
                   PrivateLateBoundObject.Put()
               End If
           End Set
       End Property

       <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        Description("The Win32_SID of the trustee for this access entry"), _
        Browsable(True)> _
       Public Property Trustee() As ManagementPath
           Get
               If curObj("Trustee") Is Nothing Then
                   Return Nothing
               Else
                   Return New ManagementPath(curObj("Trustee").ToString())
               End If
           End Get
           Set(ByVal value As ManagementPath)
               ' Behaves like SecuritySetting. With AutoCommit True on a new instance, setting
               ' SecuritySetting calls Put before Trustee is assigned. Turning AutoCommit off
               ' first lets both keys be set before a single CommitObject.
               curObj("Trustee") = value.Path
               If (isEmbedded = False) _
                   AndAlso (AutoCommitProp = True) Then
                   PrivateLateBoundObject.Put()
               End If
           End Set
       End Property

       <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsTypeNull() As Boolean
           Get
               If curObj("Type") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

       <TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        Browsable(True), _
        Description("The type of access specified for the trustee")> _
       Public ReadOnly Property Type() As TypeValues
           Get
               ' Converts to Int32 and casts without range checks, so a stored 1 gives Deny and a
               ' stored 5 gives an unnamed TypeValues value. Null reads as 0, the same as Set,
               ' unless IsTypeNull is checked.
               If curObj("Type") Is Nothing Then
                   Return CType(System.Convert.ToInt32(0), TypeValues)
               Else
                   Return CType(System.Convert.ToInt32(curObj("Type")), TypeValues)
               End If
           End Get
       End Property

	#End Region

	#Region "Private helper methods that are used internally"


	''' <summary>
	''' A path whose ClassName matches, ignoring case under the invariant culture, passes without
	''' contacting WMI. Any other path is bound and checked by its __CLASS and __DERIVATION.
	''' </summary>
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
           If ((Not (path) Is Nothing) _
                       AndAlso (String.Compare(path.ClassName, ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
               Return True
           Else
               Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
           End If
       End Function

       ''' <summary>
       ''' Used by both the object constructors and the path overload. The comparison target comes
       ''' from ManagementClassName.
       ''' </summary>
       Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
           If ((Not (theObj) Is Nothing) _
                       AndAlso (String.Compare(CType(theObj("__CLASS"), String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
               Return True
           Else
               ' __DERIVATION lists superclasses nearest first. A match anywhere in it accepts the
               ' object. For example, a derived class whose list contains
               ' Win32_SecuritySettingAccess passes.
               Dim parents As System.Array = CType(theObj("__DERIVATION"), System.Array)
               If ((Not (parents) Is Nothing)) Then
                   Dim ii As Integer = 0
                   ii = 0
                   Do While (ii < parents.Length)
                       If (String.Compare(CType(parents.GetValue(ii), String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                           Return True
                       End If
                       ii = (ii + 1)
                   Loop
               End If
           End If
           Return False
       End Function

       ''' <summary>
       ''' The component model finds ShouldSerialize&lt;Property&gt; methods by name, even private
       ''' ones. These three feed PropertyDescriptor.ShouldSerializeValue, which
       ''' WMIValueTypeConverter.ConvertTo consults.
       ''' </summary>
       Private Function ShouldSerializeAccessMask() As Boolean
           If Me.IsAccessMaskNull = False Then
               Return True
           End If
           Return False
       End Function

       Private Function ShouldSerializeInheritance() As Boolean
           If Me.IsInheritanceNull = False Then
               Return True
           End If
           Return False
       End Function

       Private Function ShouldSerializeType() As Boolean
           If Me.IsTypeNull = False Then
               Return True
           End If
           Return False
       End Function

	#End Region

	#Region "Public methods for managing WMI object and commiting changes back to WMI"
	''' <summary>
	''' Commits the changes made to the managed object back to WMI.
	''' </summary>
       <Browsable(True)> _
       Public Sub CommitObject()
           ' Needed to save changes after AutoCommit has been set False. It does nothing for
           ' embedded objects.
           If (isEmbedded = False) Then
               PrivateLateBoundObject.Put()
           End If
       End Sub

       ''' <summary>
       ''' The key order is fixed as SecuritySetting, then Trustee, and each key's text is inserted
       ''' quoted, with backslashes and quotes escaped. With keys that print as A and B, the result is
       ''' root\CimV2:Win32_SecuritySettingAccess.SecuritySetting="A",Trustee="B".
       ''' </summary>
       Private Shared Function ConstructPath(ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath) As String
           Dim strPath As String = "root\CimV2:Win32_SecuritySettingAccess"
           ' Backslashes are doubled before quotes are escaped. Otherwise the backslash added
           ' before a quote would itself be doubled. For example, a"b becomes a\"b rather than
           ' a\\"b.
           strPath = String.Concat(strPath, String.Concat(".SecuritySetting=""", keySecuritySetting.ToString().Replace("\", "\\").Replace("""", "\"""), """"))
           strPath = String.Concat(strPath, String.Concat(",Trustee=""", keyTrustee.ToString().Replace("\", "\\").Replace("""", "\"""), """"))
           Return strPath
       End Function
       #End Region


       #Region "Public class methods get all instances which creates a Management Collection to hold all instances. The sub classes are SecuritySettingAccessCollection"
       ''' <summary>
       ''' Uses no scope and no options, so scope resolution and default options happen in the
       ''' enumeration overload.
       ''' </summary>
       Public Shared Function GetInstances() As SecuritySettingAccessCollection
           Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
       End Function

       ''' <summary>
       ''' The condition becomes the WHERE part of a query, and all properties are returned.
       ''' </summary>
       Public Shared Function GetInstances(ByVal condition As String) As SecuritySettingAccessCollection
           Return GetInstances(CType(Nothing, ManagementScope), condition, CType(Nothing, String()))
       End Function

       Public Shared Function GetInstances(ByVal selectedProperties() As String) As SecuritySettingAccessCollection
           Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, String), selectedProperties)
       End Function

       Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SecuritySettingAccessCollection
           Return GetInstances(CType(Nothing, ManagementScope), condition, selectedProperties)
       End Function

       ''' <summary>
       ''' Enumerates the class's instances directly rather than running a query. The class path
       ''' always names root\CimV2, whichever scope is resolved.
       ''' </summary>
       Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SecuritySettingAccessCollection
           If (mgmtScope Is Nothing) Then
               If (statMgmtScope Is Nothing) Then
                   mgmtScope = New ManagementScope
                   mgmtScope.Path.NamespacePath = "root\CimV2"
               Else
                   mgmtScope = statMgmtScope
               End If
           End If
           Dim clsObject As ManagementClass
           Dim pathObj As ManagementPath = New ManagementPath
           pathObj.ClassName = "Win32_SecuritySettingAccess"
           pathObj.NamespacePath = "root\CimV2"
           clsObject = New ManagementClass(mgmtScope, pathObj, Nothing)
           ' Options from the caller are used as given. Only when none are passed is a new set
           ' made with EnsureLocatable on, so each result carries the system properties that
           ' locate it.
           If (enumOptions Is Nothing) Then
               enumOptions = New EnumerationOptions
               enumOptions.EnsureLocatable = True
           End If
           Return New SecuritySettingAccessCollection(clsObject.GetInstances(enumOptions))
       End Function

       Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SecuritySettingAccessCollection
           Return GetInstances(mgmtScope, condition, CType(Nothing, String()))
       End Function

       Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SecuritySettingAccessCollection
           Return GetInstances(mgmtScope, CType(Nothing, String), selectedProperties)
       End Function

       ''' <summary>
       ''' Builds a SelectQuery from the class name, condition and property list. For example, a
       ''' condition of Type = 1 with {"Trustee"} selects Trustee where Type = 1. Properties left
       ''' out read as Nothing, so AccessMask then gives 0 and IsAccessMaskNull gives True. No
       ''' options parameter exists here; EnsureLocatable is always set.
       ''' </summary>
       Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SecuritySettingAccessCollection
           If (mgmtScope Is Nothing) Then
               If (statMgmtScope Is Nothing) Then
                   mgmtScope = New ManagementScope
                   mgmtScope.Path.NamespacePath = "root\CimV2"
               Else
                   mgmtScope = statMgmtScope
               End If
           End If
           Dim enumOptions As EnumerationOptions
           Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SecuritySettingAccess", condition, selectedProperties))
           enumOptions = New EnumerationOptions
           enumOptions.EnsureLocatable = True
           ObjectSearcher.Options = enumOptions
           Return New SecuritySettingAccessCollection(ObjectSearcher.Get())
       End Function

       <Browsable(True)> _
       Public Shared Function CreateInstance() As SecuritySettingAccess
           Dim tmpPath As ManagementPath
           Dim mgmtScope As ManagementScope = Nothing
           If (statMgmtScope Is Nothing) Then
               mgmtScope = New ManagementScope
               mgmtScope.Path.NamespacePath = CreatedWmiNamespace
           Else
               mgmtScope = statMgmtScope
           End If
           tmpPath = New ManagementPath(CreatedClassName)
           Return New SecuritySettingAccess(New ManagementClass(mgmtScope, tmpPath, Nothing).CreateInstance())
       End Function

       <Browsable(True)> _
       Public Sub Delete()
           ' Deletes the instance that the bound object's path names. AutoCommit has no effect on
           ' this call.
           PrivateLateBoundObject.Delete()
       End Sub

       ''' <summary>
       ''' Holds the raw WMI results and turns each element into a SecuritySettingAccess only when
       ''' it is copied or enumerated.
       ''' </summary>
       Public Class SecuritySettingAccessCollection
           Implements ICollection

           Private ObjectCollection As System.Management.ManagementObjectCollection

           Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
               ObjectCollection = objCollection
           End Sub

           Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
               Get
                   ' Counts the underlying results.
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
                   ' The wrapper itself serves as the lock object, not the inner collection.
                   Return Me
               End Get
           End Property
           ''' <summary>
           ''' Works in two passes. The raw ManagementObjects are copied first, then each copied
           ''' slot is replaced by a wrapper. With index 2 and Count 3, slots 2 to 4 are rewrapped.
           ''' The array must accept both element types, for example an Object array.
           ''' </summary>
           Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
               ObjectCollection.CopyTo(array, index)
               Dim i As Integer
               For i = index To index + ObjectCollection.Count - 1 Step 1
                   array.SetValue(New SecuritySettingAccess(CType(array.GetValue(i), System.Management.ManagementObject)), i)
               Next
           End Sub
           Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
               ' Wraps the inner enumerator, so a For Each over the collection yields
               ' SecuritySettingAccess items.
               Return New SecuritySettingAccessEnumerator(ObjectCollection.GetEnumerator())
           End Function

           Public Class SecuritySettingAccessEnumerator
               Implements IEnumerator

               Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

               Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                   ObjectEnumerator = objEnum
               End Sub

               Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                   Get
                       ' A new wrapper is built on every read, so two reads of Current give
                       ' distinct wrappers over the same ManagementObject.
                       Return New SecuritySettingAccess(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                   End Get
               End Property
               Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                   ' Advancing and resetting are delegated unchanged, so position follows the
                   ' inner WMI enumerator.
                   Return ObjectEnumerator.MoveNext()
               End Function

               Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                   ObjectEnumerator.Reset()
               End Sub
           End Class
       End Class

       ''' <summary>
       ''' The component model creates this converter with the property's type. It forwards every
       ''' call to that type's default converter, except ConvertTo.
       ''' </summary>
       Public Class WMIValueTypeConverter
           Inherits System.ComponentModel.TypeConverter

           Private baseConverter As System.ComponentModel.TypeConverter

           Public Sub New(ByVal baseType As System.Type)
               ' Fetched once per converter, so all later calls reuse the same default converter
               ' for the property type.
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

           Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar As System.Attribute()) As System.ComponentModel.PropertyDescriptorCollection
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
               ' When the property's ShouldSerializeValue is False, for example a null AccessMask
               ' that would otherwise display as 0, an empty string is shown. Without a context
               ' the value is converted normally.
               If context IsNot Nothing AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
                   Return ""
               End If
               Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
           End Function
       End Class

       ''' <summary>
       ''' Reads the WMI system properties of the object it was given. It holds the same reference
       ''' as the wrapper, so values follow later changes to that object. ExpandableObjectConverter
       ''' lets a property grid open it as a nested node.
       ''' </summary>
       <TypeConverter(GetType(ExpandableObjectConverter))> _
       Public Class ManagementSystemProperties

           Private PrivateLateBoundObject As System.Management.ManagementBaseObject

           Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
               PrivateLateBoundObject = ManagedObject
           End Sub

           <BrowsableAttribute(True)> _
           Public ReadOnly Property GENUS() As Integer
               Get
                   ' CType turns a missing __GENUS into 0 rather than throwing.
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
                   ' As with GENUS, a missing count reads as 0.
                   Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property DERIVATION() As String()
               Get
                   ' Gives the same superclass list that CheckIfProperClass scans, as a String
                   ' array.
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
                   Return CType(PrivateLateBoundObject("__PATH"), String)
               End Get
           End Property

       End Class
       #End Region

       #Region "Enums for ValueMap and Values of properties"
	''' <summary>
	''' Values enumerated from the Type property
	''' </summary>
	Public Enum TypeValues As Integer
		''' <summary>Value Set: Set</summary>
           [Set] = 0
		''' <summary>Value Deny: Deny</summary>
		Deny = 1
	End Enum
       #End Region

   End Class
