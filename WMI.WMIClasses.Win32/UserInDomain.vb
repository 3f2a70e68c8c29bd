' Wraps one instance of the WMI association class Win32_UserInDomain in root\CimV2, held either as
' a path-bound ManagementObject or as an embedded ManagementBaseObject that has no path of its
' own. Path-based constructors pass into the three-argument constructor, and the object-based ones
' take an existing object; each checks the class name, or an ancestor in __DERIVATION, before
' storing the object in curObj, which every property read goes through. The shared GetInstances
' and CreateInstance methods take the scope from their argument, then from StaticScope, and
' otherwise make a new root\CimV2 scope. Their results are wrapped by the nested collection and
' enumerator, which make a UserInDomain for each element as it is read. ManagementSystemProperties
' exposes the double-underscore system properties of the same object, and WMIValueTypeConverter
' passes calls through to another type's converter.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Globalization
Imports System.Management

'------------------------------------------------------------------------------
' Wrapper for the Win32_UserInDomain WMI class.
Public Class UserInDomain
       Inherits System.ComponentModel.Component
	
	''' <summary>
	''' Built in each constructor over the same object that curObj points to, so system properties
	''' and the component properties always describe one instance.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	''' <summary>
	''' Set only by the path-based and ManagementObject constructors and stays Nothing for embedded
	''' instances, which is why Path, Scope and CommitObject test isEmbedded before touching it.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	Private AutoCommitProp As Boolean = True
	'Embedded object representation
	Private embeddedObj As ManagementBaseObject
	'Current active object
	Private curObj As ManagementBaseObject
	'---------------------------------------------------------------------------
	' Flag indicating if we work with an embedded object
	Private isEmbedded As Boolean = False
	
       '-----------------------------------------------------------------------------
       ' Private property to hold the WMI namespace in which the class is to be created 
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	' Private property to hold the name of WMI class which is created
	Private Shared CreatedClassName As String = "Win32_UserInDomain"
	
	' stores the scope - Static properties are scoped within a class
	Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
	
	Public Sub New()
		' With no path the class check is skipped entirely, so this object is not validated until
		' a Path is assigned through the property setter.
		Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
       End Sub
       '---------------------------------------------------------------------------
       ' Initializes a new instance from the key properties of the class.
	Public Sub New(keyGroupComponent As System.Management.ManagementPath, keyPartComponent As System.Management.ManagementPath)
		' The key path built here names Win32_UserInDomain, and curObj is still Nothing while the
		' check runs, so ManagementClassName gives the fixed name and the class test passes on the
		' path text alone, without a WMI lookup.
		Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, System.Management.ObjectGetOptions))
       End Sub
       '---------------------------------------------------------------------------
       ' Initializes a new instance from the key properties of the class.
	Public Sub New(mgmtScope As System.Management.ManagementScope, keyGroupComponent As System.Management.ManagementPath, keyPartComponent As System.Management.ManagementPath)
		' Same key-path construction as the previous overload, but the given scope is kept on the
		' object and used if the class check has to fetch the object.
		Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, System.Management.ObjectGetOptions))
       End Sub
	
	'---------------------------------------------------------------------------
	' Initializes a new instance of the class for a specific instance.
	Public Sub New( path As System.Management.ManagementPath,  getOptions As System.Management.ObjectGetOptions)
		' Forwards with no scope; the ManagementObject is then created without an explicit scope.
		Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
       End Sub
       '---------------------------------------------------------------------------

       '---------------------------------------------------------------------------
       ' Initializes a new instance of the class for a specific instance.
       Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath)
           Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
       End Sub
       '---------------------------------------------------------------------------
       ' Initializes a new instance of the class for a specific instance.
       Public Sub New(path As System.Management.ManagementPath)
           Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
       End Sub
       '---------------------------------------------------------------------------
       ' Initializes a new instance of the class for a specific instance.
       Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
           MyBase.New()
           ' A Nothing path skips validation; otherwise a class mismatch throws ArgumentException
           ' before any field is assigned, leaving no half-built wrapper.
           If (path Is Nothing = False) Then
               If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                   Throw New System.ArgumentException("Class name does not match.")
               End If
           End If
           ' The same scope, path and options used for validation are kept on the bound object, so
           ' later reads and Put or Delete go to the instance that was checked.
           PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
           PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
           ' Once curObj is set, ManagementClassName reads __CLASS from this object instead of
           ' returning the fixed class name.
           curObj = PrivateLateBoundObject
       End Sub
       '--------------------------------------------------------------------------
       ' Initializes a new instance from an existing WMI object
	Public Sub New(theObject As System.Management.ManagementObject)
		MyBase.New()
		' Accepts an instance of Win32_UserInDomain, or of a class whose __DERIVATION lists it;
		' the name comparison ignores case.
		If (CheckIfProperClass(theObject) = True) Then
               PrivateLateBoundObject = theObject
               PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
               curObj = PrivateLateBoundObject
           Else
               Throw New System.ArgumentException("Class name does not match.")
           End If
       End Sub
       '--------------------------------------------------------------------------
	
	'--------------------------------------------------------------------------
	' Constructor to handle embedded objects
	Public Sub New(theObject As System.Management.ManagementBaseObject)
		' A ManagementObject argument binds to the previous overload because it is the more
		' specific type, so this one is reached only with other ManagementBaseObject values;
		' isEmbedded then makes Path and Scope return Nothing, ignores their setters and turns
		' CommitObject into a no-op.
		MyBase.New()
		If (CheckIfProperClass(theObject) = True) Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = true
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	'--------------------------------------------------------------------------
	
	'--------------------------------------------------------------------------
	' Property returns the namespace of the WMI class.
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' Returns fixed text rather than reading __NAMESPACE, unlike ManagementClassName,
			' which follows the current object.
			Return "root\CimV2"
		End Get
	End Property
	
	'--------------------------------------------------------------------------
	' Property returns the class name of the WMI class.
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Starts from the fixed class name and replaces it with the object's __CLASS only when
			' an object with a class path exists; an empty or missing __CLASS falls back again.
			' For an instance of a derived class this therefore returns the derived name, and
			' later class checks compare against that name.
			Dim strRet As String = CreatedClassName
			If (curObj Is Nothing = false) Then
				If (Not (curObj.ClassPath) Is Nothing) Then
					strRet = CType(curObj("__CLASS"),String)
					If ((strRet Is Nothing) _
								OrElse (strRet = String.Empty)) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property
	
	'--------------------------------------------------------------------------
	' Property pointing to an embedded object to get System properties of the 
	' WMI object. 
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			' The returned object reads live from the wrapped WMI object on each property access,
			' so it reflects later changes to that object.
			Return PrivateSystemProperties
		End Get
	End Property
	
	'--------------------------------------------------------------------------
	' Property returning the underlying lateBound object.
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			' For embedded instances this is the embedded object, not PrivateLateBoundObject,
			' which is Nothing in that case.
			Return curObj
		End Get
	End Property
	
	'--------------------------------------------------------------------------
	' Property to show the commit behavior (Autocommit).
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	'--------------------------------------------------------------------------
	' Propery to show the path of the WMI object
	<BrowsableAttribute(true)>  _
	Public Property [Path]() As System.Management.ManagementPath
		Get
			' Embedded objects have no path, so Nothing is returned instead of reading the unset
			' bound object.
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = false) Then
				' The check compares against ManagementClassName, which by now reflects the
				' current object's __CLASS. A path naming another class causes that path to be
				' fetched with no scope and tested by its __CLASS and __DERIVATION.
				If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				' Assigning is silently skipped for embedded instances because they have no bound
				' object to re-point.
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	'--------------------------------------------------------------------------
	' Static property to hold the WMI namespace in which the class is to be created 
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			' A shared field, so one value serves every caller in the process; GetInstances and
			' CreateInstance fall back to it whenever no scope is passed.
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	'--------------------------------------------------------------------------
	' Property to hold the WMI namespace in which the class is to be created 
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As System.Management.ManagementScope
		Get		
			' As with Path, embedded instances report no scope and ignore assignments, because
			' they have no bound object.
			If  isEmbedded = false  Then
				Return PrivateLateBoundObject.Scope
			Else
				return Nothing
			End If
		End Get
		Set		
			If  isEmbedded = false  Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property

       ' The Antecedent reference represents the domain the user account exists in.
       <DescriptionAttribute("The Antecedent reference represents the domain the user account exists in."), _
        BrowsableAttribute(True), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property GroupComponent() As System.Management.ManagementPath
           Get
               ' The reference property holds an object path as text; each read parses it into a
               ' new ManagementPath and returns Nothing when the value is null.
               If (Not (curObj("GroupComponent")) Is Nothing) Then
                   Return New System.Management.ManagementPath(curObj("GroupComponent").ToString)
               End If
               Return Nothing
           End Get
       End Property

       ' The Dependent reference represents the user accounts that exists on the domain.
       <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        BrowsableAttribute(True), _
        DescriptionAttribute("The Dependent reference represents the user accounts that exists on the domain.")> _
        Public ReadOnly Property PartComponent() As System.Management.ManagementPath
           Get
               ' Parsed the same way as GroupComponent, giving a fresh ManagementPath on every
               ' read.
               If (Not (curObj("PartComponent")) Is Nothing) Then
                   Return New System.Management.ManagementPath(curObj("PartComponent").ToString)
               End If
               Return Nothing
           End Get
       End Property

       '--------------------------------------------------------------------------
       ' Private method to validate if the WMI object is when a new object is 
       ' being created and a path or WMI object is supplied
       Private Function CheckIfProperClass(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, OptionsParam As System.Management.ObjectGetOptions) As Boolean
           ' A case-insensitive match between the path's class name and ManagementClassName
           ' decides at once, so a path such as win32_userindomain.GroupComponent="..." passes
           ' without a WMI call. Otherwise a ManagementObject is built from the same scope, path
           ' and options, and the object-based check reads its __CLASS and __DERIVATION.
           If ((path Is Nothing) = false) Then
               If _
                   (String.Compare _
                               (path.ClassName, ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                   Return true
               Else
                   Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
               End If
           Else
               ' Reached when a Nothing path is passed, which the constructors avoid by testing
               ' the path first; the Path setter forwards whatever value it is given.
               Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
           End If
       End Function
	
	'--------------------------------------------------------------------------
	' Private method to validate if the WMI object is when a new object is 
	' being created and a path or WMI object is supplied
	Private Function CheckIfProperClass(theObj As System.Management.ManagementBaseObject) As Boolean
           ' The object's own __CLASS is tested first. If that fails, __DERIVATION, its array of
           ' ancestor class names, is walked and True is returned at the first case-insensitive
           ' match. For example, a subclass passes when Win32_UserInDomain appears anywhere in
           ' that array.
           If Not (theObj Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"),String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
               Return true
		Else
			Dim parents As Array = CType(theObj("__DERIVATION"),System.Array)
			Dim i As Integer
			' A missing __DERIVATION value skips the loop and the check returns False.
			If (Not parents Is Nothing) Then
				i = 0
				Do While (i < parents.Length)
                       If _
                           (String.Compare _
                                       (CType(parents.GetValue(i),String), ManagementClassName, _
                                        true, CultureInfo.InvariantCulture) = 0) Then
                           Return true
                       End If
                       i = (i + 1)
                   Loop
               End If
           End If
           Return false
       End Function
	
	'--------------------------------------------------------------------------
	' Method to commit the changes from the WMI object to the actual managed 
	' object.
	<BrowsableAttribute(true)>  _
	Public Sub CommitObject()
		' Put writes the bound object back through WMI; for embedded instances there is no bound
		' object, so nothing happens and no error is raised.
		If (isEmbedded = false) Then
			PrivateLateBoundObject.Put()
		End If
	End Sub
	
	'----------------------------------------------------------------------------
	' Private method to construct the path when key properties are supplied as 
	' parameters to the constructor.
       Private Shared Function ConstructPath(keyGroupComponent As System.Management.ManagementPath, keyPartComponent As System.Management.ManagementPath) As String
           ' Both keys must be non-Nothing. Their text is escaped and quoted, giving for
           ' example root\CimV2:Win32_UserInDomain.GroupComponent="<group path
           ' text>",PartComponent="<part path text>".
           Dim strPath As String = "root\CimV2:Win32_UserInDomain"
           ' Backslashes are doubled before quotes are escaped; the other order would double the
           ' backslash added for each quote. Example: the text a\b"c becomes a\\b\"c, whereas the
           ' reversed order would give a\\b\\"c.
           strPath = (strPath + (".GroupComponent=""" + keyGroupComponent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
           strPath = (strPath + (",PartComponent=""" + keyPartComponent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
           Return strPath
       End Function
	
	'--------------------------------------------------------------------------
	' Returns a collection of the instances of the class
	Public Shared Function GetInstances() As UserInDomainCollection
		' Uses the class-enumeration overload with default options, which returns every instance
		' in the resolved scope.
		Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
	End Function
	
	'--------------------------------------------------------------------------
	' Returns a collection of the instances of the class
	Public Shared Function GetInstances(condition As String) As UserInDomainCollection
		' The condition-only, property-only and combined overloads all go through the WQL query
		' overload with a Nothing scope.
		Return GetInstances(CType(Nothing, System.Management.ManagementScope), condition, CType(Nothing, String()))
	End Function
	
	'--------------------------------------------------------------------------
	' Returns a collection of the instances of the class
	Public Shared Function GetInstances(selectedProperties() As String) As UserInDomainCollection
		Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, String), selectedProperties)
	End Function
	
	'--------------------------------------------------------------------------
	' Returns a collection of the instances of the class
	Public Shared Function GetInstances(condition As String,  selectedProperties() As String) As UserInDomainCollection
		Return GetInstances(CType(Nothing, System.Management.ManagementScope), condition, selectedProperties)
	End Function
	
	'--------------------------------------------------------------------------
	' Returns a collection of the instances of the class
	Public Shared Function GetInstances( mgmtScope As System.Management.ManagementScope,  enumOptions As System.Management.EnumerationOptions) As UserInDomainCollection
		' The scope is taken from the argument, then from StaticScope, then from a new scope on
		' root\CimV2; a newly built scope is not stored back into StaticScope, so each call
		' without a scope creates another one.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim mPath As System.Management.ManagementPath = New System.Management.ManagementPath
           mPath.ClassName = "Win32_UserInDomain"
           mPath.NamespacePath = "root\CimV2"
           ' Enumeration runs on the class object itself rather than through a query, so this path
           ' supports no condition and no property selection.
           Dim mClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mPath, Nothing)
		' Default options set EnsureLocatable so that each returned object carries a path usable
		' for later Put or Delete; options supplied by the caller are used exactly as given.
		If (enumOptions Is Nothing) Then
			enumOptions = New System.Management.EnumerationOptions()
			enumOptions.EnsureLocatable = true
		End If
		' The raw result set is wrapped as it is, and each element becomes a UserInDomain only
		' when it is enumerated or copied out.
		Return New UserInDomainCollection(mClass.GetInstances(enumOptions))
	End Function
	
	'--------------------------------------------------------------------------
	' Returns a collection of the instances of the class
	Public Shared Function GetInstances( mgmtScope As System.Management.ManagementScope,  condition As String) As UserInDomainCollection
		' Passes Nothing for the property list, so every property is selected.
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	'--------------------------------------------------------------------------
	' Returns a collection of the instances of the class
	Public Shared Function GetInstances( mgmtScope As System.Management.ManagementScope,  selectedProperties() As String) As UserInDomainCollection
		' Passes Nothing for the condition, so no WHERE filter is applied.
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	'--------------------------------------------------------------------------
	' Returns a collection of the instances of the class
	Public Shared Function GetInstances( mgmtScope As System.Management.ManagementScope,  condition As String,  selectedProperties() As String) As UserInDomainCollection
		' Same scope fallback as the enumeration overload: the argument, then StaticScope, then a
		' new root\CimV2 scope.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' SelectQuery turns the class name, the condition text and the property list into a WQL
		' SELECT on Win32_UserInDomain; a Nothing condition means no WHERE clause and a Nothing
		' list means all properties.
		Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_UserInDomain", condition, selectedProperties))
		' Unlike the enumeration overload, callers cannot pass options here; EnsureLocatable is
		' always set on a fresh options object.
		Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New UserInDomainCollection(ObjectSearcher.Get)
	End Function
	
	''' <summary>
	''' Creates a new, unsaved instance from the class definition in the resolved scope.
	''' ManagementClass.CreateInstance returns a ManagementObject, so the path-bound constructor
	''' wraps it, and the instance is written to WMI only when CommitObject is called.
	''' </summary>
	<BrowsableAttribute(true)>  _
	Public Shared Function CreateInstance() As UserInDomain
		Dim mScope As System.Management.ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
               mScope = New System.Management.ManagementScope()
               mScope.Path.NamespacePath = CreatedWmiNamespace
		Else
               mScope = statMgmtScope
           End If
           ' Holds only the class name; the namespace comes from the scope chosen above.
           Dim mPath As New System.Management.ManagementPath(CreatedClassName)
           Dim mClass As New System.Management.ManagementClass(mScope, mPath, Nothing)
           Return New UserInDomain(mClass.CreateInstance())
       End Function

       '--------------------------------------------------------------------------
       ' Delete the WMI object from the CIM repository 
       <BrowsableAttribute(true)> _
       Public Sub Delete()
           ' Removes the instance identified by the bound object's path.
           PrivateLateBoundObject.Delete()
       End Sub

       '--------------------------------------------------------------------------
       Public Class UserInDomainCollection
           Implements ICollection
           ''' <summary>
           ''' Holds the result set as returned; Count, IsSynchronized and CopyTo delegate to it.
           ''' </summary>
           Private ObjectCollection As System.Management.ManagementObjectCollection

           Public Sub New(objCollection As System.Management.ManagementObjectCollection)
               ObjectCollection = objCollection
           End Sub

           '------------------------------------------------------------------------
           Public ReadOnly Property Count() As Integer Implements ICollection.Count
               Get
                   Return ObjectCollection.Count
               End Get
           End Property

           '------------------------------------------------------------------------
           Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
               Get
                   Return ObjectCollection.IsSynchronized
               End Get
           End Property

           '------------------------------------------------------------------------
           Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
               Get
                   ' Returns this wrapper rather than the inner collection, so callers lock on the
                   ' wrapper object.
                   Return Me
               End Get
           End Property

           '------------------------------------------------------------------------
           Public Sub CopyTo(array As System.Array, index As Integer) Implements ICollection.CopyTo
               ObjectCollection.CopyTo(array, index)
               Dim i As Integer
               ' The loop covers exactly the Count slots that the raw copy filled, starting at
               ' index; for example, index 2 and Count 3 rewrite slots 2, 3 and 4.
               For i = index To index + ObjectCollection.Count - 1 Step 1
                   ' Each copied slot is overwritten with a UserInDomain wrapper after the raw copy. The
                   ' target array's element type must therefore hold both ManagementObject and
                   ' UserInDomain, for example Object().
                   array.SetValue(New UserInDomain(CType(array.GetValue(i), System.Management.ManagementObject)), i)
               Next i
           End Sub

           '------------------------------------------------------------------------
           Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
               ' Each call wraps a new enumerator over the inner result set, so elements come back
               ' as UserInDomain rather than ManagementObject.
               Return New UserInDomainEnumerator(ObjectCollection.GetEnumerator())
           End Function

           '------------------------------------------------------------------------
           Public Class UserInDomainEnumerator
               Implements IEnumerator
               Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

               Public Sub New(objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                   ObjectEnumerator = objEnum
               End Sub

               '--------------------------------------------------------------------
               Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                   Get
                       ' A new wrapper is built on every read of Current, so two reads at the same
                       ' position give distinct UserInDomain objects.
                       Return New UserInDomain(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                   End Get
               End Property

               '--------------------------------------------------------------------
               Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                   ' Advancing and resetting are passed straight to the inner enumerator, which
                   ' owns the position.
                   Return ObjectEnumerator.MoveNext()
               End Function

               '--------------------------------------------------------------------
               Public Sub Reset() Implements IEnumerator.Reset
                   ObjectEnumerator.Reset()
               End Sub
           End Class

       End Class

       ''' <summary>
       ''' Embedded class to represent WMI system Properties.
       ''' </summary>
       <TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))> _
       Public Class ManagementSystemProperties
           ''' <summary>
           ''' Either the bound object or the embedded object, whichever the outer constructor
           ''' passed in; every getter reads a system property from it on each access.
           ''' </summary>
           Private PrivateLateBoundObject As System.Management.ManagementBaseObject
           
           Public Sub New(ManagedObject As System.Management.ManagementBaseObject)
               PrivateLateBoundObject = ManagedObject
           End Sub
           
           <BrowsableAttribute(true)> _
           Public ReadOnly Property GENUS() As Integer
               Get
                   ' If the value is Nothing, the CType conversion yields 0 instead of failing.
                   Return CType(PrivateLateBoundObject("__GENUS"),Integer)
               End Get
           End Property
           
           <BrowsableAttribute(true)> _
           Public ReadOnly Property [CLASS]() As String
               Get
                   Return CType(PrivateLateBoundObject("__CLASS"),String)
               End Get
           End Property
           
           <BrowsableAttribute(true)> _
           Public ReadOnly Property SUPERCLASS() As String
               Get
                   Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
               End Get
           End Property
           
           <BrowsableAttribute(true)> _
           Public ReadOnly Property DYNASTY() As String
               Get
                   Return CType(PrivateLateBoundObject("__DYNASTY"),String)
               End Get
           End Property
           
           <BrowsableAttribute(true)> _
           Public ReadOnly Property RELPATH() As String
               Get
                   Return CType(PrivateLateBoundObject("__RELPATH"),String)
               End Get
           End Property
           
           <BrowsableAttribute(true)> _
           Public ReadOnly Property PROPERTY_COUNT() As Integer
               Get
                   ' Like GENUS, a Nothing value converts to 0.
                   Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
               End Get
           End Property
           
           <BrowsableAttribute(true)> _
           Public ReadOnly Property DERIVATION() As String()
               Get
                   ' Cast directly to a string array; a Nothing value gives Nothing, which the
                   ' outer class check also tolerates.
                   Return CType(PrivateLateBoundObject("__DERIVATION"),String())
               End Get
           End Property
           
           <BrowsableAttribute(true)> _
           Public ReadOnly Property SERVER() As String
               Get
                   Return CType(PrivateLateBoundObject("__SERVER"),String)
               End Get
           End Property
           
           <BrowsableAttribute(true)> _
           Public ReadOnly Property [NAMESPACE]() As String
               Get
                   Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
               End Get
           End Property
           
           <BrowsableAttribute(true)> _
           Public ReadOnly Property [PATH]() As String
               Get
                   ' Gives the path as plain text, even for embedded objects, while the outer Path
                   ' property returns a ManagementPath and Nothing for embedded objects.
                   Return CType(PrivateLateBoundObject("__PATH"),String)
               End Get
           End Property
       End Class

       '--------------------------------------------------------------------------
       ' Embedded Class WMIValueTypeConverter to assist with Nullable WMI Property 
       ' types.
       Public Class WMIValueTypeConverter
           Inherits TypeConverter
           ''' <summary>
           ''' Each override except ConvertTo forwards unchanged to this converter, which is looked
           ''' up once in the constructor from the type that was passed in.
           ''' </summary>
           Private baseConverter As System.ComponentModel.TypeConverter
           
           Public Sub New(baseType As Type)
               baseConverter = TypeDescriptor.GetConverter(baseType)
           End Sub
           
           Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, srcType As Type) As Boolean
               Return baseConverter.CanConvertFrom(context, srcType)
           End Function
           
           Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
               Return baseConverter.CanConvertTo(context, destinationType)
           End Function
           
           Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
               Return baseConverter.ConvertFrom(context, culture, value)
           End Function
           
           Public Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As IDictionary) As Object
               Return baseConverter.CreateInstance(context, dictionary)
           End Function
           
           Public Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
               Return baseConverter.GetCreateInstanceSupported(context)
           End Function
           
           Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar() As Attribute) As PropertyDescriptorCollection
               Return baseConverter.GetProperties(context, value, attributeVar)
           End Function
           
           Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
               Return baseConverter.GetPropertiesSupported(context)
           End Function
           
           Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
               Return baseConverter.GetStandardValues(context)
           End Function
           
           Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
               Return baseConverter.GetStandardValuesExclusive(context)
           End Function
           
           Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
               Return baseConverter.GetStandardValuesSupported(context)
           End Function
           
           Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
               ' When a designer context reports that the property should not be serialized for
               ' this instance, empty text is returned without calling the base converter, even if
               ' destinationType is not String; without a context the value is always converted.
               If ((Not (context) Is Nothing)  _
                           AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                   Return ""
               End If
               Return baseConverter.ConvertTo(context, culture, value, destinationType)
           End Function
       End Class
End Class
