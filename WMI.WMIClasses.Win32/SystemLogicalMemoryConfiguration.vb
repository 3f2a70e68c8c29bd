' Wraps one instance of the WMI class Win32_SystemLogicalMemoryConfiguration in the root\CimV2
' namespace as a designer-friendly component. Each constructor binds either a live
' ManagementObject, which can be re-scoped, re-pathed, committed with Put and deleted, or an
' embedded ManagementBaseObject, which can only be read. Before binding, the constructor checks
' that the object's class, or one of its ancestors, matches the expected name. Reads go through
' curObj, whichever object was bound. The shared GetInstances and CreateInstance methods resolve a
' scope from the argument, then the shared StaticScope, then a new root\CimV2 scope. The nested
' collection and enumerator turn each returned ManagementObject into a wrapper when it is read.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

Public Class SystemLogicalMemoryConfiguration
	Inherits System.ComponentModel.Component
	
	''' <summary>
	''' Built by every constructor over the same object that curObj holds, so the system properties
	''' (__CLASS, __PATH and so on) always describe the bound object.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	
	' Private property to hold the WMI namespace in which the class resides.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	' Private property to hold the name of WMI class which created this class.
	Private Shared CreatedClassName As String = "Win32_SystemLogicalMemoryConfiguration"
	
	' Private member variable to hold the ManagementScope which is used by the various methods.
	Private Shared statMgmtScope As ManagementScope = Nothing
	
	' Private variable to hold the late-bound WMI object.
	Private PrivateLateBoundObject As ManagementObject
	
	' Flag to indicate if changes are committed automatically.
	Private AutoCommitProp As Boolean
	
	' Private variable to hold the embedded property representing the WMI object.
	Private embeddedObj As ManagementBaseObject
	
	' The current WMI object used
	Private curObj As ManagementBaseObject
	
	' Flag to indicate if the instance is an embedded object.
	Private isEmbedded As Boolean = False
	
    ' Below are different overloads of constructors to initialize an instance of the class
	' with a WMI object.		
	
    Public Sub New()
		' The path is Nothing, so the class check is skipped and an unbound ManagementObject with
		' no path is created.
		Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
		' ConstructPath calls ToString on both references, so passing Nothing for either key
		' raises an exception before any WMI call is made.
		Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
		Me.New(mgmtScope, New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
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
    ''' curObj is still Nothing during the class check, so ManagementClassName yields the fixed name
    ''' Win32_SystemLogicalMemoryConfiguration for the comparison.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New()	
		AutoCommitProp = true
		' A Nothing path skips validation; a path naming another class is accepted only if the
		' object it points to derives from this class.
		If ((Not path Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
			Throw New ArgumentException("Class name does not match.")
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Unlike the path constructor, there is no Nothing shortcut here; the object itself must pass
    ''' the class check.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
    	MyBase.New()	
		AutoCommitProp = true
		If CheckIfProperClass(theObject) = true Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject	
		Else
			Throw New ArgumentException("Class name does not match.")
		End If		
    End Sub
    
    ''' <summary>
    ''' For embedded objects PrivateLateBoundObject is left Nothing. Scope and Path then return
    ''' Nothing, their setters do nothing, and CommitObject skips Put.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
    	MyBase.New()	
		AutoCommitProp = true
		If CheckIfProperClass(theObject) = true Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = true
		Else
			Throw New ArgumentException("Class name does not match.")
		End If		
    End Sub
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)> _
    Public ReadOnly Property OriginatingNamespace() As String
		Get
			' Returns the constant namespace without consulting the bound object, so it stays the
			' same even when a custom scope points elsewhere.
			OriginatingNamespace = "root\CimV2"				
		End Get    
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)> _
    Public ReadOnly Property ManagementClassName() As String
		Get
			' Prefers the object's own __CLASS, so an instance of a derived class reports the
			' derived name. It falls back to the fixed name when there is no object, no class
			' path, or an empty class value.
			Dim strRet As String = CreatedClassName
			If (Not curObj Is Nothing) Then
				If (Not curObj.ClassPath Is Nothing) Then
					strRet = CType(curObj("__CLASS"),String)
					If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			ManagementClassName = strRet				
		End Get    
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			SystemProperties = PrivateSystemProperties				
		End Get    
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(false)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			' Exposes curObj, which is either the live ManagementObject or the embedded base
			' object, depending on the constructor used.
			LateBoundObject = curObj				
		End Get    
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)> _
    Public Property Scope() As ManagementScope
		Get
			' Reading or setting the scope acts on the live object only; the embedded case has no
			' scope of its own.
			if (isEmbedded = false) then
				Scope = PrivateLateBoundObject.Scope
			else
				Scope = Nothing
			end if
		End Get
		Set
			if (isEmbedded = false) then
				PrivateLateBoundObject.Scope = value
			end if
		End Set
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(false)> _
    Public Property AutoCommit() As Boolean
		Get
			AutoCommit = AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
    End Property
    
    <BrowsableAttribute(true)> _
    Public Property Path() As ManagementPath
		Get
			If (isEmbedded = false) Then
				Path = PrivateLateBoundObject.Path
			Else
				Path = Nothing
			End If
		End Get
		Set
			if (isEmbedded = false) then
				' Validates with a Nothing scope and options. If the new path names a different
				' class, the check binds a fresh object and reads its __CLASS and __DERIVATION.
				if (CheckIfProperClass(Nothing, value, Nothing) <> true) then
					Throw New ArgumentException("Class name does not match.")
				end if
				PrivateLateBoundObject.Path = value
			end if
		End Set
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)> _
    Public Shared Property StaticScope() As ManagementScope
		Get
			' Shared by every instance and by the shared GetInstances and CreateInstance methods,
			' which use it whenever the caller passes no scope.
			StaticScope = statMgmtScope
		End Get
		Set
			statMgmtScope = value
		end set
    End Property
    
    <BrowsableAttribute(true), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("The Element reference represents the Win32_ComputerSystem containing the prope" & _
        "rties of the computer system where the logical memory configuration resides.  " & _
        Chr(10) & "This property has been deprecated in favor of " & _
        "the corresponding property in the Win32_OperatingSystem class.")> _
    Public ReadOnly Property Element() As ManagementPath
		Get
			' The reference is stored as an object path string and is parsed into a ManagementPath
			' on each read; a null property gives Nothing rather than an empty path.
			if (Not (curObj("Element")) is nothing) then
                     Element = new ManagementPath(curObj("Element").ToString())
			else
				Element = Nothing
			End If		
		End Get
    End Property
    
    <BrowsableAttribute(true), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("The Setting reference represents the Win32_LogicalMemoryConfiguration cont" & _
        "aining the logical memory configuration that exists on the computer system.  " & _
        Chr(10) & "This property has been deprecated in favor of the corresponding prope" & _
        "rty in the Win32_OperatingSystem class.")> _
    Public ReadOnly Property Setting() As ManagementPath
		Get
			' Same pattern as Element: the stored reference string is re-parsed on every call.
			if (Not (curObj("Setting")) is nothing) then
                     Setting = new ManagementPath(curObj("Setting").ToString())
			else
				Setting = Nothing
			End If		                    
		End Get
    End Property
    
    ' Private helper function to compare the property constructed by the key properties
    ' with the current cimclass name.
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' A quick name comparison avoids contacting WMI when the path already names the expected
		' class.
		If (Not path Is Nothing) Then
			if (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) then
				return true
			end if
		End If		
		' Otherwise a ManagementObject is built from the path. Reading its __CLASS in the overload
		' below makes it load from WMI, so an unreachable or missing object fails here.
		return CheckIfProperClass(new ManagementObject(mgmtScope, path, OptionsParam))
    End Function
    
    ' Private helper function to compare the property constructed by the key properties
    ' with the current cimclass name.
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		' The comparison ignores case under the invariant culture, so
		' win32_systemlogicalmemoryconfiguration matches the expected name.
		If ((Not theObj Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			return true
		else
			'Check for the derivation hierarchy to see if the classes derive from the specified class.
			Dim arrDerivation As Array = CType(theObj("__DERIVATION"), Array)
			If (Not arrDerivation Is Nothing) Then
				Dim i As Integer = 0
				' Stops at the first ancestor that matches; an empty or absent derivation list
				' falls through to False.
				For i = 0 To arrDerivation.Length - 1
					If (String.Compare(CType(arrDerivation.GetValue(i), String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
				Next i
			End If				
		end if
		return false
    End Function
    
    <BrowsableAttribute(true)> _
    Public Sub CommitObject()
		if (isEmbedded = false) then
			' Put writes the current property values of the live object back to WMI; embedded
			' objects have no target to write to.
			PrivateLateBoundObject.Put()
		End if
    End Sub
    
    'ConstructPath is a private method that constructs a path based on the key properties of this WMI class.
    'This path will be used when the object is initialized based on a path.
    Private Shared Function ConstructPath(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath) As String
		' Builds a key path from the two references, each quoted with backslashes and quotes
		' escaped. For example, Element A and Setting B give
		' root\CimV2:Win32_SystemLogicalMemoryConfiguration.Element="A",Setting="B". Both keys must
		' be non-null because ToString is called on each.
		Dim strPath As String = "root\CimV2:Win32_SystemLogicalMemoryConfiguration"
        strPath = String.Concat(strPath, ".Element=" + QuoteKeyValue(keyElement.ToString()))
        strPath = String.Concat(strPath, ",Setting=" + QuoteKeyValue(keySetting.ToString()))
		Return strPath
    End Function
    
    ' Quotes a key value for an object path, escaping backslashes and double quotes.
    Private Shared Function QuoteKeyValue(ByVal value As String) As String
		' For example, a\b"c becomes "a\\b\"c", so a backslash or quote inside a reference cannot
		' end the key value early.
		Return """" & value.Replace("\", "\\").Replace("""", "\""") & """"
    End Function
    
    Public Shared Function GetInstances() As SystemLogicalMemoryConfigurationCollection
		' The parameterless form resolves its scope like the others and enumerates every instance
		' with default options.
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function 
    
    Public Shared Function GetInstances(ByVal condition As String) As SystemLogicalMemoryConfigurationCollection
		' Routes to the three-argument overload, so the condition is applied as a query rather
		' than through class enumeration.
		Return GetInstances(Nothing, condition, Nothing)
    End Function 
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As SystemLogicalMemoryConfigurationCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function 
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemLogicalMemoryConfigurationCollection
		Return GetInstances(Nothing, condition, selectedProperties)
    End Function 
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SystemLogicalMemoryConfigurationCollection
		' Scope resolution order is the explicit argument, then StaticScope, then a new scope set
		' to root\CimV2.
		if (mgmtScope is Nothing) then
			if (statMgmtScope Is Nothing) then
				mgmtScope = new ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			else
				mgmtScope = statMgmtScope
			end if
		End If
		Dim pathObj As ManagementPath = New ManagementPath()
		pathObj.ClassName = "Win32_SystemLogicalMemoryConfiguration"
		pathObj.NamespacePath = "root\CimV2"
		' Enumerates through the class definition rather than a query. A caller-supplied
		' EnumerationOptions object is used as given, and EnsureLocatable is set only on the
		' default options.
		Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
		if (enumOptions Is Nothing) then
			enumOptions = new EnumerationOptions()
			enumOptions.EnsureLocatable = true
		end if
		Return New SystemLogicalMemoryConfigurationCollection(clsObject.GetInstances(enumOptions))
    End Function 
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SystemLogicalMemoryConfigurationCollection
		Return GetInstances(mgmtScope, condition, Nothing)
    End Function 
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SystemLogicalMemoryConfigurationCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function 
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemLogicalMemoryConfigurationCollection
		If (mgmtScope is Nothing) Then
			if (statMgmtScope Is Nothing) then
				mgmtScope = new ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			else
				mgmtScope = statMgmtScope
			end if
		End If
		' The condition becomes the WHERE clause and selectedProperties the column list of a
		' SELECT over this class.
		Dim objectSearcher As ManagementObjectSearcher = new ManagementObjectSearcher(mgmtScope, new SelectQuery("Win32_SystemLogicalMemoryConfiguration", condition, selectedProperties))
		Dim enumOptions As EnumerationOptions = new EnumerationOptions()
		' EnsureLocatable is set on every search from this overload, so each returned object
		' carries a path that can be used to locate it again.
		enumOptions.EnsureLocatable = true
		objectSearcher.Options = enumOptions
		Return New SystemLogicalMemoryConfigurationCollection(objectSearcher.Get())
    End Function 
    
    <BrowsableAttribute(true)> _
    Public Shared Function CreateInstance() As SystemLogicalMemoryConfiguration
		Dim mgmtScope As ManagementScope = Nothing 
		if (statMgmtScope Is Nothing) then
			mgmtScope = new ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		else
			mgmtScope = statMgmtScope
		End if
		' A new instance is spawned from the class definition and exists only in memory until
		' CommitObject calls Put.
		Dim mgmtPath As ManagementPath = new ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As ManagementClass = new ManagementClass(mgmtScope, mgmtPath, Nothing)
		' ManagementClass.CreateInstance returns a ManagementObject, so this uses the live-object
		' constructor, and the class check sees the expected __CLASS.
		Return new SystemLogicalMemoryConfiguration(tmpMgmtClass.CreateInstance())
    End Function
    
    <BrowsableAttribute(true)> _
    Public Sub Delete()
		' Removes the WMI instance the live object points to; the wrapper keeps its path
		' afterwards.
		PrivateLateBoundObject.Delete()	
    End Sub
    
    ''' <summary>
    ''' Keeps the raw ManagementObjectCollection and creates wrappers only when items are copied out
    ''' or enumerated.
    ''' </summary>
    Public Class SystemLogicalMemoryConfigurationCollection
		Implements ICollection		
		
		Private ObjectCollection As ManagementObjectCollection	
		
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			ObjectCollection = objCollection
		End Sub		
		
		Public ReadOnly Property Count As Integer Implements ICollection.Count
			Get
				Return ObjectCollection.Count
			End Get
		End Property
		
		Public ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized 
			Get
				Return ObjectCollection.IsSynchronized
			End Get
		End Property
		
		Public ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
			Get
				' Returns the wrapper itself rather than the inner collection's sync root, so
				' callers locking on it do not lock the underlying collection.
				Return Me							
			End Get
		End Property
		
		Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
			ObjectCollection.CopyTo(array, index)
			Dim i As Integer 
			' ObjectCollection.CopyTo first fills the array with raw ManagementObject values, then
			' each copied slot is replaced by a wrapper. The array must therefore accept both types, for
			' example Object().
			For i = index To index + ObjectCollection.Count - 1 Step 1
				array.SetValue(New SystemLogicalMemoryConfiguration(CType(array.GetValue(i),ManagementObject)), i)
			Next i		
		End Sub
		
		Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator			
			' Hands the underlying enumerator to a wrapper enumerator, which converts each item as
			' it is read.
			Return New SystemLogicalMemoryConfigurationEnumerator(ObjectCollection.GetEnumerator())
		End Function
		
		Public Class SystemLogicalMemoryConfigurationEnumerator
			Implements IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current As Object Implements IEnumerator.Current
				Get
					' Builds a new wrapper on every read of Current, so two reads at the same
					' position give distinct wrapper objects over the same ManagementObject.
					return New SystemLogicalMemoryConfiguration(CType(ObjectEnumerator.Current,ManagementObject))							
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				' Movement and reset are delegated unchanged, so the position always matches the
				' underlying enumerator.
				Return ObjectEnumerator.MoveNext()
			End Function
			
			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset()
			End Sub
		End Class
    End Class
    
    ' TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		''' <summary>
		''' The converter for the underlying value type; every override except ConvertTo forwards to
		''' it unchanged.
		''' </summary>
		Private baseConverter As TypeConverter
		
		Public Sub New(ByVal baseType As Type)
			' TypeDescriptor.GetConverter looks up the registered converter for the given type,
			' for example the Int32 converter for Integer.
			Me.baseConverter = TypeDescriptor.GetConverter(baseType)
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
			If (Not context Is Nothing) Then
				' When the property descriptor reports that the value should not be serialized, an
				' empty string is shown instead of the base conversion, so an unset value displays
				' as blank rather than as a default number.
				If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then 
					Return ""
				End If 
			End If
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function 
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand this object to show its individual
    ''' system properties.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
		
		''' <summary>
		''' Holds whichever object the owning wrapper bound, live or embedded, and reads system
		''' properties from it on each access.
		''' </summary>
		Private PrivateLateBoundObject As ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			MyBase.New()
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property GENUS() As Integer
			Get
				' Converting a null value with CType to Integer yields 0, so a missing __GENUS
				' reads as 0 instead of failing.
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
				' As with GENUS, a null __PROPERTY_COUNT becomes 0 through the CType conversion.
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' __DERIVATION holds the ancestor class names, starting with the immediate parent;
				' the same list drives the subclass check in CheckIfProperClass.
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
		Public ReadOnly Property PATH() As String
			Get
				' __PATH is the full object path, including server and namespace, while RELPATH
				' holds only the class and key part.
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
    End Class
    
End Class
