' Wraps instances of the WMI association class Win32_OperatingSystemQFE in the root\CimV2
' namespace as a designer-friendly Component with typed properties. A wrapper is either bound to a
' ManagementObject located by scope, path and options, or holds an embedded ManagementBaseObject,
' and its typed reads go through curObj so both modes behave the same way. The shared GetInstances
' and CreateInstance methods pick a scope in a fixed order: the argument first, then the shared
' StaticScope, then a fresh scope on root\CimV2. Results come back in a nested collection whose
' enumerator turns each ManagementObject into a wrapper on demand. Class checks accept the target
' class or any class derived from it, and a new or edited instance is written back only when
' CommitObject calls Put.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization


''' <summary>
''' In bound mode PrivateLateBoundObject and curObj are the same object; in embedded mode
''' embeddedObj and curObj are the same, isEmbedded is True and PrivateLateBoundObject stays
''' Nothing.
''' </summary>
Public Class OperatingSystemQFE
	Inherits System.ComponentModel.Component
	
	'Private property to hold the WMI namespace in which the class resides.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	'Private property to hold the name of WMI class which created this class.
	Private Shared CreatedClassName As String = "Win32_OperatingSystemQFE"
	
	'Private member variable to hold the ManagementSystemProperties object.
	Private PrivateSystemProperties As ManagementSystemProperties
	
	'Underlying lateBound WMI object.
	Private PrivateLateBoundObject As System.Management.ManagementObject
	
	'Member variable to store the 'automatic commit' behavior for the class.
	Private AutoCommitProp As Boolean = True
	
	'Private property to hold an embedded WMI object.
	Private embeddedObj As System.Management.ManagementBaseObject
	
	'The current WMI object used
	Private curObj As System.Management.ManagementBaseObject
	
	'Flag to indicate if the WMI is an embedded object.
	Private isEmbedded As Boolean = False
	
	'Static scope property to hold the WMI namespace scope (bind all IWbemServices interfaces).
	Private Shared statMgmtScope As ManagementScope = Nothing
	
	Public Sub New()
		' With no path the class check is skipped and the ManagementObject is created without a
		' path, so it refers to no instance until Path is set.
		Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
		' The instance path built from the two reference keys already names the class, so the
		' class check in the main constructor passes on the name alone.
		Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(OperatingSystemQFE.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
		Me.New(mgmtScope, New System.Management.ManagementPath(OperatingSystemQFE.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As System.Management.ManagementPath)
		Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		MyBase.New
		' At this point curObj is still Nothing, so CheckIfProperClass compares against the fixed
		' name Win32_OperatingSystemQFE; a path naming any other class is accepted only if the
		' object at that path derives from it.
		If ((Not (path) Is Nothing) _
					AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
			Throw New ArgumentException("Class name does not match.")
		End If
		' curObj and the system-properties view share this one object, so reads through either see
		' the same data.
		Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
		Me.curObj = Me.PrivateLateBoundObject
	End Sub
	
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New
		' This is the overload that the enumerator, CopyTo and CreateInstance use; the object must
		' carry the class in __CLASS or list it in __DERIVATION.
		If (Me.CheckIfProperClass(CType(theObject, System.Management.ManagementBaseObject)) = True) Then
			Me.PrivateLateBoundObject = theObject
			Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
			Me.curObj = Me.PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' Embedded mode keeps no ManagementObject, so Scope and Path report Nothing, their setters do
	''' nothing and CommitObject skips Put.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New
		If (Me.CheckIfProperClass(theObject) = True) Then
			Me.embeddedObj = theObject
			Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
			Me.curObj = Me.embeddedObj
			Me.isEmbedded = True
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	<Browsable(True), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' Returns a constant and does not consult the object, unlike Scope.
			Return "root\CimV2"
		End Get
	End Property
	
	<Browsable(True), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Falls back to the fixed class name when there is no object, no class path or an
			' empty __CLASS; otherwise it reports the object's actual class, which may be a
			' derived class, and that name is what later Path checks compare against.
			Dim strRet As String = CreatedClassName
			If (Not (Me.curObj) Is Nothing) Then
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
	
	<Browsable(True), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			' Created once in the constructor from the same object that curObj holds.
			Return Me.PrivateSystemProperties
		End Get
	End Property
	
	<Browsable(False), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			' Gives callers the raw object, so they can reach properties this wrapper does not
			' expose.
			Return Me.curObj
		End Get
	End Property
	
	<Browsable(True), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Property Scope() As System.Management.ManagementScope
		Get
			If (Me.isEmbedded = False) Then
				Return Me.PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As System.Management.ManagementScope)
			If (Me.isEmbedded = False) Then
				Me.PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	<Browsable(False), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Property AutoCommit() As Boolean
		Get
			Return Me.AutoCommitProp
		End Get
		Set(ByVal value As Boolean)
			Me.AutoCommitProp = value
		End Set
	End Property
	
	<Browsable(True)> _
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
				' Because ManagementClassName now reads __CLASS from the current object, a wrapper
				' over a derived instance expects the derived name here; any other name falls back
				' to reading __CLASS and __DERIVATION from a new ManagementObject at that path.
				If (Me.CheckIfProperClass(Nothing, value, Nothing) <> True) Then
					Throw New ArgumentException("Class name does not match.")
				End If
				Me.PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	<Browsable(True), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			' Setting this changes the default for every later GetInstances and CreateInstance
			' call that passes no scope, across all wrappers.
			Return OperatingSystemQFE.statMgmtScope
		End Get
		Set(ByVal value As System.Management.ManagementScope)
			OperatingSystemQFE.statMgmtScope = value
		End Set
	End Property
	
	<Browsable(True), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
	 Description("The Win32_OperatingSystem antecedent reference represents the Win32_OperatingSystem effected by the product update in this association.")> _
	Public ReadOnly Property Antecedent() As System.Management.ManagementPath
		Get
			' Reference properties come back as path strings; each read builds a new
			' ManagementPath from that text, and a null reference gives Nothing.
			If (Not (Me.curObj("Antecedent")) Is Nothing) Then
				Return New ManagementPath(Me.curObj("Antecedent").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	<Browsable(True), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
	 Description("The Win32_QuickFixEngineering dependent reference represents the Win32_QuickFixEngineering applied to the operating system in this association.")> _
	Public ReadOnly Property Dependent() As System.Management.ManagementPath
		Get
			' Same conversion as Antecedent, for the update side of the association.
			If (Not (Me.curObj("Dependent")) Is Nothing) Then
				Return New ManagementPath(Me.curObj("Dependent").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
		' When the class name in the path matches (case-insensitive, invariant culture), no object
		' is built at all. Otherwise, including when path is Nothing, a ManagementObject is made
		' from the same arguments and its own class data decides.
		If ((Not (path) Is Nothing) _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
			Return True
		Else
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
		' Example: an object whose __CLASS is WIN32_OPERATINGSYSTEMQFE matches because the compare
		' ignores case; an object of another class matches if any entry of its __DERIVATION array,
		' which lists its ancestor classes, equals the expected name.
		If ((Not (theObj) Is Nothing) _
					AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
			Return True
		Else
			Dim parentClasses As Array = CType(theObj("__DERIVATION"), Array)
			If (Not (parentClasses) Is Nothing) Then
				Dim i As Integer = 0
				i = 0
				Do While (i < parentClasses.Length)
					If (String.Compare(CType(parentClasses.GetValue(i), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
						Return True
					End If
					i = (i + 1)
				Loop
			End If
		End If
		Return False
	End Function
	
	<Browsable(True)> _
	Public Sub CommitObject()
		' Put writes the bound object's current property values back to WMI; embedded objects are
		' skipped.
		If (Me.isEmbedded = False) Then
			Me.PrivateLateBoundObject.Put
		End If
	End Sub
	
	''' <summary>
	''' Both keys must be non-null, because ToString on Nothing throws. The key text is appended
	''' in double quotes, with backslashes and quotes escaped, giving
	''' root\CimV2:Win32_OperatingSystemQFE.Antecedent="&lt;a&gt;",Dependent="&lt;d&gt;".
	''' </summary>
	Private Shared Function ConstructPath(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath) As String
		Dim strPath As String = "root\CimV2:Win32_OperatingSystemQFE"
		' Backslashes are escaped before quotes: for key text a\b"c the first Replace gives a\\b"c
		' and the second gives a\\b\"c. In the other order the backslash added for the quote would
		' be doubled as well.
		strPath = (strPath + ".Antecedent=""" + keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """")
		strPath = (strPath + ",Dependent=""" + keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """")
		Return strPath
	End Function
	
	'Returns all instances (Static).
	Public Overloads Shared Function GetInstances() As OperatingSystemQFECollection
		' Passing no scope and no options lets the main overload supply the default scope and
		' locatable enumeration.
		Return OperatingSystemQFE.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
	End Function
	
	'For static Instances() method with condition.
	Public Overloads Shared Function GetInstances(ByVal condition As String) As OperatingSystemQFECollection
		Return OperatingSystemQFE.GetInstances(Nothing, condition, Nothing)
	End Function
	
	'For static Instances() method with selected properties.
	Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As OperatingSystemQFECollection
		Return OperatingSystemQFE.GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	'For static Instances() method with selected properties & condition.
	Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As OperatingSystemQFECollection
		Return OperatingSystemQFE.GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	'For static Instances() method with enumeration options.
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As OperatingSystemQFECollection
		' Scope order is the explicit argument, then StaticScope, then a new scope whose namespace
		' is set to root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (OperatingSystemQFE.statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = OperatingSystemQFE.statMgmtScope
			End If
		End If
		Dim clsObject As System.Management.ManagementClass
		Dim pathObj As System.Management.ManagementPath = New ManagementPath()
		pathObj.ClassName = "Win32_OperatingSystemQFE"
		pathObj.NamespacePath = "root\CimV2"
		' Enumerates every instance of the class in that scope, with no WHERE clause or property
		' selection; filtering needs the condition overloads.
		clsObject = New ManagementClass(mgmtScope, pathObj, Nothing)
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions
			' EnsureLocatable makes WMI return each object with its path information, so the
			' wrappers built from the results carry their paths.
			enumOptions.EnsureLocatable = True
		End If
		Return New OperatingSystemQFECollection(clsObject.GetInstances(enumOptions))
	End Function
	
	'For static Instances() method with scope and condition.
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As OperatingSystemQFECollection
		Return OperatingSystemQFE.GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	'For static Instances() method with scope and selected properties.
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As OperatingSystemQFECollection
		Return OperatingSystemQFE.GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	'For static Instances() method with scope, condition, and selected properties.
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As OperatingSystemQFECollection
		' Same scope order as the enumeration overload above.
		If (mgmtScope Is Nothing) Then
			If (OperatingSystemQFE.statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = OperatingSystemQFE.statMgmtScope
			End If
		End If
		Dim ObjectSearcher As System.Management.ManagementObjectSearcher
		' A Nothing condition gives no WHERE clause and Nothing selectedProperties selects all
		' properties, so GetInstances(Nothing, Nothing, Nothing) returns every instance.
		ObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_OperatingSystemQFE", condition, selectedProperties))
		Dim enumOptions As System.Management.EnumerationOptions = New EnumerationOptions
		' Unlike the enumeration overload, this one takes no caller options; the locatable setting
		' is applied on every call.
		enumOptions.EnsureLocatable = True
		ObjectSearcher.Options = enumOptions
		Return New OperatingSystemQFECollection(ObjectSearcher.Get)
	End Function
	
	<Browsable(True)> _
	Public Shared Function CreateInstance() As OperatingSystemQFE
		Dim mgmtScope As System.Management.ManagementScope = Nothing
		' This factory takes no scope argument, so only StaticScope or a new root\CimV2 scope can
		' be used.
		If (OperatingSystemQFE.statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope()
			mgmtScope.Path.NamespacePath = OperatingSystemQFE.CreatedWmiNamespace
		Else
			mgmtScope = OperatingSystemQFE.statMgmtScope
		End If
		' The path names only the class; the namespace comes from the scope.
		Dim mgmtPath As ManagementPath = New ManagementPath(OperatingSystemQFE.CreatedClassName)
		Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' ManagementClass.CreateInstance returns a new ManagementObject that is not stored in WMI
		' until CommitObject calls Put on it.
		Return New OperatingSystemQFE(tmpMgmtClass.CreateInstance)
	End Function
	
	<Browsable(True)> _
	Public Sub Delete()
		' Removes from WMI the instance that the bound object's path names.
		Me.PrivateLateBoundObject.Delete
	End Sub
	
	'Enumerator implementation enabling enumeration of instances.
	Public Class OperatingSystemQFECollection
		Implements System.Collections.ICollection
		
		''' <summary>
		''' Items stay raw ManagementObjects here and are wrapped only as they are read.
		''' </summary>
		Private ObjectCollection As ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			MyBase.New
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
				' The lock object is this wrapper, not the underlying collection's root.
				Return Me
			End Get
		End Property
		
		Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			' Two passes: the raw objects are copied first, then each slot from index to index +
			' Count - 1 is replaced by a wrapper. Example: index 2 with 3 results fills slots 2, 3
			' and 4 with ManagementObjects and then overwrites them, so the array's element type
			' must accept both, as Object does.
			Me.ObjectCollection.CopyTo(array, index)
			Dim i As Integer
			For i = index To (index + Me.ObjectCollection.Count - 1) Step 1
				Call array.SetValue(New OperatingSystemQFE(CType(array.GetValue(i), System.Management.ManagementObject)), i)
			Next i
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' Each call wraps a fresh enumerator over the underlying collection.
			Return New OperatingSystemQFEEnumerator(Me.ObjectCollection.GetEnumerator)
		End Function
		
		Public Class OperatingSystemQFEEnumerator
			Implements System.Collections.IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				Me.ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					' Every read of Current constructs a new wrapper and repeats its class check,
					' so two reads give distinct wrappers over the same ManagementObject.
					Return New OperatingSystemQFE(CType(Me.ObjectEnumerator.Current, System.Management.ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
				Return Me.ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements System.Collections.IEnumerator.Reset
				Me.ObjectEnumerator.Reset
			End Sub
			
		End Class
		
	End Class
	
	''' <summary>
	''' Forwards every conversion query to the converter registered for the base type and changes
	''' only ConvertTo.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		Public Sub New(ByVal baseType As System.Type)
			MyBase.New
			' TypeDescriptor.GetConverter returns the converter registered for baseType, so all
			' forwarded behavior follows that type.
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
		
		Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
			Return Me.baseConverter.CreateInstance(context, dictionary)
		End Function
		
		Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetCreateInstanceSupported(context)
		End Function
		
		Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
			Return Me.baseConverter.GetProperties(context, value, attributeVar)
		End Function
		
		Public Overloads Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetPropertiesSupported(context)
		End Function
		
		Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
			Return Me.baseConverter.GetStandardValues(context)
		End Function
		
		Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
			' When a designer context says the property should not be serialized, the text {} is
			' returned instead of the converted value; without a context the base converter always
			' handles it.
			If ((Not (context) Is Nothing) _
						AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
				Return "{}"
			End If
			Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
		
	End Class
	
	''' <summary>
	''' Read-only view over the WMI system properties, whose names start with two underscores, of
	''' the object it is given; ExpandableObjectConverter lets a property grid show them as
	''' expandable sub-properties.
	''' </summary>
	<TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties
		
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New
			' Keeps a reference to the caller's object, so the values shown follow that object.
			Me.PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(True)> _
		Public ReadOnly Property GENUS() As Integer
			Get
				' Each property is an indexed read with a CType cast; a null system property gives
				' the cast's default, which is 0 for GENUS and PROPERTY_COUNT and Nothing for the
				' string properties.
				Return CType(Me.PrivateLateBoundObject("__GENUS"), Integer)
			End Get
		End Property
		
		<Browsable(True)> _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__CLASS"), String)
			End Get
		End Property
		
		<Browsable(True)> _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"), String)
			End Get
		End Property
		
		<Browsable(True)> _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__DYNASTY"), String)
			End Get
		End Property
		
		<Browsable(True)> _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__RELPATH"), String)
			End Get
		End Property
		
		<Browsable(True)> _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
			End Get
		End Property
		
		<Browsable(True)> _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' This is the same ancestor-class array that CheckIfProperClass searches when
				' __CLASS does not match.
				Return CType(Me.PrivateLateBoundObject("__DERIVATION"), String())
			End Get
		End Property
		
		<Browsable(True)> _
		Public ReadOnly Property SERVER() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__SERVER"), String)
			End Get
		End Property
		
		<Browsable(True)> _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__NAMESPACE"), String)
			End Get
		End Property
		
		<Browsable(True)> _
		Public ReadOnly Property PATH() As String
			Get
				' __PATH is the full path including server and namespace, whereas RELPATH omits
				' them.
				Return CType(Me.PrivateLateBoundObject("__PATH"), String)
			End Get
		End Property
		
	End Class
	
End Class
