' Wraps one instance of the WMI association class Win32_AssociatedProcessorMemory in root\CimV2 as
' a typed component. A wrapper holds either a live ManagementObject, bound by scope and path so it
' can be saved with Put or deleted, or an embedded ManagementBaseObject with no scope or path. In
' both cases curObj points at the object in use, and the property getters read through it. The
' shared GetInstances overloads resolve a scope, query WMI, and return a collection that wraps
' each result on demand. Every constructor that receives an object or a path checks its class name
' first, using __CLASS or the __DERIVATION ancestor list. The nested converter and
' system-properties classes present the values in a property grid.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization


Public Class AssociatedProcessorMemory
	Inherits System.ComponentModel.Component
	
	''' <summary>
	''' Wraps the same object that curObj points at, so the __GENUS, __CLASS and related values come
	''' from the live object or from the embedded one.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	
	''' <summary>
	''' Set only by the path-based constructors and the ManagementObject constructor; it stays
	''' Nothing for an embedded wrapper.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	
	Private AutoCommitProp As Boolean = true
	
	''' <summary>
	''' Set only by the ManagementBaseObject constructor.
	''' </summary>
	Private embeddedObj As System.Management.ManagementBaseObject
	
	''' <summary>
	''' Every data getter and ManagementClassName read from this field; it refers to
	''' PrivateLateBoundObject or to embeddedObj, whichever the constructor set.
	''' </summary>
	Private curObj As System.Management.ManagementBaseObject
	
	''' <summary>
	''' Set to True only by the ManagementBaseObject constructor; Scope, Path and CommitObject read
	''' it to skip work that needs a bound object.
	''' </summary>
	Private isEmbedded As Boolean = false
	
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	Private Shared CreatedClassName As String = "Win32_AssociatedProcessorMemory"
	
	''' <summary>
	''' Shared by all instances. GetInstances and CreateInstance use it when no scope is passed, and
	''' a new root\CimV2 scope only when it is Nothing.
	''' </summary>
	Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
	
	Public Sub New()
		' With a Nothing path the class check is skipped, so this creates an unbound
		' ManagementObject with no validation.
		Me.New(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
		' The two keys become one object path through ConstructPath; both keys must be non-Nothing
		' because ConstructPath calls ToString on them.
		Me.New(CType(Nothing,System.Management.ManagementScope), New System.Management.ManagementPath(AssociatedProcessorMemory.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing,System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
		Me.New(mgmtScope, New System.Management.ManagementPath(AssociatedProcessorMemory.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing,System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		Me.New(CType(Nothing,System.Management.ManagementScope), path, getOptions)
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As System.Management.ManagementPath)
		Me.New(CType(Nothing,System.Management.ManagementScope), path, CType(Nothing,System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		MyBase.New
		' The check runs only when a path is given. At this point curObj is still Nothing, so
		' ManagementClassName yields CreatedClassName. If the path names another class,
		' CheckIfProperClass binds a ManagementObject and reads __CLASS from WMI.
		If ((Not (path) Is Nothing)  _
					AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
			Throw New System.ArgumentException("Class name does not match.")
		End If
		' The bound object must exist before the system-properties wrapper and curObj are set from
		' it.
		Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
		Me.curObj = Me.PrivateLateBoundObject
	End Sub
	
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New
		' A ManagementObject argument selects this overload rather than the ManagementBaseObject
		' one, so the wrapper is not marked embedded. Scope, Path, CommitObject and Delete
		' therefore work on it.
		If (Me.CheckIfProperClass(theObject) = true) Then
			Me.PrivateLateBoundObject = theObject
			Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			Me.curObj = PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New
		' An embedded object has no path or scope of its own, so only curObj and the system
		' properties are set and isEmbedded is raised.
		If (Me.CheckIfProperClass(theObject) = true) Then
			Me.embeddedObj = theObject
			Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
			Me.curObj = Me.embeddedObj
			Me.isEmbedded = true
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	<BrowsableAttribute(true), _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	<BrowsableAttribute(true), _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Starts from the fixed class name and switches to the object's __CLASS when curObj
			' and its ClassPath exist and __CLASS is not empty. For an object of a derived class
			' this returns the derived name, and later class checks, as in the Path setter,
			' compare against that name.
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
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return Me.PrivateSystemProperties
		End Get
	End Property
	
	<BrowsableAttribute(false), _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			' For an embedded wrapper this returns the embedded object, not
			' PrivateLateBoundObject.
			Return Me.curObj
		End Get
	End Property
	
	<BrowsableAttribute(true), _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property Scope() As System.Management.ManagementScope
		Get
			' An embedded wrapper reports no scope, and the setter ignores assignments to it.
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
	
	<BrowsableAttribute(false), _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property AutoCommit() As Boolean
		Get
			Return Me.AutoCommitProp
		End Get
		Set
			Me.AutoCommitProp = value
		End Set
	End Property
	
	<BrowsableAttribute(true)> _
	Public Property Path() As System.Management.ManagementPath
		Get
			' An embedded wrapper reports no path; assigning one to it is ignored without an
			' error.
			If (Me.isEmbedded = false) Then
				Return Me.PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If (Me.isEmbedded = false) Then
				' Validates against ManagementClassName, which now reflects the current object's
				' __CLASS. If the class names differ, CheckIfProperClass binds a temporary
				' ManagementObject to read the new path's class.
				If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				Me.PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	<BrowsableAttribute(true), _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			' A process-wide setting: changing it affects every later GetInstances or
			' CreateInstance call that omits a scope.
			Return AssociatedProcessorMemory.statMgmtScope
		End Get
		Set
			AssociatedProcessorMemory.statMgmtScope = value
		End Set
	End Property
	
	<DescriptionAttribute("The Antecedent reference represents cache memory available to th"& _
		  "e processor."), _
	 BrowsableAttribute(true), _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Antecedent() As System.Management.ManagementPath
		Get
			' The reference is stored as path text and is parsed into a new ManagementPath on
			' every read, so editing the returned path does not change the object.
			If (Not (Me.curObj("Antecedent")) Is Nothing) Then
				Return New System.Management.ManagementPath(Me.curObj("Antecedent").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false), _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsBusSpeedNull() As Boolean
		Get
			' True when BusSpeed is absent or null on the object; ShouldSerializeBusSpeed relies
			' on this.
			If (Me.curObj("BusSpeed") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<DescriptionAttribute("Speed of the bus, in MHertz, between the processor and memory. "), _
	 TypeConverterAttribute(GetType(AssociatedProcessorMemory.WMIValueTypeConverter)), _
	 BrowsableAttribute(true), _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property BusSpeed() As UInt32
		Get
			' A null value is reported as 0, so 0 is ambiguous; call IsBusSpeedNull to tell them
			' apart. DirectCast requires the value to be a boxed UInt32.
			If (Me.curObj("BusSpeed") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			Else
				Return DirectCast(Me.curObj("BusSpeed"),UInt32)
			End If
		End Get
	End Property
	
	<DescriptionAttribute("The Dependent reference represents the processor that is using t"& _
		  "he cache memory."), _
	 BrowsableAttribute(true), _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Dependent() As System.Management.ManagementPath
		Get
			If (Not (Me.curObj("Dependent")) Is Nothing) Then
				Return New System.Management.ManagementPath(Me.curObj("Dependent").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
		' Compares case-insensitively with the invariant culture, so a path naming
		' win32_associatedprocessormemory matches. Otherwise it falls back to binding the path and
		' checking the object itself.
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
		' Accepts the object when its __CLASS matches. Otherwise it walks __DERIVATION, so an
		' instance of a subclass passes because this class appears among its ancestors.
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION holds the superclass chain. If any entry equals ManagementClassName,
			' ignoring case, the check returns True; if there are no entries or none matches, it
			' returns False.
			Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If (Not (parents) Is Nothing) Then
				Dim count As Integer = 0
				count = 0
				Do While (count < parents.Length)
					If (String.Compare(CType(parents.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
					count = (count + 1)
				Loop
			End If
		End If
		Return false
	End Function
	
	''' <summary>
	''' Found by the ComponentModel ShouldSerialize-plus-property-name convention. Through
	''' PropertyDescriptor.ShouldSerializeValue it lets WMIValueTypeConverter.ConvertTo show a blank
	''' for a null BusSpeed.
	''' </summary>
	Private Function ShouldSerializeBusSpeed() As Boolean
		If (Me.IsBusSpeedNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	<BrowsableAttribute(true)> _
	Public Sub CommitObject()
		' Put writes the bound object's current values back to WMI; an embedded wrapper has no
		' bound object, so nothing is written.
		If ((Me.isEmbedded = false) _
					= true) Then
			Me.PrivateLateBoundObject.Put
		End If
	End Sub
	
	''' <summary>
	''' Builds a path like
	''' root\CimV2:Win32_AssociatedProcessorMemory.Antecedent="&lt;A&gt;",Dependent="&lt;D&gt;",
	''' where &lt;A&gt; and &lt;D&gt; are the ToString text of the two key paths, with
	''' backslashes and quotes escaped. ToString is
	''' called on both keys, so neither may be Nothing.
	''' </summary>
	Private Shared Function ConstructPath(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath) As String
		' Backslashes are doubled before quotes are escaped, so the backslashes added in front of
		' quotes are not doubled again. For example, key text Win32_CacheMemory.DeviceID="C1"
		' becomes Antecedent="Win32_CacheMemory.DeviceID=\"C1\"".
		Dim strPath As String = "root\CimV2:Win32_AssociatedProcessorMemory"
		strPath = (strPath + (".Antecedent=""" + keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		strPath = (strPath + (",Dependent=""" + keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		Return strPath
	End Function
	
	Public Shared Function GetInstances() As AssociatedProcessorMemoryCollection
		Return AssociatedProcessorMemory.GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String) As AssociatedProcessorMemoryCollection
		Return AssociatedProcessorMemory.GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As AssociatedProcessorMemoryCollection
		Return AssociatedProcessorMemory.GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As AssociatedProcessorMemoryCollection
		Return AssociatedProcessorMemory.GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As AssociatedProcessorMemoryCollection
		' The scope comes from the argument, then from StaticScope, and only then from a new scope
		' set to root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (AssociatedProcessorMemory.statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = AssociatedProcessorMemory.CreatedWmiNamespace
			Else
				mgmtScope = AssociatedProcessorMemory.statMgmtScope
			End If
		End If
		Dim clsObject As System.Management.ManagementClass
		' The class path names both the namespace and the class, and ManagementClass.GetInstances
		' enumerates its instances.
		Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath
		mgmtPath.ClassName = AssociatedProcessorMemory.CreatedClassName
		mgmtPath.NamespacePath = AssociatedProcessorMemory.CreatedWmiNamespace
		clsObject = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
		' Only when the caller passes no options are defaults made, with EnsureLocatable on so
		' each result carries a usable path; caller options are used unchanged.
		If (enumOptions Is Nothing) Then
			enumOptions = New System.Management.EnumerationOptions
			enumOptions.EnsureLocatable = true
		End If
		Return New AssociatedProcessorMemoryCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As AssociatedProcessorMemoryCollection
		Return AssociatedProcessorMemory.GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As AssociatedProcessorMemoryCollection
		Return AssociatedProcessorMemory.GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As AssociatedProcessorMemoryCollection
		' Uses the same scope fallback order as the overload above.
		If (mgmtScope Is Nothing) Then
			If (AssociatedProcessorMemory.statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = AssociatedProcessorMemory.CreatedWmiNamespace
			Else
				mgmtScope = AssociatedProcessorMemory.statMgmtScope
			End If
		End If
		' The SelectQuery is built from the class name, the optional WHERE condition and the
		' optional property list; Nothing for either selects all. When a property list is given,
		' unselected properties read as Nothing, so BusSpeed would return 0 and IsBusSpeedNull
		' would return True.
		Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery(AssociatedProcessorMemory.CreatedClassName, condition, selectedProperties))
		' These options are always created here, with EnsureLocatable on; this overload offers no
		' way to supply other options.
		Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New AssociatedProcessorMemoryCollection(ObjectSearcher.Get)
	End Function
	
	<BrowsableAttribute(true)> _
	Public Shared Function CreateInstance() As AssociatedProcessorMemory
		Dim mgmtScope As System.Management.ManagementScope = Nothing
		' Uses StaticScope if set, otherwise a new root\CimV2 scope; the caller cannot pass a
		' scope here.
		If (AssociatedProcessorMemory.statMgmtScope Is Nothing) Then
			mgmtScope = New System.Management.ManagementScope
			mgmtScope.Path.NamespacePath = AssociatedProcessorMemory.CreatedWmiNamespace
		Else
			mgmtScope = AssociatedProcessorMemory.statMgmtScope
		End If
		Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(AssociatedProcessorMemory.CreatedClassName)
		Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
		' ManagementClass.CreateInstance returns a new, unsaved ManagementObject. The wrapper
		' checks its __CLASS, and the instance exists in WMI only after CommitObject calls Put.
		Return New AssociatedProcessorMemory(tmpMgmtClass.CreateInstance)
	End Function
	
	<BrowsableAttribute(true)> _
	Public Sub Delete()
		' Removes the WMI instance that the bound object's path identifies.
		Me.PrivateLateBoundObject.Delete
	End Sub
	
	''' <summary>
	''' Holds the raw query results and turns each one into an AssociatedProcessorMemory only when
	''' it is enumerated or copied.
	''' </summary>
	Public Class AssociatedProcessorMemoryCollection
		Implements System.Collections.ICollection
		
		Private ObjectCollection As System.Management.ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
			MyBase.New
			Me.ObjectCollection = objCollection
		End Sub
		
		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				' Delegates to the underlying ManagementObjectCollection.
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
				' The wrapper itself serves as the lock object, not the inner collection.
				Return Me
			End Get
		End Property
		
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			' Copies the raw objects first, then replaces each filled slot in place with a
			' wrapper, so the array must accept both types, such as an Object array. For index 2
			' and a count of 3, slots 2, 3 and 4 are rewritten.
			Me.ObjectCollection.CopyTo(array, index)
			Dim nCtr As Integer
			For nCtr = index To (index + Me.ObjectCollection.Count - 1)
				array.SetValue(New AssociatedProcessorMemory(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
			Next 
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' Each call returns a new enumerator over a fresh enumerator of the raw results.
			Return New AssociatedProcessorMemoryEnumerator(Me.ObjectCollection.GetEnumerator)
		End Function
		
		Public Class AssociatedProcessorMemoryEnumerator
			Implements System.Collections.IEnumerator
			
			Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				Me.ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					' A new wrapper is built on every read, so two reads of Current give distinct
					' wrappers over the same ManagementObject.
					Return New AssociatedProcessorMemory(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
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
	''' Forwards every conversion to the default converter for the property's type; only ConvertTo
	''' adds behavior.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As System.ComponentModel.TypeConverter
		
		Public Sub New(ByVal baseType As System.Type)
			MyBase.New
			' The type passed in is the type of the property that carries the attribute; for
			' BusSpeed that is UInt32, so the UInt32 converter is used.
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
		
		Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
			Return Me.baseConverter.GetProperties(context, value, attributeVar)
		End Function
		
		Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetPropertiesSupported(context)
		End Function
		
		Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
			Return Me.baseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
			' When the property's ShouldSerialize method reports no value, as
			' ShouldSerializeBusSpeed does for a null BusSpeed, this returns an empty string so a
			' property grid shows a blank instead of the getter's 0.
			If ((Not (context) Is Nothing)  _
						AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
				Return ""
			End If
			Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	''' <summary>
	''' Reads the WMI system properties, whose names start with two underscores, from the object
	''' passed in; the ExpandableObjectConverter lets a property grid expand the object in place.
	''' </summary>
	<TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties
		
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New
			Me.PrivateLateBoundObject = ManagedObject
		End Sub
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property GENUS() As Integer
			Get
				' CType turns a missing (Nothing) value into 0 for the Integer properties, while
				' the String properties return Nothing.
				Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' Returns the superclass names in the order WMI stores them in __DERIVATION, or
				' Nothing when the value is absent.
				Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property [SERVER]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property PATH() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
	
End Class
