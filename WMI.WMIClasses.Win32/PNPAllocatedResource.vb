' Wraps instances of the WMI class Win32_PNPAllocatedResource in the root\CimV2 namespace as a
' typed component. Each wrapper holds either a bound ManagementObject or an embedded
' ManagementBaseObject. curObj points at whichever one was given, and every property read goes
' through it. The shared GetInstances overloads choose a scope in this order: the argument, then
' StaticScope, then a new root\CimV2 scope. They run the query and return a collection whose
' enumerator and CopyTo wrap each result in this class. Constructors and the Path setter reject
' objects whose class and whose __DERIVATION list both fail to match the class name. CommitObject
' writes a bound object back with Put.
Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

Public Class PNPAllocatedResource
	Inherits System.ComponentModel.Component
	#Region "System.Management.ManagementClass"
	
	''' <summary>
	''' Built over the same object that curObj refers to, so system property reads and ordinary
	''' property reads see the same data.
	''' </summary>
	Private PrivateSystemProperties as ManagementSystemProperties
	''' <summary>
	''' Assigned only by the bound constructors and stays Nothing in embedded mode, which is why
	''' Scope, Path and CommitObject test isEmbedded before touching it.
	''' </summary>
	Private PrivateLateBoundObject as ManagementObject
	Private AutoCommitProp as boolean = true
	Private embeddedObj as ManagementBaseObject
	''' <summary>
	''' The object behind Antecedent, Dependent, LateBoundObject and ManagementClassName; it is
	''' either the bound object or the embedded one.
	''' </summary>
	Private curObj as ManagementBaseObject
	''' <summary>
	''' True only after the ManagementBaseObject constructor. It makes Scope and Path return
	''' Nothing, makes their setters do nothing, and makes CommitObject do nothing.
	''' </summary>
	Private isEmbedded as boolean = false

	Private Shared CreatedWmiNamespace as string = "root\CimV2"
	Private Shared CreatedClassName as string = "Win32_PNPAllocatedResource"
	''' <summary>
	''' Shared fallback scope for GetInstances and CreateInstance when no scope is passed; while it
	''' is Nothing, each such call builds a fresh scope on root\CimV2.
	''' </summary>
	Private Shared statMgmtScope as System.Management.ManagementScope = Nothing


#End Region

#Region "Shared methods"

#End Region

#Region "Constructors"

	Public Sub New()
		' With every argument Nothing, the class check is skipped because path is Nothing, and the
		' result is a ManagementObject with no path yet.
		Me.New((CType(Nothing,System.Management.ManagementScope)), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(keyAntecedent as System.Management.ManagementPath, keyDependent as System.Management.ManagementPath)
		' Turns the two reference keys into a full object path with ConstructPath, then continues
		' as the scope, path and options constructor, including its class check.
		Me.New((CType(Nothing,System.Management.ManagementScope)), new ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing,System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(mgmtScope as System.Management.ManagementScope, keyAntecedent as System.Management.ManagementPath, keyDependent as System.Management.ManagementPath)
		Me.New(mgmtScope, new ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing,System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(path as System.Management.ManagementPath, getOptions as System.Management.ObjectGetOptions)
		Me.New((CType(Nothing,System.Management.ManagementScope)), path, getOptions)
	End Sub
	
	Public Sub New(mgmtScope as System.Management.ManagementScope, path as System.Management.ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(path as System.Management.ManagementPath)
		Me.New((CType(Nothing,System.Management.ManagementScope)), path, CType(Nothing,System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(mgmtScope as System.Management.ManagementScope, path as System.Management.ManagementPath, getOptions as System.Management.ObjectGetOptions)
		' The class check runs before any field is set, so a mismatched path throws and leaves no
		' object behind. curObj is still Nothing here, so ManagementClassName yields
		' "Win32_PNPAllocatedResource" for the comparison.
		If(Not (path) is Nothing) Then
			If(CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
				Throw New System.ArgumentException("Class name does not match.")
			End If
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	Public Sub New(theObject as ManagementObject)
		' The same reference is stored rather than a copy, so later changes made through either
		' the caller's object or this wrapper are seen by both.
		If(CheckIfProperClass(theObject) = true) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	Public Sub New(theObject as ManagementBaseObject)
		' Embedded mode, used for objects without a path of their own. A ManagementObject argument
		' binds to the more specific ManagementObject overload instead.
		If(CheckIfProperClass(theObject) = true) Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = true
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
#End Region

#Region "Properties"

	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() as string
		get
			' A constant, not read from the wrapped object's __NAMESPACE.
			OriginatingNamespace = "root\CimV2"
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() as string
		get
			' Falls back to the fixed class name when there is no object, no ClassPath, or an
			' empty __CLASS. For example, a fresh wrapper built by the parameterless constructor
			' reports "Win32_PNPAllocatedResource".
			Dim strRet as String = CreatedClassName
			If (Not (curObj) is Nothing) then
				If (Not (curObj.ClassPath) is Nothing) then
					strRet = CType(curObj("__CLASS"),String)
					If ((strRet Is Nothing) OrElse (strRet = String.Empty))  then
						strRet = CreatedClassName
					End If
				End If
			End If
			ManagementClassName = strRet 
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() as ManagementSystemProperties
		get
			SystemProperties = PrivateSystemProperties
		End Get
	End Property
	
	<Browsable(False),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() as System.Management.ManagementBaseObject
		get
			LateBoundObject = curObj
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() as System.Management.ManagementScope
		Get
			' An embedded object has no scope: the getter returns Nothing and the setter silently
			' ignores the value.
			if(isEmbedded = false) then
				Scope = PrivateLateBoundObject.Scope
			Else
				Scope = Nothing
			End If
		End Get
		Set
			if(isEmbedded = false) then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	<Browsable(False),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() as boolean
		Get
			AutoCommit = AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	<Browsable(true)>  _
	Public Property Path() as System.Management.ManagementPath
		Get
			if(isEmbedded = false) then
				Path = PrivateLateBoundObject.Path
			Else
				Path = Nothing
			End If
		End Get
		Set
			' Setting a path on an embedded wrapper is silently ignored; on a bound wrapper the
			' new path must pass the class check using the default scope and options.
			if(isEmbedded = false) then
				if(CheckIfProperClass(Nothing, value, Nothing) <> true) then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() as System.Management.ManagementScope
		Get
			StaticScope = statMgmtScope
		End Get
		Set
			' Shared by all instances and all shared calls, so changing it redirects every later
			' GetInstances and CreateInstance that passes no scope.
			statMgmtScope = value
		End Set
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	 DescriptionAttribute("The Antecedent reference represents the properties of a system resource available to the logical device.")>  _
	Public ReadOnly Property Antecedent() as System.Management.ManagementPath
		Get
			' The reference is held as object-path text and parsed into a new ManagementPath on
			' each read; a missing value gives Nothing instead of throwing.
			If (Not (curObj("Antecedent")) is Nothing) then
				Return New ManagementPath(curObj("Antecedent").ToString())
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	 DescriptionAttribute("The Dependent reference represents the properties of the logical device that is using the system resources "& _ 
	    "assigned to it.")>  _
	Public ReadOnly Property Dependent() as System.Management.ManagementPath
		Get
			' Read the same way as Antecedent: the reference text becomes a new ManagementPath
			' each time, or Nothing when unset.
			If (Not (curObj("Dependent")) is Nothing) then
				Return New ManagementPath(curObj("Dependent").ToString())
			Else
				Return Nothing
			End If
		End Get
	End Property
	
#End Region

#Region "Methods"

	Private Function CheckIfProperClass(mgmtScope as System.Management.ManagementScope, path as System.Management.ManagementPath, OptionsParam as System.Management.ObjectGetOptions) As Boolean
		' Fast path: a case-insensitive invariant-culture match on the path's ClassName needs no
		' WMI call. For example, "\\.\root\CimV2:Win32_PNPAllocatedResource.Antecedent=..."
		' matches at once, while a path naming a derived class falls through to loading the
		' object.
		If((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			CheckIfProperClass = true
		Else
			' Builds a ManagementObject from the path so the object-based check can read its
			' __CLASS and __DERIVATION, which requires contacting WMI.
			CheckIfProperClass = CheckIfProperClass((New ManagementObject(mgmtScope, path, OptionsParam)))
		End If
	End Function
	
	Private Function CheckIfProperClass(theObj as ManagementBaseObject) As Boolean
		Dim classNames as Array
		Dim i as Integer
		' Accepts an exact class match first, then any ancestor listed in __DERIVATION. An
		' instance of a subclass passes when "Win32_PNPAllocatedResource" appears anywhere in that
		' list.
		If((Not (theObj) is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			CheckIfProperClass = true
			Exit Function
		Else
			classNames = CType(theObj("__DERIVATION"),Array)
			If (Not (classNames) Is Nothing) Then
				i = 0
				Do While(i < classNames.Length)
					If(String.Compare(CType(classNames.GetValue(i),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) then
						CheckIfProperClass = true
						Exit Function
					End If
					i = (i + 1)
				Loop
			End If
		End If
		CheckIfProperClass = false
	End Function
	
	<Browsable(true)>  _
	Public Sub CommitObject()
		' Embedded objects have no path to write to, so only bound objects are saved with Put.
		if(isEmbedded = false) then
			PrivateLateBoundObject.Put()
		End If
	End Sub
	
	''' <summary>
	''' Builds the key path from both references as their ToString text, quoted with backslashes
	''' and quotes escaped. For example, keys A and B give
	''' root\CimV2:Win32_PNPAllocatedResource.Antecedent="A",Dependent="B".
	''' </summary>
	Private Shared Function ConstructPath(keyAntecedent as System.Management.ManagementPath, keyDependent as System.Management.ManagementPath) as string
		Dim strPath as string = "root\CimV2:Win32_PNPAllocatedResource"
		' Backslashes are doubled before quotes are escaped. In the reverse order, the backslash
		' added before each quote would itself be doubled and the quote would end the key value
		' early.
		strPath = string.Concat(strPath, ".Antecedent=""" + keyAntecedent.ToString().Replace("\", "\\").Replace("""", "\""") + """")
		strPath = string.Concat(strPath, ",Dependent=""" + keyDependent.ToString().Replace("\", "\\").Replace("""", "\""") + """")
		Return strPath
	End Function
	
	Public Shared Function GetInstances() as PNPAllocatedResourceCollection
		' Routes to the ManagementClass enumeration overload, while the overloads taking a
		' condition or selected properties route to the query-based overload below.
		Return GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(condition as string) as PNPAllocatedResourceCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(selectedProperties as string()) as PNPAllocatedResourceCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(condition as string, selectedProperties as String()) as PNPAllocatedResourceCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(mgmtScope as System.Management.ManagementScope, enumOptions as System.Management.EnumerationOptions) as PNPAllocatedResourceCollection
		' Scope precedence: an explicit argument wins, then StaticScope, then a new scope on
		' root\CimV2.
		if(mgmtScope is Nothing) then
			if (statMgmtScope Is Nothing) then
				mgmtScope = new ManagementScope()
				mgmtScope.Path.NamespacePath = CreatedWmiNamespace
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj as New ManagementPath()
		pathObj.ClassName = "Win32_PNPAllocatedResource"
		pathObj.NamespacePath = CreatedWmiNamespace
		Dim clsObject as New ManagementClass(mgmtScope, pathObj, Nothing)
		' Caller-supplied options are used unchanged. The default options set EnsureLocatable so
		' each returned object carries a path that its wrapper can expose through Path.
		if enumOptions Is Nothing then
			enumOptions = new EnumerationOptions()
			enumOptions.EnsureLocatable = true
		End If
		Return new PNPAllocatedResourceCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(mgmtScope as System.Management.ManagementScope, condition as string) as PNPAllocatedResourceCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(mgmtScope as System.Management.ManagementScope, selectedProperties as string()) as PNPAllocatedResourceCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	''' <summary>
	''' The condition becomes the WHERE clause and selectedProperties the column list of the
	''' SelectQuery. Any options are replaced by fixed ones with EnsureLocatable set, because this
	''' overload takes no options parameter.
	''' </summary>
	Public Shared Function GetInstances(mgmtScope as System.Management.ManagementScope, condition as string, selectedProperties as String()) as PNPAllocatedResourceCollection
		if (mgmtScope is Nothing) then
			if (statMgmtScope Is Nothing) then
				mgmtScope = new ManagementScope()
				mgmtScope.Path.NamespacePath = CreatedWmiNamespace
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim ObjectSearcher as New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_PNPAllocatedResource", condition, selectedProperties))
		Dim enumOptions as EnumerationOptions = new EnumerationOptions()
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return new PNPAllocatedResourceCollection(ObjectSearcher.Get())
	End Function
	
	<Browsable(true)>  _
	Public Shared Function CreateInstance() as PNPAllocatedResource
		Dim theManagementScope as System.Management.ManagementScope = Nothing
		' Uses the same scope fallback as GetInstances, except that no scope argument exists here.
		If (statMgmtScope Is Nothing) then
			theManagementScope = new ManagementScope()
			theManagementScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			theManagementScope = statMgmtScope
		End If
		Dim mgmtPath as ManagementPath = New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass as ManagementClass = New ManagementClass(theManagementScope, mgmtPath, Nothing)
		' ManagementClass.CreateInstance returns a ManagementObject, so the bound constructor is
		' chosen. The new instance exists in WMI only after CommitObject calls Put.
		Return new PNPAllocatedResource(tmpMgmtClass.CreateInstance())
	End Function
	
	<Browsable(true)>  _
	Public Sub Delete()
		' Removes from WMI the instance identified by the bound object's path.
		PrivateLateBoundObject.Delete
	End Sub
	
	''' <summary>
	''' Wraps a ManagementObjectCollection lazily: items become PNPAllocatedResource objects only
	''' when enumerated or copied, never when stored.
	''' </summary>
	Public Class PNPAllocatedResourceCollection
		Implements ICollection
		Private ObjectCollection as ManagementObjectCollection
		
		Public Sub New(objCollection as ManagementObjectCollection)
			ObjectCollection = objCollection
		End Sub
		
		Public ReadOnly Property Count() as Integer Implements ICollection.Count
			get
				Return ObjectCollection.Count
			End Get
		End Property
		
		Public ReadOnly Property IsSynchronized() as boolean Implements ICollection.IsSynchronized
			get
				Return ObjectCollection.IsSynchronized
			End Get
		End Property
		
		Public ReadOnly Property SyncRoot() as object Implements ICollection.SyncRoot
			get
				' Returns the wrapper itself rather than the inner collection's sync root, so
				' locks taken on it do not coordinate with code locking the inner collection.
				Return Me
			End Get
		End Property
		
		''' <summary>
		''' Copies the raw objects first, then rewrites each slot in place with a wrapper. For
		''' example, index 2 with Count 3 rewrites slots 2, 3 and 4. The target array must therefore
		''' accept both ManagementObject and PNPAllocatedResource, as an Object array does.
		''' </summary>
		Public Sub CopyTo(array as system.Array, index as integer) Implements ICollection.CopyTo
			Dim j as Integer = index
			Dim last as Integer = index + ObjectCollection.Count
			ObjectCollection.CopyTo(array, index)
			Do While(j < last)
				array.SetValue(New PNPAllocatedResource(CType(array.GetValue(j),ManagementObject)), j)
				j = (j + 1)
			Loop
		End Sub
		
		Public Function GetEnumerator() as IEnumerator Implements IEnumerable.GetEnumerator
			Return New PNPAllocatedResourceEnumerator(Me.ObjectCollection.GetEnumerator())
		End Function
		
		Public Class PNPAllocatedResourceEnumerator
			Implements IEnumerator
			private ObjectEnumerator as ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(objEnum as ManagementObjectCollection.ManagementObjectEnumerator)
				Me.ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() as Object Implements IEnumerator.Current
				get
					' A new wrapper is built on every read of Current, so two reads at the same
					' position give distinct wrappers over the same ManagementObject.
					Return New PNPAllocatedResource(CType(ObjectEnumerator.Current,ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() as boolean Implements IEnumerator.MoveNext
				Return ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	Public Class WMIValueTypeConverter
		Inherits System.ComponentModel.TypeConverter
		Private baseConverter as System.ComponentModel.TypeConverter
		
		Public Sub New(baseType as System.Type)
			' Every member below forwards to the default converter for baseType; only ConvertTo
			' adds its own rule.
			baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
		End Sub
		
		Public Overloads Overrides Function CanConvertFrom(context as System.ComponentModel.ITypeDescriptorContext, srcType as System.Type) as Boolean
			Return baseConverter.CanConvertFrom(context, srcType)
		End Function
		
		Public Overloads Overrides Function CanConvertTo(context as System.ComponentModel.ITypeDescriptorContext, destinationType as System.Type) as Boolean
			Return baseConverter.CanConvertTo(context, destinationType)
		End Function
		
		Public Overloads Overrides Function ConvertFrom(context as System.ComponentModel.ITypeDescriptorContext, culture as System.Globalization.CultureInfo, value as Object) as Object
			Return baseConverter.ConvertFrom(context, culture, value)
		End Function
		
		Public Overloads Overrides Function CreateInstance(context as System.ComponentModel.ITypeDescriptorContext, dictionary as System.Collections.IDictionary) as Object
			Return baseConverter.CreateInstance(context, dictionary)
		End Function
		
		Public Overloads Overrides Function GetCreateInstanceSupported(context as System.ComponentModel.ITypeDescriptorContext) as Boolean
			Return baseConverter.GetCreateInstanceSupported(context)
		End Function
		
		Public Overloads Overrides Function GetProperties(context as System.ComponentModel.ITypeDescriptorContext, value as Object, attributeVar as System.Attribute()) as System.ComponentModel.PropertyDescriptorCollection
			Return baseConverter.GetProperties(context, value, attributeVar)
		End Function
		
		Public Overloads Overrides Function GetPropertiesSupported(context as System.ComponentModel.ITypeDescriptorContext) as Boolean
			Return baseConverter.GetPropertiesSupported(context)
		End Function
		
		Public Overloads Overrides Function GetStandardValues(context as System.ComponentModel.ITypeDescriptorContext) as System.ComponentModel.TypeConverter.StandardValuesCollection
			Return baseConverter.GetStandardValues(context)
		End Function
		
		Public Overloads Overrides Function GetStandardValuesExclusive(context as System.ComponentModel.ITypeDescriptorContext) as Boolean
			Return baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overloads Overrides Function GetStandardValuesSupported(context as System.ComponentModel.ITypeDescriptorContext) as Boolean
			Return baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overloads Overrides Function ConvertTo(context as System.ComponentModel.ITypeDescriptorContext, culture as System.Globalization.CultureInfo, value as Object, destinationType as System.Type) as Object
			' Returns an empty string whenever the property descriptor reports that the value
			' should not be serialized; otherwise conversion is left to the base converter.
			if ((Not (context) is Nothing)  _
						AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) then
				Return ""
			End If
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	''' <summary>
	''' Gives typed access to the double-underscore system properties of one WMI object. The
	''' expandable converter lets a property grid open it as a nested node. Each getter reads the
	''' live object on every call, so values follow changes to it.
	''' </summary>
	<TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		Private PrivateLateBoundObject as System.Management.ManagementBaseObject
		
		Public Sub New(ManagedObject as System.Management.ManagementBaseObject)
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(true)>  _
		Public ReadOnly Property GENUS() as Integer
			get
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [CLASS]() as string
			get
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property SUPERCLASS() as string
			get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property DYNASTY() as string
			get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property RELPATH() as string
			get
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property PROPERTY_COUNT() as Integer
			get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property DERIVATION() as string()
			get
				' The ancestry list that CheckIfProperClass walks when the exact class name does
				' not match.
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property SERVER() as string
			get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [NAMESPACE]() as string
			get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property PATH() as string
			get
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
	
#End Region
End Class
