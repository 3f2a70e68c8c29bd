' Wraps one instance of the WMI association class Win32_LogicalProgramGroupItemDataFile in
' root\CimV2 as a component with typed, read-only access to its two reference keys. The
' constructors either bind a new ManagementObject from a scope, path and options, or wrap an
' object the caller already holds, and both kinds check the class name first; curObj then serves
' every property read. The shared GetInstances overloads feed two worker methods, which take the
' scope from the argument, then from the shared StaticScope, then from a new root\CimV2 scope, and
' they return a collection whose enumerator wraps each result as it is read. An object built from
' a ManagementBaseObject is embedded: it has no scope or path, so Scope, Path and CommitObject do
' nothing for it. The nested WMIValueTypeConverter hands its work to the converter for the base
' type, and ManagementSystemProperties exposes the double-underscore system properties.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

Public Class LogicalProgramGroupItemDataFile
	Inherits System.ComponentModel.Component

	'Private implementation of the object.
	Private PrivateSystemProperties As ManagementSystemProperties
	''' <summary>
	''' Set only by the constructors that bind or take a ManagementObject; it stays Nothing for
	''' embedded instances, which is why Scope, Path and CommitObject test isEmbedded before using
	''' it.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	Private AutoCommitProp As Boolean = True
	'Hold the embedded object.
	Private embeddedObj As System.Management.ManagementBaseObject
	'Hold the current object.
	Private curObj As System.Management.ManagementBaseObject
	'Track whether the object is embedded.
	Private isEmbedded As Boolean = False
	'The namespace the object resides in.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	'The class of the object.
	Private Shared CreatedClassName As String = "Win32_LogicalProgramGroupItemDataFile"
	''' <summary>
	''' Shared by all instances. Once set through StaticScope, it replaces the default root\CimV2
	''' scope in GetInstances and CreateInstance, but the constructors ignore it and pass their own
	''' mgmtScope to ManagementObject.
	''' </summary>
	Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
	''' <summary>
	''' Because the path is Nothing, the class check is skipped and the wrapped ManagementObject is
	''' left unbound until a path is assigned.
	''' </summary>
	Public Sub New()
		Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	Public Sub New(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
		' ConstructPath builds a path whose class name is Win32_LogicalProgramGroupItemDataFile,
		' so the class check in the main constructor succeeds by plain name comparison and never
		' has to look up an object.
		Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(LogicalProgramGroupItemDataFile.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
		Me.New(mgmtScope, New System.Management.ManagementPath(LogicalProgramGroupItemDataFile.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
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
	''' <summary>
	''' The class check runs before curObj is assigned, so ManagementClassName falls back to
	''' CreatedClassName during the check. Afterwards PrivateSystemProperties and curObj refer to
	''' the same object, so system properties and typed properties read the same data.
	''' </summary>
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		MyBase.New
		If ((Not (path) Is Nothing) _
					AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
			Throw New System.ArgumentException("Class name does not match.")
		End If
		Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
		Me.curObj = Me.PrivateLateBoundObject
	End Sub
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New
		' Accepts the exact class or any class whose __DERIVATION lists it. It stores the caller's
		' object reference directly.
		If (Me.CheckIfProperClass(theObject) = True) Then
			Me.PrivateLateBoundObject = theObject
			Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			Me.curObj = Me.PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	''' <summary>
	''' When the argument is a ManagementObject, Visual Basic picks the more specific overload
	''' above, so this one handles only other ManagementBaseObject values and marks them as
	''' embedded.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New
		If (Me.CheckIfProperClass(theObject) = True) Then
			Me.embeddedObj = theObject
			Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
			Me.curObj = Me.embeddedObj
			Me.isEmbedded = True
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	<BrowsableAttribute(true), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	<BrowsableAttribute(true), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Prefers the __CLASS of the current object when it has a class path. It falls back to
			' CreatedClassName when there is no object, no class path, or an empty or missing
			' __CLASS value.
			Dim strRet As String = CreatedClassName
			If (Not (Me.curObj) Is Nothing) Then
				If (Not (Me.curObj.ClassPath) Is Nothing) Then
					strRet = CType(Me.curObj("__CLASS"),String)
					If ((strRet Is Nothing)  _
								OrElse (strRet = String.Empty)) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property
	
	<BrowsableAttribute(true), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return Me.PrivateSystemProperties
		End Get
	End Property
	
	<BrowsableAttribute(false), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			' Returns the embedded object for embedded instances and the bound ManagementObject
			' otherwise.
			Return Me.curObj
		End Get
	End Property
	
	<BrowsableAttribute(true), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As System.Management.ManagementScope
		Get
			' Embedded objects have no scope, so the getter returns Nothing and the setter
			' silently ignores the value.
			If (Me.isEmbedded = false) Then
				Return Me.PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
				If (Me.isEmbedded = false) Then
					Me.PrivateLateBoundObject.Scope = value
				End If
		End Set
	End Property
	
	''' <summary>
	''' The flag is only stored and returned here; changes are written to WMI through CommitObject.
	''' </summary>
	<BrowsableAttribute(false), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return Me.AutoCommitProp
		End Get
		Set
			Me.AutoCommitProp = value
		End Set
	End Property
	
	<BrowsableAttribute(true)>  _
	Public Property Path() As System.Management.ManagementPath
		Get
			If (Me.isEmbedded = false) Then
				Return Me.PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
				' The class check runs with a Nothing scope and options. A path whose class name
				' differs is then resolved as an object so that its __CLASS and __DERIVATION can
				' be compared, and a mismatch throws before the path is replaced.
				If (Me.isEmbedded = false) Then
					If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
						Throw New System.ArgumentException("Class name does not match.")
					End If
					Me.PrivateLateBoundObject.Path = Value
				End If
		End Set
	End Property
	
	<BrowsableAttribute(true), _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			' Changing this affects every later GetInstances and CreateInstance call that passes
			' no scope, across all instances.
			Return statMgmtScope
		End Get
		Set(ByVal value As System.Management.ManagementScope)
			statMgmtScope = value
		End Set
	End Property
	
	<DescriptionAttribute("The Antecedent reference represents the Win32_LogicalProgramGroupItem th"& _
		"at represents program groupings in the start menu."),  _
	 BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Antecedent() As System.Management.ManagementPath
		Get
			' The reference is held as object path text, so the getter parses it into a new
			' ManagementPath on each read; it returns Nothing when the property has no value.
			If (Not (Me.curObj("Antecedent")) Is Nothing) Then
				Return New System.Management.ManagementPath(Me.curObj("Antecedent").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	<DescriptionAttribute("The Dependent reference represents the CIM_DataFile class associated with"& _
		" the program group."),  _
	 BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Dependent() As System.Management.ManagementPath
		Get
			' Same as Antecedent: each read builds a fresh ManagementPath from the stored
			' reference text, and Nothing stays Nothing.
			If (Not (Me.curObj("Dependent")) Is Nothing) Then
				Return New System.Management.ManagementPath(Me.curObj("Dependent").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	Private Overloads Function CheckIfProperClass( _
				ByVal mgmtScope As System.Management.ManagementScope,  _
				ByVal path As System.Management.ManagementPath,  _
				ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
		' A path that names the class is accepted by a case-insensitive invariant comparison.
		' Otherwise a ManagementObject is created for the path and checked by the overload below,
		' which reads that object's properties.
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	Private Overloads Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
		' Passes when __CLASS equals the expected name, ignoring case. Otherwise it scans
		' __DERIVATION, the list of ancestor classes, so instances of subclasses are accepted too.
		' For example, a __CLASS of "X" passes if __DERIVATION contains
		' "Win32_LogicalProgramGroupItemDataFile".
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If (Not (parents) Is Nothing) Then
				Dim ii As System.Int32
				ii = 0
				Do While (ii < parents.Length)
					If (String.Compare(CType(parents.GetValue(ii),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
					ii = (ii + 1)
				Loop
			End If
		End If
		Return false
	End Function
	
	<BrowsableAttribute(true)>  _
	Public Sub CommitObject()
		' Put writes the bound object back to WMI. An embedded instance has nothing to write to,
		' so the call does nothing for it.
		If (Me.isEmbedded = false) Then
			Me.PrivateLateBoundObject.Put
		End If
	End Sub
	
	Private Shared Function ConstructPath( _
				ByVal keyAntecedent As System.Management.ManagementPath,  _
				ByVal keyDependent As System.Management.ManagementPath) As String
		Dim strPath As String = "root\CimV2:Win32_LogicalProgramGroupItemDataFile"
		' With keys A and B the result is
		' root\CimV2:Win32_LogicalProgramGroupItemDataFile.Antecedent="A",Dependent="B". The key
		' texts are quoted, with backslashes and quotes escaped. Both keys must be non-Nothing,
		' since ToString is called on each.
		strPath = String.Concat(strPath, String.Concat(".Antecedent=""", keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
		strPath = String.Concat(strPath, String.Concat(",Dependent=""", keyDependent.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
		Return strPath
	End Function
	
	Public Shared Function GetInstances() As LogicalProgramGroupItemDataFileCollection
		' Each short overload passes Nothing for what it omits. This one and the (scope, options)
		' form enumerate the class, and the rest go through the query-based worker.
		Return LogicalProgramGroupItemDataFile.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String) As LogicalProgramGroupItemDataFileCollection
		Return LogicalProgramGroupItemDataFile.GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As LogicalProgramGroupItemDataFileCollection
		Return LogicalProgramGroupItemDataFile.GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LogicalProgramGroupItemDataFileCollection
		Return LogicalProgramGroupItemDataFile.GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope,  _
	ByVal enumOptions As System.Management.EnumerationOptions) As LogicalProgramGroupItemDataFileCollection
		' The scope is resolved in a fixed order: the caller's scope, then StaticScope, then a new
		' scope on root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As ManagementPath = New ManagementPath()
		pathObj.ClassName = "Win32_LogicalProgramGroupItemDataFile"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
		' Options the caller supplies are used unchanged. The default sets EnsureLocatable so each
		' returned object carries a path, which the wrappers' Path and CommitObject need.
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions()
			enumOptions.EnsureLocatable = true
		End If
		Return New LogicalProgramGroupItemDataFileCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope,  _
	ByVal condition As String) As LogicalProgramGroupItemDataFileCollection
		Return LogicalProgramGroupItemDataFile.GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope,  _
	ByVal selectedProperties() As String) As LogicalProgramGroupItemDataFileCollection
		Return LogicalProgramGroupItemDataFile.GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope,  _
	ByVal condition As String,  _
	ByVal selectedProperties() As String) As LogicalProgramGroupItemDataFileCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' SelectQuery takes the class, an optional WHERE condition and an optional property list.
		' Nothing for the condition or the list means no filter, or all properties.
		Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_LogicalProgramGroupItemDataFile", condition, selectedProperties))
		' Any options already on the searcher are replaced; this overload gives the caller no way
		' to pass enumeration options.
		Dim enumOptions As EnumerationOptions = New EnumerationOptions()
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New LogicalProgramGroupItemDataFileCollection(ObjectSearcher.Get)
	End Function
	
	<BrowsableAttribute(true)>  _
	Public Shared Function CreateInstance() As LogicalProgramGroupItemDataFile
		Dim mgmtScope As System.Management.ManagementScope = Nothing
		' Uses StaticScope when it is set; otherwise it uses a new scope on CreatedWmiNamespace.
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New System.Management.ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
		' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
		' constructor wraps it. The new instance exists only locally until CommitObject calls Put.
		Return New LogicalProgramGroupItemDataFile(tmpMgmtClass.CreateInstance)
	End Function
	
	<BrowsableAttribute(true)>  _
	Public Sub Delete()
		' Deletes the WMI instance through the bound object, which is set only for non-embedded
		' instances.
		Me.PrivateLateBoundObject.Delete
	End Sub
	
	''' <summary>
	''' Keeps the raw ManagementObjectCollection and wraps items only when they are read through
	''' CopyTo or the enumerator.
	''' </summary>
	Public Class LogicalProgramGroupItemDataFileCollection
		Implements System.Collections.ICollection
		
		Private ObjectCollection As System.Management.ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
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
				' Returns this wrapper rather than the inner collection's sync root, so locking on
				' it does not also lock the inner collection.
				Return Me
			End Get
		End Property
		
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			Me.ObjectCollection.CopyTo(array, index)
			Dim i As Integer
			i = index
			Do While (i < (index + Me.ObjectCollection.Count))
				' After the raw copy, every copied element is replaced by a wrapper around it, so the
				' target array must be able to hold LogicalProgramGroupItemDataFile values,
				' for example an Object array.
				array.SetValue(New LogicalProgramGroupItemDataFile(CType(array.GetValue(i),ManagementObject)), i)
				i = (i + 1)
			Loop
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' Each call wraps a fresh enumerator of the inner collection, so separate enumerations
			' keep separate positions.
			Return New LogicalProgramGroupItemDataFileEnumerator(Me.ObjectCollection.GetEnumerator)
		End Function
		
		Public Class LogicalProgramGroupItemDataFileEnumerator
			Implements System.Collections.IEnumerator
			
			Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				Me.ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					' Each read creates a new wrapper, so two reads of Current at the same
					' position give distinct objects around the same ManagementObject.
					Return New LogicalProgramGroupItemDataFile(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
				' Position and reset behaviour come straight from the inner enumerator; this class
				' adds only the wrapping in Current.
				Return Me.ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements System.Collections.IEnumerator.Reset
				Me.ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	''' <summary>
	''' Passes every TypeConverter operation to the converter registered for baseType; ConvertTo
	''' alone adds a rule of its own.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		Public Sub New(ByVal baseType As System.Type)
			MyBase.New
			' TypeDescriptor.GetConverter resolves the converter once, in the constructor, and
			' every later call reuses it.
			Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
		End Sub
		
		Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext,  _
		ByVal srcType As System.Type) As Boolean
			Return Me.baseConverter.CanConvertFrom(context, srcType)
		End Function
		
		Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext,  _
		ByVal destinationType As System.Type) As Boolean
			Return Me.baseConverter.CanConvertTo(context, destinationType)
		End Function
		
		Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext,  _
		ByVal culture As System.Globalization.CultureInfo,  _
		ByVal value As Object) As Object
			Return Me.baseConverter.ConvertFrom(context, culture, value)
		End Function
		
		Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext,  _
		ByVal dictionary As System.Collections.IDictionary) As Object
			Return Me.baseConverter.CreateInstance(context, dictionary)
		End Function
		
		Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetCreateInstanceSupported(context)
		End Function
		
		Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext,  _
		ByVal value As Object,  _
		ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
			Return Me.baseConverter.GetProperties(context, value, attributeVar)
		End Function
		
		Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetPropertiesSupported(context)
		End Function
		
		Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
			Return Me.BaseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext,  _
		ByVal culture As System.Globalization.CultureInfo,  _
		ByVal value As Object,  _
		ByVal destinationType As System.Type) As Object
			' When the context's property descriptor says the value should not be serialized, the
			' result is empty text and no conversion happens. A Nothing context always goes
			' straight to the base converter.
			If ((Not (context) Is Nothing)  _
						AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
				Return ""
			End If
			Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	''' <summary>
	''' ExpandableObjectConverter lets property browsers expand this object into its individual
	''' system properties.
	''' </summary>
	<TypeConverter(GetType(ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		'Private variable to hold the embedded property representing the instance.
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New
			' Keeps the same object the outer wrapper uses, so these values track that object.
			Me.PrivateLateBoundObject = ManagedObject
		End Sub
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property GENUS() As Integer
			Get
					' Under Option Strict Off the cast is checked at run time; a value of Nothing
					' becomes 0 for the Integer properties and stays Nothing for the String ones.
					Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [CLASS]() As String
			Get
					Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property SUPERCLASS() As String
			Get
					Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property DYNASTY() As String
			Get
					Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property RELPATH() As String
			Get
					Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
					Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property DERIVATION() As String()
			Get
					' __DERIVATION holds the ancestor class names, nearest first, and is cast as a
					' whole to a String array.
					Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property SERVER() As String
			Get
					Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
					Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property PATH() As String
			Get
					' Holds the full object path text, while RELPATH holds the path relative to
					' the namespace.
					Return CType(Me.PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
