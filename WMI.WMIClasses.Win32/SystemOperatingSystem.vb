' Wraps one instance of the WMI association class Win32_SystemOperatingSystem, which links a
' computer system to an operating system, in a strongly typed component. Every constructor checks
' the class name through CheckIfProperClass and then stores either a bound ManagementObject or an
' embedded ManagementBaseObject in curObj, which all property getters read. Path, Scope and
' CommitObject act only on the bound object and do nothing for embedded instances. Shared
' GetInstances and CreateInstance resolve a scope from the caller, then the shared StaticScope,
' then a new root\CimV2 scope. Their results are wrapped in SystemOperatingSystemCollection, which
' builds a wrapper for each ManagementObject only when it is enumerated or copied.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

' Functions should be used with care. Eg., Unbound functions could result in large enumerations. Also, 
'depending upon the resources/capabilities of a system, you could run into problems like deadlocks etc.
Public Class SystemOperatingSystem
       Inherits System.ComponentModel.Component

	''' <summary>
	''' Built in every constructor over whichever object the instance wraps, so SystemProperties
	''' works for bound and embedded instances alike.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties

       ''' <summary>
       ''' Stays Nothing when the instance wraps an embedded ManagementBaseObject; Scope, Path and
       ''' CommitObject test isEmbedded before using it.
       ''' </summary>
       Private PrivateLateBoundObject As ManagementObject
	
	'Member variable to store the 'automatic commit' behavior for the class.
	Private AutoCommitProp As Boolean = True
	
	'Private variable to hold the embedded property representing the instance.
	Private embeddedObj As System.Management.ManagementBaseObject
	
	'The current WMI object used
	Private curObj As System.Management.ManagementBaseObject
	
	'Flag to indicate if the instance is an embedded object.
	Private isEmbedded As Boolean = False
	
	'Private property to hold the WMI namespace in which the class resides.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	'Private property to hold the name of WMI class which created this class.
	Private Shared CreatedClassName As String = "Win32_SystemOperatingSystem"
	
	'Private member variable to hold the ManagementScope which is used by the various methods.
       Private Shared statMgmtScope As ManagementScope = Nothing
	
	'Below are different overloads of constructors to initialize an instance of the class with a WMI object.
	Public Sub New()
		' A Nothing path skips the class check in the main constructor and leaves an unbound
		' ManagementObject that has no key values yet.
		Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
	End Sub

       Public Sub New(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
           ' ConstructPath yields a path whose class name is Win32_SystemOperatingSystem, so the
           ' main constructor's check passes on the name alone without a lookup in WMI.
           Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
       End Sub

       Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
           Me.New(mgmtScope, New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
       End Sub

       Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
           Me.New(CType(Nothing, ManagementScope), path, getOptions)
       End Sub

       Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
           Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
       End Sub

       Public Sub New(ByVal path As System.Management.ManagementPath)
           Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
       End Sub

       Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
           MyBase.New()
           ' The check runs before curObj is set, so ManagementClassName returns CreatedClassName
           ' here. A path naming any other class falls through to binding a temporary
           ' ManagementObject and checking its __CLASS and __DERIVATION.
           If ((Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
               Throw New System.ArgumentException("Class name does not match.")
           End If
           ' Scope and options may be Nothing, in which case ManagementObject uses its own
           ' defaults.
           PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
           PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
           ' From here on every getter reads curObj, which is the same object as
           ' PrivateLateBoundObject for bound instances.
           curObj = PrivateLateBoundObject
       End Sub
	
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New
		' Accepts the exact class or any class whose __DERIVATION lists
		' Win32_SystemOperatingSystem, compared without regard to case.
		If (CheckIfProperClass(CType(theObject, ManagementBaseObject)) <> True) Then
               Throw New System.ArgumentException("Class name does not match.")
		End If
		PrivateLateBoundObject = theObject
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' Embedded instances get no ManagementObject, so Path and Scope return Nothing, their setters
	''' are ignored and CommitObject writes nothing.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New
           If (CheckIfProperClass(theObject) <> True) Then
               Throw New System.ArgumentException("Class name does not match.")
		End If
		embeddedObj = theObject
		PrivateSystemProperties = New ManagementSystemProperties(theObject)
		curObj = embeddedObj
		isEmbedded = True
	End Sub
	
	'Property returns the namespace of the WMI class.
	<BrowsableAttribute(True)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		 Get 
               ' Returns the fixed namespace, not the object's live __NAMESPACE, which
               ' SystemProperties.NAMESPACE reports instead.
               Return "root\CimV2"
		 End Get
	End Property
	
	'Property returns the class name of the WMI class.
	<BrowsableAttribute(True)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		 Get 
			' Prefers the live __CLASS of curObj. It falls back to CreatedClassName when curObj is
			' Nothing, has no ClassPath, or reports an empty class. For an instance of a derived
			' class it returns the derived name, which the Path setter then compares against.
			Dim strRet As String = CreatedClassName
			
               If ((Not (curObj) Is Nothing)  _
						AndAlso (Not (curObj.ClassPath) Is Nothing)) Then
                   ' A missing __CLASS converts to Nothing rather than throwing, and the check
                   ' below catches it.
                   strRet = CType(curObj("__CLASS"), String)
				
				If ((strRet Is Nothing)  _
							OrElse (strRet = String.Empty)) Then
					strRet = CreatedClassName
				End If
			End If
			
			Return strRet
		 End Get
	End Property
	
	'Property pointing to an embedded object to get System properties of the WMI object.
	<BrowsableAttribute(True)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		 Get 
			Return PrivateSystemProperties
		 End Get
	End Property
	
	'Property returning the underlying lateBound object.
	<BrowsableAttribute(False)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		 Get 
			' For embedded instances this is the embedded object, so raw property access works the
			' same way for both kinds.
			Return curObj
		 End Get
	End Property
	
	'The ManagementScope property is used to set WMI specific security COM call related
	'parameters before invoking a method of the object.
	<BrowsableAttribute(True)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As System.Management.ManagementScope
		Get 
			' Embedded objects have no scope of their own, so the getter returns Nothing.
			If (isEmbedded = False) Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As System.Management.ManagementScope)
			If (isEmbedded = False) Then
				' Setting a scope on an embedded instance is silently ignored.
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	'Property to set the 'automatic commit' behavior for the class.
	<BrowsableAttribute(False)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get 
			Return AutoCommitProp
		End Get
		Set(ByVal value As Boolean)
			AutoCommitProp = value
		End Set
	End Property
	
	'Property returns the full path of the WMI object.
	<BrowsableAttribute(True)>  _
	Public Property Path() As System.Management.ManagementPath
		Get 
			If (isEmbedded = False) Then
                   Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As System.Management.ManagementPath)
               If (isEmbedded = False) Then
                   ' The name comparison is tried first. Only on a mismatch is a ManagementObject
                   ' bound, and that uses no scope or options rather than this instance's Scope.
                   If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                       Throw New System.ArgumentException("Class name does not match.")
                   End If
                   ' Replacing the path rebinds the wrapped ManagementObject to whatever instance
                   ' the new path names.
                   PrivateLateBoundObject.Path = value
               End If
		End Set
	End Property

       'The static scope property is used by the static methods.
	<BrowsableAttribute(True)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get 
			' Read by the shared factory methods at call time, so changing it affects later calls
			' only.
			Return statMgmtScope
		End Get
		Set(ByVal value As System.Management.ManagementScope)
			statMgmtScope = value
		End Set
	End Property
	
	<DescriptionAttribute("The GroupComponent reference represents the properties of the computer system " & _
           "upon which the operating system is installed."),  _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	BrowsableAttribute(True)>  _
	Public ReadOnly Property GroupComponent() As System.Management.ManagementPath
		Get 
               ' A new ManagementPath is parsed from the stored reference string on each read; an
               ' unset reference, as on a fresh CreateInstance object, gives Nothing.
               If (Not (curObj("GroupComponent")) Is Nothing) Then
                   Return New ManagementPath(curObj("GroupComponent").ToString)
               Else
				Return Nothing
			End If
		End Get
	End Property

	<BrowsableAttribute(True),  _
	DescriptionAttribute("The PartComponent reference represents the properties of the operating system run" & _
           "ning on this computer system."),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property PartComponent() As System.Management.ManagementPath
		Get 
               ' Same pattern as GroupComponent: parsed anew each read, Nothing when the reference
               ' is unset.
               If (Not (curObj("PartComponent")) Is Nothing) Then
                   Return New ManagementPath(curObj("PartComponent").ToString)
               Else
				Return Nothing
			End If
		End Get
	End Property

       <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
       BrowsableAttribute(False)>  _
       Public ReadOnly Property IsPrimaryOSNull() As Boolean
           Get
               ' Distinguishes an unset PrimaryOS from a stored False, which the PrimaryOS getter
               ' reports identically.
               If (curObj("PrimaryOS") Is Nothing) Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

	<BrowsableAttribute(True),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("Boolean indicating that the operating system is the default OS for the computer sy" & _
           "stem.")>  _
	Public ReadOnly Property PrimaryOS() As Boolean
		Get
               If (curObj("PrimaryOS") Is Nothing) Then
                   ' Convert.ToBoolean(0) is False, so a missing value reads as False; callers
                   ' needing the difference must test IsPrimaryOSNull.
                   Return System.Convert.ToBoolean(0)
               Else
                   ' Unboxes the stored WMI boolean.
                   Return CType(curObj("PrimaryOS"), Boolean)
               End If
		End Get
	End Property

       ''' <summary>
       ''' The name match is case-insensitive under the invariant culture, so
       ''' "win32_systemoperatingsystem" passes without contacting WMI.
       ''' </summary>
       Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
           If ((Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
               Return True
           End If
           ' The fallback binds a ManagementObject at the given path and reads its system
           ' properties, so it needs the object to be reachable in WMI.
           Return CheckIfProperClass(CType(New ManagementObject(mgmtScope, path, OptionsParam), ManagementBaseObject))
       End Function

       ''' <summary>
       ''' Compares __CLASS first and then walks __DERIVATION, the object's ancestor class names, so
       ''' an instance of a subclass is accepted through the loop.
       ''' </summary>
       Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
           If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
               Return True
           Else
               ' __DERIVATION comes back as an array of class names; a Nothing result means there
               ' is nothing to scan and the method returns False.
               Dim parents As System.Array = CType(theObj("__DERIVATION"), System.Array)
               If (Not (parents) Is Nothing) Then
                   Dim count As Integer = 0
                   For count = 0 To parents.Length - 1
                       If (String.Compare(CType(parents.GetValue(count), String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                           Return True
                       End If
                   Next
               End If
           End If
           Return False
       End Function

       'Returns whether the PrimaryOS property holds a value to be serialized.
	Private Function ShouldSerializePrimaryOS() As Boolean
           ' Found by ComponentModel through the ShouldSerialize naming rule.
           ' WMIValueTypeConverter.ConvertTo reaches it through ShouldSerializeValue, so an unset
           ' PrimaryOS displays as an empty string instead of False.
           Return (IsPrimaryOSNull = False)
	End Function
	
	'Method to explicitly commit the updated property values of the WMI object to the Namespace.
	<BrowsableAttribute(True)>  _
	Public Sub CommitObject()
		If (isEmbedded = False) Then
			' Put writes every property of the bound object back to WMI; for embedded instances
			' nothing is written.
			PrivateLateBoundObject.Put
		End If
	End Sub

       ''' <summary>
       ''' The result has the form root\CimV2:Win32_SystemOperatingSystem.GroupComponent="&lt;group
       ''' path&gt;",PartComponent="&lt;part path&gt;", each path with its backslashes and quotes
       ''' escaped. The namespace is fixed here and does not follow StaticScope.
       ''' </summary>
       Private Shared Function ConstructPath(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath) As String
           ' The namespace is fixed here regardless of any scope passed to the calling
           ' constructor.
           Dim strPath As String = "root\CimV2:Win32_SystemOperatingSystem"
           ' Backslashes are doubled before quotes are escaped. With the reverse order, the
           ' backslash added before each quote would itself be doubled. Example:
           ' \\S\root\cimv2:C.Name="S" becomes \\\\S\\root\\cimv2:C.Name=\"S\". A Nothing argument
           ' makes ToString throw.
           strPath = String.Concat(strPath, String.Concat(".GroupComponent=", ControlChars.Quote, keyGroupComponent.ToString.Replace("\", "\\").Replace(ControlChars.Quote, "\" & ControlChars.Quote), ControlChars.Quote))
           strPath = String.Concat(strPath, String.Concat(",PartComponent=", ControlChars.Quote, keyPartComponent.ToString.Replace("\", "\\").Replace(ControlChars.Quote, "\" & ControlChars.Quote), ControlChars.Quote))
           Return strPath
       End Function

       Public Shared Function GetInstances() As SystemOperatingSystemCollection
           ' Lists every instance through the ManagementClass overload with default enumeration
           ' options.
           Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
       End Function

       Public Shared Function GetInstances(ByVal condition As String) As SystemOperatingSystemCollection
           ' Passes a Nothing scope so that the three-argument overload resolves it.
           Return GetInstances(Nothing, condition, Nothing)
       End Function

       Public Shared Function GetInstances(ByVal selectedProperties() As String) As SystemOperatingSystemCollection
           Return GetInstances(Nothing, Nothing, selectedProperties)
       End Function

       Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemOperatingSystemCollection
           Return GetInstances(Nothing, condition, selectedProperties)
       End Function

       Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SystemOperatingSystemCollection
           ' Resolution order is the caller's scope, then StaticScope, then a new scope on
           ' root\CimV2.
           If (mgmtScope Is Nothing) Then
               If (statMgmtScope Is Nothing) Then
                   mgmtScope = New ManagementScope
                   ' The new scope changes only the namespace and keeps ManagementScope's default
                   ' server.
                   mgmtScope.Path.NamespacePath = "root\CimV2"
               Else
                   mgmtScope = statMgmtScope
               End If
           End If
           Dim mgmtPath As ManagementPath = New ManagementPath
           mgmtPath.ClassName = "Win32_SystemOperatingSystem"
           ' The class path carries its own namespace while the scope is passed separately to
           ' ManagementClass.
           mgmtPath.NamespacePath = "root\CimV2"
           Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
           If (enumOptions Is Nothing) Then
               enumOptions = New EnumerationOptions
               ' EnsureLocatable makes the returned objects carry enough path information to be
               ' located again, which Path, CommitObject and Delete rely on. Options passed by the
               ' caller are used as given.
               enumOptions.EnsureLocatable = True
           End If
           ' The raw collection is wrapped as is; no SystemOperatingSystem objects exist until
           ' enumeration or CopyTo.
           Return New SystemOperatingSystemCollection(ClassObj.GetInstances(enumOptions))
       End Function

       Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SystemOperatingSystemCollection
           Return GetInstances(mgmtScope, condition, Nothing)
       End Function

       Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SystemOperatingSystemCollection
           Return GetInstances(mgmtScope, Nothing, selectedProperties)
       End Function

       ''' <summary>
       ''' Filters through a WQL SELECT on Win32_SystemOperatingSystem. The condition is the WHERE
       ''' text without the keyword, for example "PrimaryOS = TRUE", and Nothing means no filter.
       ''' Nothing for selectedProperties selects all properties.
       ''' </summary>
       Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemOperatingSystemCollection
           If (mgmtScope Is Nothing) Then
               If (statMgmtScope Is Nothing) Then
                   mgmtScope = New ManagementScope
                   mgmtScope.Path.NamespacePath = "root\CimV2"
               Else
                   mgmtScope = statMgmtScope
               End If
           End If
           Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SystemOperatingSystem", condition, selectedProperties))
           ' Unlike the ManagementClass overload, this one always uses fresh options, and callers
           ' cannot supply their own.
           Dim enumOptions As EnumerationOptions = New EnumerationOptions
           enumOptions.EnsureLocatable = True
           ObjectSearcher.Options = enumOptions
           Return New SystemOperatingSystemCollection(ObjectSearcher.Get)
       End Function

       ''' <summary>
       ''' Return a SystemOperatingSystem object with default values
       ''' </summary>
       ''' <returns>A SystemOperatingSystem object</returns>
       <BrowsableAttribute(True)> _
        Public Shared Function CreateInstance() As SystemOperatingSystem
           ' Builds a new, unsaved instance from the class definition; nothing exists in WMI until
           ' CommitObject calls Put.
           Dim mgmtPath As ManagementPath
           Dim tmpMgmtScope As ManagementScope = Nothing
           If (statMgmtScope Is Nothing) Then
               tmpMgmtScope = New ManagementScope
               tmpMgmtScope.Path.NamespacePath = CreatedWmiNamespace
           Else
               tmpMgmtScope = statMgmtScope
           End If
           ' Only the class name goes into the path; the namespace comes from the resolved scope.
           mgmtPath = New ManagementPath(CreatedClassName)
           Dim ClassObj As ManagementClass = New ManagementClass(tmpMgmtScope, mgmtPath, Nothing)

           ' ClassObj.CreateInstance returns a ManagementObject, so the bound constructor runs and
           ' the result is not embedded. Its __CLASS matches, so the class check passes.
           Return New SystemOperatingSystem(ClassObj.CreateInstance())
       End Function

       ''' <summary>
       ''' Delete the SystemOperatingSystem instance from WMI
       ''' </summary>
       <BrowsableAttribute(True)> _
        Public Sub Delete()
           ' Removes the bound instance from WMI.
           PrivateLateBoundObject.Delete
       End Sub

       ''' <summary>
       ''' Adapts a ManagementObjectCollection to ICollection, turning each raw ManagementObject
       ''' into a SystemOperatingSystem when it is read or copied.
       ''' </summary>
       Public Class SystemOperatingSystemCollection
           Implements ICollection

           Private ObjectCollection As System.Management.ManagementObjectCollection

           Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
               MyBase.New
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
                   ' Returns the wrapper itself rather than the inner collection's sync root.
                   Return Me
               End Get
           End Property

           Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
               ' Copies the raw objects first and then replaces each slot with a wrapper. For
               ' example, index 2 with three items rewrites slots 2, 3 and 4. The array's element
               ' type must therefore accept both ManagementObject and SystemOperatingSystem, such
               ' as Object.
               ObjectCollection.CopyTo(array, index)
               Dim i As Integer = index
               Do While (i < (index + ObjectCollection.Count))
                   array.SetValue(New SystemOperatingSystem(CType(array.GetValue(i), System.Management.ManagementObject)), i)
                   i = (i + 1)
               Loop

           End Sub

           Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
               ' Each enumeration wraps a new enumerator from the inner collection.
               Return New SystemOperatingSystemEnumerator(ObjectCollection.GetEnumerator)
           End Function

           Public Class SystemOperatingSystemEnumerator
               Implements System.Collections.IEnumerator

               Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

               Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                   MyBase.New
                   ObjectEnumerator = objEnum
               End Sub

               Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                   Get
                       ' A new wrapper is created on every read, so two reads of Current give
                       ' distinct objects over the same ManagementObject.
                       Return New SystemOperatingSystem(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                   End Get
               End Property

               ''' <summary>
               ''' Advancing and resetting are forwarded directly to the inner enumerator, which
               ''' keeps the position.
               ''' </summary>
               Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                   Return ObjectEnumerator.MoveNext
               End Function

               Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                   ObjectEnumerator.Reset
               End Sub
           End Class
       End Class

       ''' <summary>
       ''' Forwards every conversion to the converter of the property's declared type, received as
       ''' the Type argument from ComponentModel. Only ConvertTo differs, and it shows unset values
       ''' as empty.
       ''' </summary>
       Public Class WMIValueTypeConverter
           Inherits TypeConverter

           Private baseConverter As TypeConverter

           Public Sub New(ByVal baseType As Type)
               MyBase.New
               ' The base converter is chosen once per converter instance from the type passed in,
               ' for example Boolean for PrimaryOS.
               baseConverter = TypeDescriptor.GetConverter(baseType)
           End Sub

           Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
               Return baseConverter.CanConvertFrom(context, srcType)
           End Function

           Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
               Return baseConverter.CanConvertTo(context, destinationType)
           End Function

           Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
               Return baseConverter.ConvertFrom(context, culture, value)
           End Function

           Public Overloads Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
               Return baseConverter.CreateInstance(context, dictionary)
           End Function

           Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
               Return baseConverter.GetCreateInstanceSupported(context)
           End Function

           Public Overloads Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
               Return baseConverter.GetProperties(context, value, attributeVar)
           End Function

           Public Overloads Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
               Return baseConverter.GetPropertiesSupported(context)
           End Function

           Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
               Return baseConverter.GetStandardValues(context)
           End Function

           Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
               Return baseConverter.GetStandardValuesExclusive(context)
           End Function

           Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
               Return baseConverter.GetStandardValuesSupported(context)
           End Function

           Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
               ' When the property's ShouldSerialize method reports no value, as
               ' ShouldSerializePrimaryOS does for a missing PrimaryOS, the converter returns an
               ' empty string instead of converting the default.
               If ((Not (context) Is Nothing) AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
                   Return ""
               End If
               Return baseConverter.ConvertTo(context, culture, value, destinationType)
           End Function
	End Class

       ''' <summary>
       ''' Gives typed read-only access to the WMI system properties, the names that start with two
       ''' underscores, of whichever object it was built over. ExpandableObjectConverter lets a
       ''' property grid expand it in place.
       ''' </summary>
       <TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
       Public Class ManagementSystemProperties
           Private PrivateLateBoundObject As System.Management.ManagementBaseObject

           Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
               MyBase.New
               PrivateLateBoundObject = ManagedObject
           End Sub

           <BrowsableAttribute(True)> _
           Public ReadOnly Property [GENUS]() As Integer
               Get
                   ' A missing integer property converts from Nothing to 0 rather than throwing.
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
           Public ReadOnly Property [SUPERCLASS]() As String
               Get
                   Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property [DYNASTY]() As String
               Get
                   Return CType(PrivateLateBoundObject("__DYNASTY"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property [RELPATH]() As String
               Get
                   Return CType(PrivateLateBoundObject("__RELPATH"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property [PROPERTY_COUNT]() As Integer
               Get
                   Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property [DERIVATION]() As String()
               Get
                   ' Same ancestor-name array that CheckIfProperClass scans, here cast to
                   ' String().
                   Return CType(PrivateLateBoundObject("__DERIVATION"), String())
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property [SERVER]() As String
               Get
                   Return CType(PrivateLateBoundObject("__SERVER"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property [NAMESPACE]() As String
               Get
                   ' Reports the namespace the object actually lives in, which can differ from the
                   ' fixed OriginatingNamespace.
                   Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property [PATH]() As String
               Get
                   Return CType(PrivateLateBoundObject("__PATH"), String)
               End Get
           End Property
       End Class
End Class
