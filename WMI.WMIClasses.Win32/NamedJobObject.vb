' Wraps one instance of the WMI class Win32_NamedJobObject in namespace root\CimV2 as a
' designer-visible component with typed, read-only property getters. Each constructor either binds
' a ManagementObject from a scope, path and options, or adopts an existing object, and rejects any
' object whose class or ancestry does not match. From then on, all property reads go through
' curObj. Shared GetInstances overloads and CreateInstance resolve a scope in the same order: the
' argument, then the shared StaticScope, then a new scope on root\CimV2. Query results come back
' in a collection whose enumerator and CopyTo wrap each raw object on demand. Embedded instances
' have no scope or path, and committing them does nothing.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

''' <summary>
''' A wrapper binds to WMI data only through curObj, which points at either PrivateLateBoundObject
''' or embeddedObj, so getters work the same way for both kinds of instance.
''' </summary>
Public Class NamedJobObject
	Inherits System.ComponentModel.Component
	
	' Private property to hold the WMI namespace in which the class resides.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	' Private property to hold the name of WMI class which created this class.
	Private Shared CreatedClassName As String = "Win32_NamedJobObject"
	
	' Private member variable to hold the ManagementScope which is used by the various methods.
	Private Shared statMgmtScope As ManagementScope = Nothing
	
	' Private member variable to hold the ManagementSystemProperties object which aggregates system properties
	'    such as Path, Server, ClassPath, etc
	Private PrivateSystemProperties As ManagementSystemProperties
	
	' Underlying lateBound WMI object
	Private PrivateLateBoundObject As ManagementObject
	
	' Flag to indicate if the object is committed automatically.
	Private AutoCommitProp As Boolean = true
	
	' Private variable to hold the embedded property representing the instance.
	Private embeddedObj As ManagementBaseObject
	
	' The current WMI object used
	Private curObj As ManagementBaseObject
	
	' Flag to indicate if the instance is an embedded object.
	Private isEmbedded As Boolean = false
	
	' Below are different overloads of constructors to initialize an instance of the class
	' with a WMI object. 
	Public Sub New() 
		' A Nothing path skips the class check in the main constructor, so this yields an unbound
		' ManagementObject that has no path yet.
		Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal keyCollectionID as String) 
		' ConstructPath turns the key into a full object path such as
		' root\CimV2:Win32_NamedJobObject.CollectionID="abc", using the default scope.
		Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyCollectionID)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyCollectionID as String) 
		' Same as the key-only overload, but the object is bound through the given scope instead
		' of a default one.
		Me.New(mgmtScope, New ManagementPath(ConstructPath(keyCollectionID)), CType(Nothing, ObjectGetOptions))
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
	''' All path-based overloads end here. The class check runs only when a path is given, and it
	''' may connect to WMI when the class name in the path differs from the expected one.
	''' </summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions) 
		MyBase.New()
		If (Not (path) Is Nothing) Then
			' When this runs, curObj is still Nothing, so ManagementClassName falls back to
			' Win32_NamedJobObject and the path is compared against that fixed name.
			If (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
				Throw New ArgumentException("Class name does not match.")
			End If
		End If
		' The object is created after the check, so a mismatched path throws before any field is
		' set.
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' Adopts an already retrieved object as is. It is accepted if its __CLASS or any entry in its
	''' __DERIVATION matches.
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
	''' Wraps a base object, such as an embedded property value, that has no path of its own. The
	''' isEmbedded flag makes Scope and Path return Nothing and makes CommitObject skip the write.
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
	
	<Browsable(true), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	<Browsable(true), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Starts from the fixed class name and replaces it with the live __CLASS only when
			' curObj and its ClassPath exist and __CLASS is non-empty. For an instance of a
			' derived class, this returns the derived name.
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
	
	<Browsable(true), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	<Browsable(false), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	' The ManagementScope property is used to set WMI scope for the current as well as the derived instances.
	<Browsable(true), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Property Scope() As ManagementScope
		Get
			' Embedded objects have no scope, so Nothing is returned and assignments below are
			' silently ignored.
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
	
	<Browsable(false), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	' The ManagementPath property is used to set WMI path information for the current instance
	<Browsable(true)> _
	Public Property Path() As ManagementPath
		Get
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			' The new path is checked before it is assigned. A path that names another class can
			' still pass if the object it points to derives from this class, which requires a WMI
			' lookup.
			If (isEmbedded = false) Then
				If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	' The ManagementScope property sets the WMI namespace that will be used to fetch the objects in this collection
	<Browsable(true), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Shared Property StaticScope() As ManagementScope
		Get
			' This is shared by every instance and by the shared factory methods. GetInstances and
			' CreateInstance use it when no scope is passed, but the constructors do not read it.
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	' Property Existence methods
	<Browsable(false), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsBasicUIRestrictionsNull() As Boolean
		Get
			' Lets callers tell a missing value apart from the zero that BasicUIRestrictions
			' returns for a missing value.
			If (curObj("BasicUIRestrictions") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
	DescriptionAttribute("The UIRestrictions property indicates the restrictions on the jo"& _
		"b regarding the UI."), _
	TypeConverter(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property BasicUIRestrictions() As BasicUIRestrictionsValues
		Get
			' A missing value is returned as CType(Nothing, ...), which is 0 and matches no named
			' flag. Use IsBasicUIRestrictionsNull to detect it.
			If (curObj("BasicUIRestrictions") Is Nothing) Then
				Return CType(Nothing,BasicUIRestrictionsValues)
			Else
				' The value is a bit mask, so it can combine members. For example, 5 converts to
				' Desktop Or Exit_Windows even though no single member equals 5.
				Return CType(System.Convert.ToInt32(curObj("BasicUIRestrictions")),BasicUIRestrictionsValues)
			End If
		End Get
	End Property
	
	<Browsable(true), _
	DescriptionAttribute("A short textual description (one-line string) of the CollectionOfMSEs ob"& _
		"ject."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Caption() As String
		Get
			' Returns Nothing when the WMI property has no value. The same holds for CollectionID
			' and Description below.
			Return CType(curObj("Caption"),String)
		End Get
	End Property
	
	<Browsable(true), _
	DescriptionAttribute("This property indicates a number that identifies the job object. " & Chr(10) & "As a Kernel object job object names are case" & _
		" sensitive.  Because WMI keys are case insensitive, the name of the named job obj" & _
		"ect must be decorated as follows: a capital letter should be preceded by a backs" & _
		"lash.  As a consequence of this convention, 'A' and 'a' are lower case and '\A' a" & _
		"nd '\a' are upper case."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property CollectionID() As String
		Get
			' CollectionID is the key property that ConstructPath writes into object paths, so its
			' decorated form is what identifies an instance.
			Return CType(curObj("CollectionID"),String)
		End Get
	End Property
	
	<Browsable(true), _
	DescriptionAttribute("A textual description of the CollectionOfMSEs object."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Description() As String
		Get
			Return CType(curObj("Description"),String)
		End Get
	End Property
	
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' The cheap test comes first: a case-insensitive, culture-invariant match on the class
		' name in the path itself, with no round trip to WMI.
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' Otherwise the object at the path is bound so that its real class and ancestry can be
			' inspected, which lets paths naming a derived class through.
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		' A direct class match is tested first. For example, Win32_NamedJobObject and
		' WIN32_NAMEDJOBOBJECT compare equal here.
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION lists the ancestor class names. Walking it accepts any object whose
			' class inherits from the expected class.
			Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If (Not (parentClasses) Is Nothing) Then
				Dim count As Integer = 0
				count = 0
				Do While (count < parentClasses.Length)
					If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
					count = (count + 1)
				Loop
			End If
		End If
		Return false
	End Function
	
	''' <summary>
	''' The component model finds this method by its ShouldSerialize prefix. It returns False when
	''' the WMI value is missing, which makes WMIValueTypeConverter.ConvertTo show an empty string
	''' for the property.
	''' </summary>
	Private Function ShouldSerializeBasicUIRestrictions() As Boolean
		If (Me.IsBasicUIRestrictionsNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	<Browsable(true)> _
	Public Sub CommitObject()
		If (isEmbedded = false) Then
			' Put writes the instance's current property values back to WMI. Nothing reaches WMI
			' until this is called, including for objects made by CreateInstance.
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	Private Shared Function ConstructPath(ByVal keyCollectionID As String) As String
		' For the input a\b"c, the result is
		' root\CimV2:Win32_NamedJobObject.CollectionID="a\\b\"c".
		Dim strPath As String = "root\CimV2:Win32_NamedJobObject"
		' keyCollectionID is placed between double quotes, with backslashes and quotes escaped.
		' For "abc" the result is root\CimV2:Win32_NamedJobObject.CollectionID="abc".
		strPath = (strPath & (".CollectionID=" & ("""" & (keyCollectionID.Replace("\", "\\").Replace("""", "\""") & """"))))
		Return strPath
	End Function
	
	' Different overloads of GetInstances() help in enumerating instances of the WMI class.
	Public Overloads Shared Function GetInstances() As NamedJobObjectCollection
		' The no-argument form resolves the scope and uses default enumeration options.
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal condition As String) As NamedJobObjectCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As NamedJobObjectCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As NamedJobObjectCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As NamedJobObjectCollection
		' Scope precedence is the explicit argument, then StaticScope, then a new scope aimed at
		' root\CimV2.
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
		' The class path is built explicitly, so enumeration always targets this class even when
		' the scope points elsewhere.
		pathObj.ClassName = "Win32_NamedJobObject"
		pathObj.NamespacePath = "root\CimV2"
		clsObject = New ManagementClass(mgmtScope, pathObj, Nothing)
		If (enumOptions Is Nothing) Then
			' EnsureLocatable asks WMI to return objects that carry their full path, so each
			' wrapped result can later be written back or deleted by path. Options supplied by the
			' caller are used as given.
			enumOptions = New EnumerationOptions
			enumOptions.EnsureLocatable = true
		End If
		' Returns every instance of the class, and of classes derived from it, as a lazily
		' wrapping collection.
		Return New NamedJobObjectCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As NamedJobObjectCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As NamedJobObjectCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	''' <summary>
	''' Uses the same scope precedence as the enumeration overload, but issues a WQL select. A
	''' condition becomes the WHERE clause, and selectedProperties limits the columns that are
	''' fetched.
	''' </summary>
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As NamedJobObjectCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim enumOptions As EnumerationOptions
		Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_NamedJobObject", condition, selectedProperties))
		' This overload always replaces the options with EnsureLocatable set, since callers cannot
		' supply their own here.
		enumOptions = New EnumerationOptions
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New NamedJobObjectCollection(ObjectSearcher.Get)
	End Function
	
	<Browsable(true)> _
	Public Shared Function CreateInstance() As NamedJobObject
		Dim mgmtPath As ManagementPath
		Dim mgmtScope As ManagementScope = Nothing
		' Uses the same scope fallback as GetInstances, but reads the namespace from the shared
		' field rather than a literal.
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		mgmtPath = New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' CreateInstance on the class yields a new, unsaved object. It passes the ManagementObject
		' constructor's class check because its __CLASS is this class.
		Return New NamedJobObject(tmpMgmtClass.CreateInstance)
	End Function
	
	<Browsable(true)> _
	Public Sub Delete()
		' Removes the bound instance from WMI. The wrapper stays in place but no longer refers to
		' stored data.
		PrivateLateBoundObject.Delete
	End Sub
	
	' ManagementSystemProperties object is used to represent system properties for the current instance
	<TypeConverter(GetType(ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties
		
		' Private ManagementBaseObject object. Used to retrieve system properties
		Private PrivateLateBoundObject As ManagementBaseObject
		
		''' <summary>
		''' Stores a reference, not a copy, so each getter reads the object's current system
		''' properties at call time.
		''' </summary>
		Public Sub New(ByVal ManagedObject As ManagementBaseObject) 
			MyBase.New()
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(true)> _
		Public ReadOnly Property GENUS() As Integer
			Get
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' __DERIVATION holds the ancestor class names, the same array CheckIfProperClass
				' walks when checking ancestry.
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property SERVER() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property PATH() As String
			Get
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
	
	' This class implements <code>ICollection</code> interfaces
	Public Class NamedJobObjectCollection
		Implements ICollection
		
		' Private variable to hold the collection 
		Private ObjectCollection As ManagementObjectCollection
		
		' The constructor simply keeps a reference to the passed in collection
		Public Sub New(ByVal objCollection As ManagementObjectCollection) 
			MyBase.New()
			' Wrapping happens only as elements are read, through CopyTo or the enumerator, so
			' building this collection does no per-item work.
			ObjectCollection = objCollection
		End Sub
		
		' Property for retrieving the number of elements in the collection
		Public ReadOnly Property Count() As Integer Implements ICollection.Count
			Get
				Return ObjectCollection.Count
			End Get
		End Property
		
		' Property for indicating if the collection is synchronized.
		Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
			Get
				' Reports the underlying collection's synchronization, while SyncRoot returns this
				' wrapper itself.
				Return ObjectCollection.IsSynchronized
			End Get
		End Property
		
		' Property returning the object used to synchronize access to the collection.
		Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
			Get
				' Callers who lock on SyncRoot lock on this wrapper, not on the underlying WMI
				' collection.
				Return Me
			End Get
		End Property
		
		' This method is used to copy the elements of the collection into an array
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			Dim i As Integer = index
			' The raw ManagementObject values land in the array first. The loop then replaces each
			' slot from index up to index plus Count with a wrapper. For example, with index 2 and
			' Count 3, slots 2, 3 and 4 are rewritten.
			ObjectCollection.CopyTo(array, index)
			Dim lastIndex As Integer = (index + ObjectCollection.Count)
			Do While (i < lastIndex)
				array.SetValue(New NamedJobObject(CType(array.GetValue(i),ManagementObject)), i)
				i = (i + 1)
			Loop
		End Sub
		
		' Returns an enumerator that can iterate through the collection.
		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			' Hands out a new adapter over a fresh WMI enumerator, so separate For Each loops do
			' not share a position.
			Return New NamedJobObjectEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		' Inner class used to provide enumeration for the collection
		Public Class NamedJobObjectEnumerator
			Implements IEnumerator
			
			' A reference to the collection returned from the WMI query
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			' The constructor simply keeps a reference to the enumerator
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator) 
				MyBase.New()
				ObjectEnumerator = objEnum
			End Sub
			
			' Property to retrieve each WMI object -
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Each read of Current builds a new wrapper, so two reads at the same position
					' return distinct NamedJobObject instances over the same WMI object.
					Return New NamedJobObject(CType(ObjectEnumerator.Current,ManagementObject))
				End Get
			End Property
			
			' Method used by clients to verify if there are any more items in the collection
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				' Position is kept entirely by the underlying WMI enumerator, and this only
				' forwards to it.
				Return ObjectEnumerator.MoveNext
			End Function
			
			' Method to reset to the first WMI object in the enumeration
			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	''' <summary>
	''' Every member except ConvertTo delegates to the converter for the wrapped property's type.
	''' This keeps the default display and parsing, such as enum names, but blanks out values that
	''' have no data.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		Public Sub New(ByVal baseType As Type) 
			MyBase.New
			' The component model passes the property's declared type to this constructor when it
			' builds the converter from the TypeConverter attribute. Here that type is
			' BasicUIRestrictionsValues.
			Me.baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub
		
		Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
			Return baseConverter.CanConvertFrom(context, srcType)
		End Function
		
		Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
			Return baseConverter.CanConvertTo(context, destinationType)
		End Function
		
		Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
			Return baseConverter.ConvertFrom(context, culture, value)
		End Function
		
		Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
			Return baseConverter.CreateInstance(context, dictionary)
		End Function
		
		Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetCreateInstanceSupported(context)
		End Function
		
		Public Overloads Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
			Return baseConverter.GetProperties(context, value, attributeVar)
		End Function
		
		Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetPropertiesSupported(context)
		End Function
		
		Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
			Return baseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesSupported(context)
		End Function
		
		' This code stops the properties with no associated values from being
		' shown in the VB.NET PropertyBrowser
		Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
			' Without a context there is no property to ask, so the value is converted normally.
			If Not (context) Is Nothing Then
				' This consults the matching ShouldSerialize method, such as
				' ShouldSerializeBasicUIRestrictions, which returns False when the WMI value is
				' missing.
				Dim shouldSerialize As Boolean = context.PropertyDescriptor.ShouldSerializeValue((context.Instance))
				If shouldSerialize = false Then
					' Shows a missing value as empty rather than as the 0 the property getter
					' substitutes.
					Return ""
				End If
			End If
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	''' <summary>
	''' Members are distinct powers of two, so a stored value is a bitwise Or of any subset. For
	''' example, Read_Clipboard Or Write_Clipboard is 160.
	''' </summary>
	Public Enum BasicUIRestrictionsValues As Integer
		
		Desktop = 1
		
		Display_Settings = 2
		
		Exit_Windows = 4
		
		Global_Atoms = 8
		
		[Handles] = 16
		
		Read_Clipboard = 32
		
		System_Parameters = 64
		
		Write_Clipboard = 128
	End Enum
End Class
