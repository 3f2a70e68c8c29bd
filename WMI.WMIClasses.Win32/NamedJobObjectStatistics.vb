' Wraps instances of the WMI class Win32_NamedJobObjectStatistics in root\CimV2 as a typed
' component. Each wrapper holds either a ManagementObject, reached by path, by key pair or passed
' in, or an embedded ManagementBaseObject. curObj always points at whichever one is active, and
' every property read goes through it. The constructors and the Path setter run
' CheckIfProperClass, which compares the object's class name and then its ancestor chain. The
' shared GetInstances overloads and CreateInstance choose a scope from the argument, then the
' shared StaticScope, then a new root\CimV2 scope, and wrap their results in
' NamedJobObjectStatisticsCollection, whose enumerator wraps each item as it is read.
' ManagementSystemProperties exposes the double-underscore system properties, and
' WMIValueTypeConverter hands conversion to another type's converter.
Imports System.ComponentModel
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports System.ComponentModel.Design

Public Class NamedJobObjectStatistics
	Inherits System.ComponentModel.Component

       'Private variable to hold the embedded property representing the instance. 
       Private PrivateSystemProperties As ManagementSystemProperties
       ''' <summary>
       ''' Set only by the path-based and ManagementObject constructors. It stays Nothing for
       ''' embedded instances, which is why Scope, Path and CommitObject test isEmbedded before
       ''' touching it.
       ''' </summary>
       Private PrivateLateBoundObject As System.Management.ManagementObject
       ''' <summary>
       ''' Defaults to True. Only the AutoCommit property reads or writes this field.
       ''' </summary>
       Private AutoCommitProp As Boolean = True
       'Private variable to hold the embedded WMI object.
       'The embedded WMI object is used when this managed object 
       'represents an object returned as part of an
       '[EMBEDDED] reference
       Private embeddedObj As System.Management.ManagementBaseObject
       'The current WMI object used
       Private curObj As System.Management.ManagementBaseObject
       'Flag indicating if the WMI object is an embedded object
       Private isEmbedded As Boolean = False

       'The namespace that the WMI class is part of
       Private Shared CreatedWmiNamespace As String = "root\CimV2"
       'The name of the WMI class that represents the
       'schema class for the managed object
       Private Shared CreatedClassName As String = "Win32_NamedJobObjectStatistics"
       'The scope used when no scope is given
       Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

       'Constructor - Initializes the object to an unbound WMI object.
       Public Sub New()
           ' All three arguments are Nothing, so the full constructor skips the class check (path
           ' is Nothing) and builds an unbound ManagementObject with default scope and options.
           MyClass.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
       End Sub

       'Constructor - Initializes the object by key to a particular WMI object.
       Public Sub New(ByVal keyCollection As System.Management.ManagementPath, ByVal keyStats As System.Management.ManagementPath)
           ' The two key references are turned into a quoted object path by ConstructPath. A
           ' Nothing key fails there, before any WMI access.
           MyClass.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyCollection, keyStats)), CType(Nothing, System.Management.ObjectGetOptions))
       End Sub

       'Constructor - Initializes the object by key to a particular WMI object under a
       'given scope.
       Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyCollection As System.Management.ManagementPath, ByVal keyStats As System.Management.ManagementPath)
           ' Same as the key-only constructor, except the caller's scope is passed on to the bound
           ' object and to the class check.
           MyClass.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyCollection, keyStats)), CType(Nothing, System.Management.ObjectGetOptions))
       End Sub

       'Constructor - Initializes the object to a WMI object represented
       'by the specified path with the specified options that specify
       'max time out and how the object is to be retrieved.
       Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
           ' Only the three-argument constructor takes a path and an ObjectGetOptions, so the
           ' untyped Nothing still resolves to it as the scope.
           MyClass.New(Nothing, path, getOptions)
       End Sub

       'Constructor - Initializes the object to a WMI object with a given 
       'management path under the defined scope.
       Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
           MyClass.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
       End Sub

       'Constructor - Initializes the object to a WMI object represented
       'by the specified path.
       Public Sub New(ByVal path As System.Management.ManagementPath)
           MyClass.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
       End Sub

       'Constructor - Initializes the object to a specific scope and management path
       'with the specified options.
       Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)

           ' The class check runs only when a path is given. A Nothing path produces an unbound
           ' object with no validation at all.
           If (Not (path) Is Nothing) Then

               ' At this point curObj is still Nothing, so ManagementClassName inside the check
               ' falls back to CreatedClassName, "Win32_NamedJobObjectStatistics".
               If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then

                   Throw New System.ArgumentException("Class name does not match.")

               End If

           End If

           ' curObj and the system-properties wrapper both refer to this same object, so later
           ' property reads and CommitObject all act on one instance.
           PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
           PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
           curObj = PrivateLateBoundObject

       End Sub

       'Constructor - Initializes the object to a WMI object represented
       'by the specified Management Object.
       Public Sub New(ByVal theObject As System.Management.ManagementObject)

           ' Accepts an exact __CLASS match or any class whose __DERIVATION lists
           ' Win32_NamedJobObjectStatistics, so instances of derived classes are accepted too.
           If (CheckIfProperClass(theObject)) Then

               PrivateLateBoundObject = theObject
               PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
               curObj = PrivateLateBoundObject

           Else

               Throw New System.ArgumentException("Class name does not match.")

           End If

       End Sub

       'Constructor - Initializes the object to represent an embedded object
       'represented by the specified Management Base Object.
       Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)

           ' Embedded form: PrivateLateBoundObject stays Nothing and isEmbedded becomes True, so
           ' Scope and Path return Nothing and CommitObject does nothing for this instance.
           If (CheckIfProperClass(theObject)) Then

               embeddedObj = theObject
               PrivateSystemProperties = New ManagementSystemProperties(theObject)
               curObj = embeddedObj
               isEmbedded = True

           Else

               Throw New System.ArgumentException("Class name does not match.")

           End If

       End Sub

#Region " Methods "
#Region " Property Accessors "
       <BrowsableAttribute(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property OriginatingNamespace() As String
           Get
               ' Returns the fixed literal rather than the namespace the bound object actually
               ' lives in.
               Return "root\CimV2"
           End Get
       End Property

       <BrowsableAttribute(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property ManagementClassName() As String
           Get
               ' Starts from CreatedClassName and replaces it with the live __CLASS only when
               ' curObj exists and has a ClassPath; a Nothing or empty __CLASS falls back again.
               ' For a derived instance this yields the subclass name, and later checks such as
               ' the Path setter then compare against that subclass name.
               Dim strRet As String = CreatedClassName
               If (Not (curObj) Is Nothing) Then
                   If (Not (curObj.ClassPath) Is Nothing) Then
                       strRet = CType(curObj("__CLASS"), String)
                       If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                           strRet = CreatedClassName
                       End If
                   End If
               End If
               Return strRet
           End Get
       End Property

       <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property SystemProperties() As ManagementSystemProperties
           Get
               Return PrivateSystemProperties
           End Get
       End Property

       <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
           Get
               ' For embedded instances this is the embedded ManagementBaseObject; otherwise it is
               ' the bound ManagementObject.
               Return curObj
           End Get
       End Property

       <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public Property Scope() As System.Management.ManagementScope
           Get
               ' An embedded object has no scope of its own: the getter returns Nothing and the
               ' setter ignores the value without raising an error.
               If (isEmbedded = False) Then
                   Return PrivateLateBoundObject.Scope
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal value As System.Management.ManagementScope)
               If (isEmbedded = False) Then
                   PrivateLateBoundObject.Scope = value
               End If
           End Set
       End Property

       <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public Property AutoCommit() As Boolean
           Get
               Return AutoCommitProp
           End Get
           Set(ByVal value As Boolean)
               ' Only the value is stored; no member here reads it to trigger a commit.
               AutoCommitProp = value
           End Set
       End Property

       <BrowsableAttribute(True)> _
       Public Property Path() As System.Management.ManagementPath
           Get
               ' Embedded objects report no path, and assigning one to them is ignored.
               If (isEmbedded = False) Then
                   Return PrivateLateBoundObject.Path
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal value As System.Management.ManagementPath)
               If (isEmbedded = False) Then
                   ' Checked with Nothing scope and options. If the new path's class name differs
                   ' from ManagementClassName, the check binds a new ManagementObject on the
                   ' default scope to read __CLASS and __DERIVATION, which queries WMI.
                   If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                       Throw New System.ArgumentException("Class name does not match.")
                   End If
                   PrivateLateBoundObject.Path = value
               End If
           End Set
       End Property

       <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public Shared Property StaticScope() As System.Management.ManagementScope
           Get
               Return statMgmtScope
           End Get
           Set(ByVal value As System.Management.ManagementScope)
               ' Changing this affects every later static call that omits a scope, across all
               ' instances.
               statMgmtScope = value
           End Set
       End Property

       <DescriptionAttribute("This property is a reference to the instance of a job object."), BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property Collection() As System.Management.ManagementPath
           Get
               ' The stored value is turned into text and parsed into a new ManagementPath on each
               ' read, so changing the returned path does not change curObj. A missing value gives
               ' Nothing.
               If (Not (curObj("Collection")) Is Nothing) Then
                   Return New System.Management.ManagementPath(curObj("Collection").ToString)
               Else
                   Return Nothing
               End If
           End Get
       End Property

       <DescriptionAttribute("This property is a reference to the instance that contains statistical information about the job object."), BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property Stats() As System.Management.ManagementPath
           Get
               ' Same pattern as Collection: a fresh ManagementPath on each read, or Nothing when
               ' the value is absent.
               If (Not (curObj("Stats")) Is Nothing) Then
                   Return New System.Management.ManagementPath(curObj("Stats").ToString)
               Else
                   Return Nothing
               End If
           End Get
       End Property
#End Region

#Region "Private, static, shared methods"
       Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
           ' Fast path compares only the path's class name, ignoring case with the invariant
           ' culture, so "win32_namedjobobjectstatistics" matches. Otherwise it builds a
           ' ManagementObject from the same scope, path and options and lets the object overload
           ' read its system properties from WMI.
           If ((Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
               Return True
           Else
               Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
           End If
       End Function


       Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
           ' Tries an exact __CLASS match first, then scans the __DERIVATION names in order. For
           ' example, if an instance of a subclass has "Win32_NamedJobObjectStatistics" at index 0
           ' of __DERIVATION, the check returns True on the first pass. The result is False when
           ' neither matches or __DERIVATION is Nothing.
           If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
               Return True
           Else
               Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
               If ((Not (parentClasses) Is Nothing)) Then
                   Dim count As Integer = 0
                   While (count < parentClasses.Length)
                       If (String.Compare(CType(parentClasses.GetValue(count), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                           Return True
                       End If
                       count = (count + 1)
                   End While
               End If
           End If
           Return False
       End Function


       <BrowsableAttribute(True)> _
       Public Sub CommitObject()
           ' Put writes the bound object back to WMI. Embedded instances have nothing bound, so
           ' the call does nothing for them.
           If (isEmbedded = False) Then
               PrivateLateBoundObject.Put()
           End If
       End Sub

       ''' <summary>
       ''' Builds a WMI object path from the two key references, inserted as their ToString text
       ''' in double quotes, with backslashes and quotes escaped. For example, keys A and B give
       ''' root\CimV2:Win32_NamedJobObjectStatistics.Collection="A",Stats="B". A Nothing key throws
       ''' NullReferenceException.
       ''' </summary>
       Private Shared Function ConstructPath(ByVal keyCollection As System.Management.ManagementPath, ByVal keyStats As System.Management.ManagementPath) As String
           Dim strPath As System.String = "root\CimV2:Win32_NamedJobObjectStatistics"
           ' Backslashes are escaped before quotes so the backslash added in front of each quote
           ' is not doubled again. Key text a"b becomes a\"b; in the reverse order it would become
           ' a\\"b.
           strPath = String.Concat(strPath, String.Concat(".Collection=", String.Concat("""", keyCollection.ToString.Replace("\", "\\").Replace("""", "\"""), """")))
           strPath = String.Concat(strPath, String.Concat(",Stats=", String.Concat("""", keyStats.ToString.Replace("\", "\\").Replace("""", "\"""), """")))
           Return strPath
       End Function


       Public Shared Function GetInstances() As NamedJobObjectStatisticsCollection
           ' With no scope and no options this takes the class-enumeration overload and returns
           ' every instance, unfiltered.
           Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
       End Function


       ''' <summary>
       ''' A condition alone goes to the query-based overload, with the scope resolved there and all
       ''' properties selected.
       ''' </summary>
       Public Shared Function GetInstances(ByVal condition As String) As NamedJobObjectStatisticsCollection
           Return GetInstances(Nothing, condition, Nothing)
       End Function

       Public Shared Function GetInstances(ByVal selectedProperties() As String) As NamedJobObjectStatisticsCollection
           ' A property list alone also goes through the query-based overload, with no WHERE
           ' filter.
           Return GetInstances(Nothing, Nothing, selectedProperties)
       End Function

       Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As NamedJobObjectStatisticsCollection
           Return GetInstances(Nothing, condition, selectedProperties)
       End Function

       Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As NamedJobObjectStatisticsCollection
           ' Scope precedence: the argument wins, then StaticScope, and otherwise a new scope on
           ' root\CimV2.
           If (mgmtScope Is Nothing) Then
               If (statMgmtScope Is Nothing) Then
                   mgmtScope = New System.Management.ManagementScope
                   mgmtScope.Path.NamespacePath = "root\CimV2"
               Else
                   mgmtScope = statMgmtScope
               End If
           End If
           Dim ClassObj As System.Management.ManagementClass
           Dim ClassPath As System.Management.ManagementPath = New System.Management.ManagementPath
           ClassPath.ClassName = "Win32_NamedJobObjectStatistics"
           ClassPath.NamespacePath = "root\CimV2"
           ' The class path names the namespace explicitly, and the ManagementClass combines it
           ' with the resolved scope to enumerate instances.
           ClassObj = New System.Management.ManagementClass(mgmtScope, ClassPath, Nothing)
           If (enumOptions Is Nothing) Then
               ' Default options set EnsureLocatable so returned objects carry enough path data
               ' for later Path, Put or Delete calls on the wrapped items. Caller-supplied options
               ' are used exactly as given.
               enumOptions = New System.Management.EnumerationOptions
               enumOptions.EnsureLocatable = True
           End If

           Return New NamedJobObjectStatisticsCollection(ClassObj.GetInstances(enumOptions))

       End Function

       Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As NamedJobObjectStatisticsCollection
           Return GetInstances(mgmtScope, condition, Nothing)
       End Function

       Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As NamedJobObjectStatisticsCollection
           Return GetInstances(mgmtScope, Nothing, selectedProperties)
       End Function

       Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As NamedJobObjectStatisticsCollection
           If (mgmtScope Is Nothing) Then
               If (statMgmtScope Is Nothing) Then
                   mgmtScope = New System.Management.ManagementScope
                   mgmtScope.Path.NamespacePath = "root\CimV2"
               Else
                   mgmtScope = statMgmtScope
               End If
           End If
           ' A Nothing condition leaves the query without a filter, and a Nothing property list
           ' selects all properties.
           Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_NamedJobObjectStatistics", condition, selectedProperties))
           ' Unlike the class-based overload, this one always builds its own options, so callers
           ' cannot pass enumeration settings here.
           Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
           enumOptions.EnsureLocatable = True
           ObjectSearcher.Options = enumOptions
           Return New NamedJobObjectStatisticsCollection(ObjectSearcher.Get)
       End Function

       <BrowsableAttribute(True)> _
       Public Shared Function CreateInstance() As NamedJobObjectStatistics
           Dim mgmtScope As System.Management.ManagementScope = Nothing
           ' Takes no scope argument: StaticScope is used when set, otherwise a new scope on
           ' CreatedWmiNamespace.
           If (statMgmtScope Is Nothing) Then
               mgmtScope = New System.Management.ManagementScope()
               mgmtScope.Path.NamespacePath = CreatedWmiNamespace
           Else
               mgmtScope = statMgmtScope
           End If
           Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
           Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
           ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
           ' constructor is chosen and its class check matches on __CLASS. Nothing is stored in
           ' WMI until CommitObject calls Put.
           Return New NamedJobObjectStatistics(tmpMgmtClass.CreateInstance)
       End Function
#End Region


       <BrowsableAttribute(True)> _
       Public Sub Delete()
           ' Removes the instance in WMI through PrivateLateBoundObject, the object set by the
           ' path-based and ManagementObject constructors.
           PrivateLateBoundObject.Delete()
       End Sub

#End Region

       ' Enumerator implementation for enumerating instances of the class.
       Public Class NamedJobObjectStatisticsCollection
           Implements ICollection

           ''' <summary>
           ''' The raw result of a query or class enumeration. Count, IsSynchronized, CopyTo and
           ''' enumeration all forward to it.
           ''' </summary>
           Private ObjectCollection As System.Management.ManagementObjectCollection

           Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
               ObjectCollection = objCollection
           End Sub

           ReadOnly Property Count() As Integer Implements ICollection.Count
               Get
                   Return ObjectCollection.Count
               End Get
           End Property

           ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
               Get
                   Return ObjectCollection.IsSynchronized
               End Get
           End Property

           ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
               Get
                   ' Returns this wrapper rather than the inner collection's SyncRoot, so locking
                   ' on it does not coordinate with code that locks the ManagementObjectCollection
                   ' directly.
                   Return Me
               End Get
           End Property

           Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
               ' The loop that follows assumes this call filled exactly Count slots starting at
               ' index. For example, index 2 and Count 3 rewrap slots 2 to 4. The array's element
               ' type must also accept NamedJobObjectStatistics, as an Object array does.
               ObjectCollection.CopyTo(array, index)
               Dim nCtr As Integer
               ' The raw objects are copied into the array first, then each copied slot is replaced
               ' by a wrapper around the object it holds, so callers receive NamedJobObjectStatistics
               ' items rather than ManagementObject items.
               For nCtr = index To index + ObjectCollection.Count - 1
                   array.SetValue(New NamedJobObjectStatistics(CType(array.GetValue(nCtr), System.Management.ManagementObject)), nCtr)
               Next
           End Sub

           Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
               ' Wraps the inner enumerator so each item is converted only when Current is read.
               Return New NamedJobObjectStatisticsCollection.NamedJobObjectStatisticsEnumerator(ObjectCollection.GetEnumerator)
           End Function

           Public Class NamedJobObjectStatisticsEnumerator
               Implements IEnumerator

               Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

               Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                   ObjectEnumerator = objEnum
               End Sub

               ReadOnly Property Current() As Object Implements IEnumerator.Current
                   Get
                       ' Builds a new wrapper on every read, so reading Current twice gives two
                       ' distinct NamedJobObjectStatistics objects around the same
                       ' ManagementObject.
                       Return New NamedJobObjectStatistics(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                   End Get
               End Property

               Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                   ' Position is kept only by the inner enumerator; MoveNext and Reset simply
                   ' forward to it.
                   Return ObjectEnumerator.MoveNext
               End Function

               Public Sub Reset() Implements IEnumerator.Reset
                   ObjectEnumerator.Reset()
               End Sub

           End Class

       End Class

	''' <summary>
	''' Passes every TypeConverter member to the converter TypeDescriptor finds for the given base
	''' type. ConvertTo is the only member with extra logic of its own.
	''' </summary>
	Public class WMIValueTypeConverter 
           
		Inherits TypeConverter

		Private baseConverter As TypeConverter

		Public Sub New(ByVal baseType As Type)
			
			MyBase.New()
			' Fixed at construction; all later calls use this one converter.
			baseConverter = TypeDescriptor.GetConverter(baseType)

		End Sub
		Public Overloads  Overrides  Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
		 
			Return baseConverter.CanConvertFrom(context,srcType)
 
		End Function 'CanConvertFrom 
		
		Public Overloads  Overrides  Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
		 
			Return baseConverter.CanConvertTo(context, destinationType)
 
		End Function 'CanConvertTo 
		 

		Public Overloads  Overrides  Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
		 
			Return baseConverter.ConvertFrom(context,culture,value)
 
		End Function 'ConvertFrom 
		 

		Public Overloads  Overrides  Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
		 
			Return baseConverter.CreateInstance(context, dictionary)
 
		End Function 'CreateInstance 
		 

		Public Overloads  Overrides  Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
		 
			Return baseConverter.GetCreateInstanceSupported(context)
 
		End Function 'GetCreateInstanceSupported 
		 

		Public Overloads  Overrides  Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
		
			Return baseConverter.GetProperties(context,value,attributeVar)
 
		End Function 'GetProperties 
		 

		Public Overloads  Overrides  Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
		 
			Return baseConverter.GetPropertiesSupported(context)
 
		End Function 'GetPropertiesSupported 
		 

		Public Overloads  Overrides  Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
		 
			Return baseConverter.GetStandardValues(context)
 
		End Function 'GetStandardValues 
		 

		Public Overloads  Overrides  Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
		 
			Return baseConverter.GetStandardValuesExclusive(context)
 
		End Function 'GetStandardValuesExclusive 
		  

		Public Overloads  Overrides  Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
		 
			Return baseConverter.GetStandardValuesSupported(context)
 
		End Function 'GetStandardValuesSupported 
		    
		Public Overloads  Overrides  Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
		
			' With a context whose property descriptor reports that the value need not be
			' persisted for this instance, the converter returns an empty string instead of
			' converting. With a Nothing context it always hands the call to the base converter.
			If Not (context Is Nothing) AndAlso context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false Then

				Return ""

			End If

			Return baseConverter.ConvertTo(context,culture,value,destinationType)

		End Function 'ConvertTo 

	End Class  'WMIValueTypeConverter 

	''' <summary>
	''' ExpandableObjectConverter lets a property grid expand this object into the system properties
	''' below. Each one reads the matching double-underscore property on every access, without
	''' caching.
	''' </summary>
	<TypeConverter(GetType(ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties 
	
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject

		Public Sub New ( ManagedObject As System.Management.ManagementBaseObject)
    
			MyBase.New()
			' Keeps the same reference the owner holds, so the values reflect that object's
			' current state.
			PrivateLateBoundObject = ManagedObject

		End Sub

		<BrowsableAttribute(True)> _
		Public ReadOnly Property GENUS As Integer
	
			Get
				
				' CType turns a Nothing value into 0 rather than raising an error; the same holds
				' for PROPERTY_COUNT.
				return  CType(PrivateLateBoundObject("__GENUS"),Integer)

			End Get
       
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property [CLASS] As String
	
			Get
			    
				Return  CType(PrivateLateBoundObject("__CLASS"),String)

			End Get
       
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property SUPERCLASS As String
	
			Get
			    
				Return  CType(PrivateLateBoundObject("__SUPERCLASS"),String)

			End Get
       
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property DYNASTY As String
	
			Get
			    
				Return  CType(PrivateLateBoundObject("__DYNASTY"),String)

			End Get
       
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property RELPATH As String
	
			Get
			    
				Return  CType(PrivateLateBoundObject("__RELPATH"),String)

			End Get
       
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property PROPERTY_COUNT As Integer
	
			Get
				
				return  CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)

			End Get
       
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property DERIVATION As String()
	
			Get
				
				' The same ancestor list that CheckIfProperClass scans as a System.Array, returned
				' here typed as a String array.
				return  CType(PrivateLateBoundObject("__DERIVATION"), String())

			End Get
       
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property SERVER As String
	
			Get
			    
				Return  CType(PrivateLateBoundObject("__SERVER"),String)

			End Get
       
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property [NAMESPACE] As String
	
			Get
			    
				Return  CType(PrivateLateBoundObject("__NAMESPACE"),String)

			End Get
       
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property PATH As String
	
			Get
			    
				' Returns the raw __PATH text, unlike the owner's Path property, which returns a
				' ManagementPath and Nothing for embedded objects.
				Return  CType(PrivateLateBoundObject("__PATH"),String)

			End Get
       
		End Property
	End Class

End Class
