' Wraps one instance of the WMI association class Win32_LogicalProgramGroupDirectory in root\CimV2
' and exposes its two reference keys, Antecedent and Dependent, as ManagementPath values. A
' wrapper is bound either to a live ManagementObject (fetched by path or passed in) or to an
' embedded ManagementBaseObject. curObj points at whichever is in use, and every property read
' goes through it, while Scope, Path, CommitObject and Delete act only on the live object.
' Constructors and the Path setter reject objects of another class unless __DERIVATION names this
' class. The shared GetInstances and CreateInstance methods take the scope from the argument, then
' from StaticScope, then from a new scope on root\CimV2, and the nested collection and enumerator
' wrap each result as it is read.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom


Public Class LogicalProgramGroupDirectory
	Inherits System.ComponentModel.Component
	
	
	''' <summary>
	''' Reads system properties from whichever object the constructor bound, live or embedded.
	''' </summary>
	Private  PrivateSystemProperties as ManagementSystemProperties
	
	''' <summary>
	''' The live object used for WMI reads, writes, scope and path. The embedded constructor leaves
	''' it unset.
	''' </summary>
	Private  PrivateLateBoundObject as ManagementObject
	
	Private  AutoCommitProp as Boolean = true
	
	Private  embeddedObj as ManagementBaseObject
	
	''' <summary>
	''' The object every property getter reads: PrivateLateBoundObject for a live wrapper,
	''' embeddedObj for an embedded one.
	''' </summary>
	Private  curObj as ManagementBaseObject
	
	''' <summary>
	''' Set only by the ManagementBaseObject constructor. When true, Scope and Path return Nothing,
	''' their setters do nothing, and CommitObject skips Put.
	''' </summary>
	Private  isEmbedded as Boolean = false
	
	Private Shared CreatedWmiNamespace as String = "root\CimV2"
	
	Private Shared CreatedClassName as String = "Win32_LogicalProgramGroupDirectory"
	
	''' <summary>
	''' Shared by every wrapper in the process. Only GetInstances and CreateInstance fall back to
	''' it; the constructors pass their own scope, possibly Nothing, straight to ManagementObject.
	''' </summary>
	Private Shared  statMgmtScope as ManagementScope = Nothing
	
	''' <summary>
	''' Passing a Nothing path skips the class check, so the result is an unbound ManagementObject
	''' until Path is set.
	''' </summary>
	Public Sub New() 
		Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal keyAntecedent as ManagementPath, ByVal keyDependent as ManagementPath) 
		' ConstructPath calls ToString on both keys, so neither key may be Nothing here.
		Me.New(CType(Nothing, ManagementScope), New ManagementPath(LogicalProgramGroupDirectory.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope as ManagementScope, ByVal keyAntecedent as ManagementPath, ByVal keyDependent as ManagementPath) 
		Me.New(mgmtScope, New ManagementPath(LogicalProgramGroupDirectory.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path as ManagementPath, ByVal getOptions as ObjectGetOptions) 
		Me.New(CType(Nothing, ManagementScope), path, getOptions)
	End Sub
	
	Public Sub New(ByVal mgmtScope as ManagementScope, ByVal path as ManagementPath) 
		Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path as ManagementPath) 
		Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
	End Sub
	
	''' <summary>
	''' A path whose ClassName equals this class, ignoring case, is accepted without contacting WMI.
	''' Any other path is fetched and then checked through __CLASS and __DERIVATION. For example,
	''' "root\CimV2:Win32_LogicalProgramGroupDirectory.Antecedent=...,Dependent=..." passes on its
	''' name alone, but a path to a derived class triggers a fetch and is accepted only if the class
	''' appears in its derivation list.
	''' </summary>
	Public Sub New(ByVal mgmtScope as ManagementScope, ByVal path as ManagementPath, ByVal getOptions as ObjectGetOptions) 
		MyBase.New
		If (Not (path) Is Nothing) Then
			If (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
				Throw New ArgumentException("Class name does not match.")
			End If
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	Public Sub New(ByVal theObject as ManagementObject) 
		MyBase.New
		If (CheckIfProperClass(theObject) = true) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' Uses this overload for objects held inside another object. Scope, Path, CommitObject and
	''' Delete then have no live object to act on.
	''' </summary>
	Public Sub New(ByVal theObject as ManagementBaseObject) 
		MyBase.New
		If (CheckIfProperClass(theObject) = true) Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = true
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' Fixed literal; it does not reflect the namespace of the bound object.
			Return "root\CimV2"
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' While a constructor runs, curObj is still Nothing, so class checks made then compare
			' against CreatedClassName. Once an object is bound, its own __CLASS is used, and
			' CreatedClassName is used again only if __CLASS is empty.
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
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As ManagementScope
		Get
			' An embedded object has no scope of its own, so the getter returns Nothing and the
			' setter below ignores the value.
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = false) Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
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
				' The value is checked with a Nothing scope and options. A path not named for this
				' class is fetched through the default scope to read its derivation before it is
				' assigned.
				If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The Antecedent reference represents the Win32_LogicalProgramGroup associa"& _ 
		"ted with the file directory.")>  _
	Public ReadOnly Property Antecedent() As ManagementPath
		Get
			' A reference property holds the object path of the referenced instance as a string.
			' Each read builds a new ManagementPath from it, and Nothing is returned when the
			' property is null.
			If (Not (curobj("Antecedent")) Is Nothing) Then
				Return New ManagementPath(curobj("Antecedent").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The Dependent reference represents the Win32_Directory that contains th"& _ 
		"e file directory for thelogical program group.")>  _
	Public ReadOnly Property Dependent() As ManagementPath
		Get
			' Same pattern as Antecedent: each read returns a fresh ManagementPath, or Nothing
			' when the property is null.
			If (Not (curobj("Dependent")) Is Nothing) Then
				Return New ManagementPath(curobj("Dependent").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' Path-based check. A matching ClassName succeeds at once; otherwise a ManagementObject is
		' built from the same scope, path and options, and the object-based overload decides.
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	''' <summary>
	''' Object-based check. It first compares __CLASS, then each entry of __DERIVATION (the ancestor
	''' class names), all case-insensitively with the invariant culture, so an instance of a
	''' subclass is accepted.
	''' </summary>
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
			If Not (parentClasses) Is Nothing Then
				Dim i As Integer
				For i = 0 To parentClasses.Length - 1
					If (String.Compare(CType(parentClasses.GetValue(i),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
				Next i
			End If
		End If
		Return false
	End Function
	
	<Browsable(true)>  _
	Public Sub CommitObject() 
		' Put writes the live object's current property values to WMI. For an embedded wrapper,
		' nothing is written.
		If (isEmbedded = false) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	''' <summary>
	''' Builds the two-key object path. Each key is quoted, with backslashes and quotes escaped, so keys "A" and "D" give
	''' "root\CimV2:Win32_LogicalProgramGroupDirectory.Antecedent="A",Dependent="D"". Both keys are
	''' used through ToString, so neither may be Nothing.
	''' </summary>
	Private Shared Function ConstructPath(ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath) As String
		Dim strPath As String = "root\CimV2:Win32_LogicalProgramGroupDirectory"
		' Backslashes are doubled before quotes are escaped, so the backslash added in front of
		' each quote is not doubled again. For example, a"b\c becomes a\"b\\c.
		strPath = (strPath + (".Antecedent="""  _
						+ keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		strPath = (strPath + (",Dependent="""  _
						+ keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		Return strPath
	End Function
	
	''' <summary>
	''' Returns every instance in the fallback scope, with default enumeration options.
	''' </summary>
	Public Shared Function GetInstances() As LogicalProgramGroupDirectoryCollection
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	''' <summary>
	''' These overloads forward to the three-argument query form, passing Nothing for each part left
	''' out.
	''' </summary>
	Public Shared Function GetInstances(ByVal condition As String) As LogicalProgramGroupDirectoryCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As LogicalProgramGroupDirectoryCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LogicalProgramGroupDirectoryCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	''' <summary>
	''' Enumerates the class directly. Default options, with EnsureLocatable set so each returned
	''' object carries a usable path, are made only when the caller passes none; options from the
	''' caller are used as given.
	''' </summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As LogicalProgramGroupDirectoryCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				' The literal matches CreatedWmiNamespace, which CreateInstance uses for the same
				' fallback.
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim ClassObj As ManagementClass
		Dim ClassPath As ManagementPath = New ManagementPath
		ClassPath.ClassName = "Win32_LogicalProgramGroupDirectory"
		ClassPath.NamespacePath = "root\CimV2"
		ClassObj = New ManagementClass(mgmtScope, ClassPath, Nothing)
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions
			enumOptions.EnsureLocatable = true
		End If
		Return New LogicalProgramGroupDirectoryCollection(ClassObj.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As LogicalProgramGroupDirectoryCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As LogicalProgramGroupDirectoryCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	''' <summary>
	''' Builds a WQL SELECT on the class. A Nothing condition adds no WHERE clause, and Nothing
	''' selectedProperties selects all properties. Options are always freshly made with
	''' EnsureLocatable, because this form takes none from the caller.
	''' </summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As LogicalProgramGroupDirectoryCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_LogicalProgramGroupDirectory", condition, selectedProperties))
		Dim enumOptions As EnumerationOptions = New EnumerationOptions
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New LogicalProgramGroupDirectoryCollection(ObjectSearcher.Get)
	End Function
	
	<Browsable(true)>  _
	Public Shared Function CreateInstance() As LogicalProgramGroupDirectory
		Dim mgmtScope As ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim mClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' The new instance is a ManagementObject, so the live-object constructor runs and the
		' wrapper can later be committed.
		Return New LogicalProgramGroupDirectory(mClass.CreateInstance)
	End Function
	
	<Browsable(true)>  _
	Public Sub Delete() 
		' Deletes the WMI instance at the live object's path through its scope.
		PrivateLateBoundObject.Delete
	End Sub
	
	''' <summary>
	''' Wraps a ManagementObjectCollection so that callers see wrappers, not raw WMI objects.
	''' </summary>
	Public Class LogicalProgramGroupDirectoryCollection
		Implements ICollection
		
		Private ObjectCollection As ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As ManagementObjectCollection) 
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
				' Locking uses this wrapper itself, not the underlying collection.
				Return Me
			End Get
		End Property
		
		''' <summary>
		''' The array first receives the raw ManagementObjects, and then every slot so filled is
		''' overwritten with a wrapper around the object it holds.
		''' </summary>
		Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
			ObjectCollection.CopyTo(array, index)
			Dim I As Integer
			' The loop covers the slots just filled. For example, index 2 with Count 3 rewrites
			' slots 2, 3 and 4. The array element type must accept both ManagementObject and
			' LogicalProgramGroupDirectory, as Object() does.
			For I = index To index + ObjectCollection.Count - 1
				array.SetValue(New LogicalProgramGroupDirectory(CType(array.GetValue(I),ManagementObject)), I)
			Next I
		End Sub
		
		Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
			Return New LogicalProgramGroupDirectoryEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		''' <summary>
		''' Walks the underlying enumerator and wraps each item as it is read.
		''' </summary>
		Public Class LogicalProgramGroupDirectoryEnumerator
			Implements IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Each read of Current builds a new wrapper, so two reads return distinct
					' wrappers over the same ManagementObject.
					Return New LogicalProgramGroupDirectory(CType(ObjectEnumerator.Current,ManagementObject))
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
	
	''' <summary>
	''' Every member forwards to the converter that TypeDescriptor gives for the base type passed
	''' in, except ConvertTo.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		Public Sub New(ByVal baseType As System.Type)
			MyBase.New
			baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub
		
		Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
			Return baseConverter.CanConvertFrom(context, srcType)
		End Function
		
		Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
			Return baseConverter.CanConvertTo(context, destinationType)
		End Function
		
		Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
			Return baseConverter.ConvertFrom(context, culture, value)
		End Function
		
		Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
			Return baseConverter.CreateInstance(context, dictionary)
		End Function
		
		Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return baseConverter.GetCreateInstanceSupported(context)
		End Function
		
		Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
			Return baseConverter.GetProperties(context, value, attributeVar)
		End Function
		
		Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return baseConverter.GetPropertiesSupported(context)
		End Function
		
		Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
			Return baseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
			' When a context is given and its property descriptor reports that the value should
			' not be serialized, an empty string is returned instead of converting the value.
			If ((Not (context) Is Nothing)  _
						AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
				Return ""
			End If
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	''' <summary>
	''' The ExpandableObjectConverter lets property grids expand this object and show its members.
	''' </summary>
	<TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		''' <summary>
		''' The object whose double-underscore system properties are read. Values are read at call
		''' time, so they follow any change to that object.
		''' </summary>
		Private  PrivateLateBoundObject as System.Management.ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject as System.Management.ManagementBaseObject) 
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
		
		<Browsable(true)>  _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' The returned array lists ancestor class names; CheckIfProperClass searches the
				' same __DERIVATION property.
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
End Class
