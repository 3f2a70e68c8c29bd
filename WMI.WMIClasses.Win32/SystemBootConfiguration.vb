Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

'''<summary>
'''The Win32_SystemBootConfiguration WMI class represents the association between Win32_ComputerSystem and various boot configurations.
'''</summary>
Public Class SystemBootConfiguration
	Inherits System.ComponentModel.Component
	'Private property to hold the WMI namespace in which the class resides.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"

	'Private property to hold the name of WMI class which created this class.
	Private Shared CreatedClassName As String = "Win32_SystemBootConfiguration"
	
	'Private member variable to hold the ManagementScope which is used by the various methods.
	Private Shared statMgmtScope As ManagementScope = Nothing
	
	Private PrivateSystemProperties As ManagementSystemProperties

	'Underlying lateBound WMI object
	Private PrivateLateBoundObject As ManagementObject

		'Member variable to store the 'automatic commit' behavior for the class.
	Private AutoCommitProp As Boolean = True

	'Private variable to hold the embedded property representing the instance.
	Private embeddedObj As ManagementBaseObject
	
	'The current WMI object used
	Private curObj As ManagementBaseObject
	
	'Flag to indicate if the instance is an embedded object.
	Private isEmbedded As Boolean = False

	'Below are different overloads of constructors to initialize an instance of the class with a WMI object.
	Public Sub New()
		' With no path the class check is skipped and the wrapper holds an unbound
		' ManagementObject until Path is set.
		Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
	End Sub

	Public Sub New(keyElement As ManagementPath, keySetting As ManagementPath)
		' ConstructPath calls ToString on both keys, so neither may be Nothing. Both keys are
		' needed because together they identify one association instance.
		Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
	End Sub

	Public Sub New(mgmtScope As ManagementScope, keyElement As ManagementPath, keySetting As ManagementPath)
		Me.New(mgmtScope, New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
	End Sub

	Public Sub New(path As ManagementPath, getOptions As ObjectGetOptions)
		Me.New(CType(Nothing, ManagementScope), path, getOptions)
	End Sub
	
	Public Sub New(mgmtScope As ManagementScope, path As ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub

	Public Sub New(path As ManagementPath)
		Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub

	Public Sub New(mgmtScope As ManagementScope, path As ManagementPath, getOptions As ObjectGetOptions)
		MyBase.New()
		' The class check runs before curObj is set, so ManagementClassName falls back to
		' CreatedClassName here. A path naming another class is not rejected outright:
		' CheckIfProperClass then loads the object to inspect its class and derivation.
		If (path IsNot Nothing) AndAlso Not CheckIfProperClass(mgmtScope, path, getOptions) Then
			Throw New ArgumentException("Class name does not match.")
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		' curObj and PrivateLateBoundObject refer to the same object; Element, Setting and
		' ManagementClassName read through curObj.
		curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' A ManagementObject argument binds to this overload rather than the ManagementBaseObject one,
    ''' so the wrapper stays non-embedded and supports Scope, Path, CommitObject and Delete.
    ''' </summary>
    Public Sub New(theObject As ManagementObject)
		MyBase.New()
		If CheckIfProperClass(theObject) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		    curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
    End Sub

	''' <summary>
	''' Embedded wrapper: PrivateLateBoundObject stays Nothing, so Scope and Path return Nothing,
	''' their setters are ignored, and CommitObject does nothing.
	''' </summary>
	Public Sub New(theObject As ManagementBaseObject)
		MyBase.New()
		If CheckIfProperClass(theObject) Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = True
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
    End Sub

	'Property returns the namespace of the WMI class.
	<BrowsableAttribute(true)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' Fixed literal. CreatedWmiNamespace, ConstructPath and GetInstances repeat the same
			' namespace, so changing it means changing all of them.
			Return "root\CimV2"
		End Get
	End Property
	
	'Property returns the class name of the WMI class.
	<BrowsableAttribute(true)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
			Dim strRet As String = CreatedClassName
			If curObj IsNot Nothing Then
				If curObj.ClassPath IsNot Nothing Then
					' Prefer the live object's __CLASS so a derived instance reports its own class
					' name; fall back to the fixed name when it is missing.
					strRet = CStr(curObj("__CLASS"))
					If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property

	'Property that returns the system properties object needed to return system related information.
	<BrowsableAttribute(true)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property

	'Property returns the underlying lateBound object.
	<BrowsableAttribute(False)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	'Property to indicate the namespace of the instance.
	<BrowsableAttribute(True)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Property Scope() As ManagementScope
		Get
			If Not isEmbedded Then
				' PrivateLateBoundObject is always set when the wrapper is not embedded, so no
				' null check is needed in this branch.
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			If Not isEmbedded Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property

	'Property that indicates if the object is committed immediately after setting the value
	<BrowsableAttribute(False)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	'Property returns the path of the WMI object.
	<BrowsableAttribute(true)> _
	Public Property Path() As ManagementPath
		Get
			If Not isEmbedded Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If Not isEmbedded Then
				' Rejected before assignment, so the old path stays in place when the new one
				' names another class.
				If Not CheckIfProperClass(Nothing, value, Nothing) Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property 

	'Static property to hold the namespace of the class
	<BrowsableAttribute(true)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Shared Property StaticScope() As ManagementScope
		Get
			' Shared by every instance. GetInstances and CreateInstance use it when no scope is
			' passed; the constructors never read it.
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property

	'Property returns the value of element from the underlying WMI object.
	<Description("The Element reference represents the computer system using the boot configuration.")> _
	<BrowsableAttribute(true)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Element() As ManagementPath
		Get
			' Reference properties arrive as path strings. The result is Nothing when the value is
			' unset, for example on a new instance from CreateInstance or when Element was left
			' out of selectedProperties.
			If curObj("Element") IsNot Nothing Then
				Return new ManagementPath(curObj("Element").ToString())
			Else
				Return Nothing
			End If
		End Get
	End Property

	'Property returns the value of setting from the underlying WMI object.
	<Description("The Setting reference represents a boot configuration for the computer system.")> _
	<BrowsableAttribute(true)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Setting() As ManagementPath
		Get
			If curObj("Setting") IsNot Nothing Then
				Return new ManagementPath(curObj("Setting").ToString())
			Else
				Return Nothing
			End If
		End Get
	End Property

	Private Function CheckIfProperClass(mgmtScope As ManagementScope, Byval path As ManagementPath, Byval OptionsParam As ObjectGetOptions) As Boolean
		' Fast path: a path whose class name matches, ignoring case, is accepted without
		' contacting WMI. Otherwise a ManagementObject is built for the path, and reading its
		' properties binds it to the repository.
		If (path IsNot Nothing) AndAlso (String.Compare(path.ClassName, ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
			Return True
		Else
			Return CheckIfProperClass(new ManagementObject(mgmtScope, path, OptionsParam))
        End If
	End Function

	Private Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean
		If (theObj IsNot Nothing) AndAlso (String.Compare(CStr(theObj("__CLASS")), ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
			Return True
		Else
			' __DERIVATION lists the ancestor classes, so instances of classes derived from
			' Win32_SystemBootConfiguration are accepted as well.
			Dim parents As Array =  CType(theObj("__DERIVATION"), Array)
			If parents IsNot Nothing Then
				Dim i As Integer = 0
				For i = 0 To parents.Length - 1
					If (String.Compare(CStr(parents.GetValue(i)), ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
						Return True
					End If
				Next i
			End If
		End If
		Return False
	End Function

	'Method to commit the changes from an instance to the WMI repository.
	'This method is used only if the constructors with a WMI object path are called.
	<BrowsableAttribute(True)> _
	Public Sub CommitObject()
		If Not isEmbedded Then
			' Put writes the whole instance to the repository in one step; property reads here
			' never commit anything.
			PrivateLateBoundObject.Put()
		End If
	End Sub


	'Private method to contruct the path.
	Private Shared Function ConstructPath(keyElement As ManagementPath, keySetting As ManagementPath) As String
	    ' Result is "root\CimV2:Win32_SystemBootConfiguration.Element=" + element path +
	    ' ",Setting=" + setting path; each key value is quoted, with backslashes and quotes
	    ' escaped.
	    Dim strPath As String = "root\CimV2:Win32_SystemBootConfiguration"
		
		strPath = strPath + ".Element=""" + keyElement.ToString().Replace("\", "\\").Replace("""", "\""") + """"
		
		strPath = strPath + ",Setting=""" + keySetting.ToString().Replace("\", "\\").Replace("""", "\""") + """"
		
	    Return strPath
	End Function
	
	'Enumerator class for the instances of the class.
	Public Class SystemBootConfigurationCollection
		Implements System.Collections.ICollection

		Private ObjectCollection As ManagementObjectCollection

		Public Sub New(objCollection As ManagementObjectCollection)
			ObjectCollection = objCollection
		End Sub

		Public ReadOnly Property Count() As Integer Implements ICollection.Count
			Get
				' ManagementObjectCollection.Count may have to run through the result set to count
				' it.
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
				' Returns this wrapper, not the underlying collection's SyncRoot, so locking here
				' does not coordinate with code that locks the inner collection.
				Return Me
			End Get
		End Property

		Public Sub CopyTo(array As System.Array, index As Integer) Implements ICollection.CopyTo
			' The array first receives ManagementObjects, and each copied slot is then replaced by a
			' wrapper, so its element type must accept both (for example Object()).
			ObjectCollection.CopyTo(array, index)
			Dim nCtr As Integer
			For nCtr = index to index + ObjectCollection.Count - 1
				array.SetValue(new SystemBootConfiguration(CType(array.GetValue(nCtr),ManagementObject)),nCtr)
			Next 
		End Sub

		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			Return new SystemBootConfigurationEnumerator(ObjectCollection.GetEnumerator())
		End Function

		Public Class SystemBootConfigurationEnumerator
			Implements IEnumerator

			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

			Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub

			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Every read of Current builds a new wrapper, so two reads of the same
					' position give distinct objects.
					Return New SystemBootConfiguration(CType(ObjectEnumerator.Current,ManagementObject))
				End Get
			End Property

			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				Return ObjectEnumerator.MoveNext()
			End Function

			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset()
			End Sub

		End Class ' End of Inner class SystemBootConfigurationEnumerator

	End Class ' End of class SystemBootConfigurationCollection

	'TypeConverter to handle null values for ValueType properties
	Public Class WMIValueTypeConverter
		Inherits TypeConverter

		Private baseConverter As TypeConverter

		Public Sub New(baseType As Type)
			Me.baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub

		Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, srcType As Type) As Boolean
			Return baseConverter.CanConvertFrom(context, srcType)
		End Function ' CanConvertFrom
 
		Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
			Return baseConverter.CanConvertTo(context, destinationType)
		End Function ' CanConvertTo
 
		Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
			Return baseConverter.ConvertFrom(context, culture, value)
		End Function ' ConvertFrom
 
		Public Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As IDictionary) As Object
			Return baseConverter.CreateInstance(context, dictionary)
		End Function ' CreateInstance
 
		Public Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetCreateInstanceSupported(context)
		End Function ' GetCreateInstanceSupported
 
		Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar() As Attribute) As PropertyDescriptorCollection
			Return baseConverter.GetProperties(context, value, attributeVar)
		End Function ' GetProperties
 
		Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetPropertiesSupported(context)
		End Function ' GetPropertiesSupported
 
		Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
			Return baseConverter.GetStandardValues(context)
		End Function ' GetStandardValues
 
		Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesExclusive(context)
		End Function ' GetStandardValuesExclusive
 
		Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesSupported(context)
		End Function ' GetStandardValuesSupported
 
		Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
			' A property that should not be serialized is shown as an empty string rather than as
			' the converted value, so a null WMI value type appears blank in a property grid.
			If (context IsNot Nothing) AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
				Return ""
			Else
				Return baseConverter.ConvertTo(context, culture, value, destinationType)
			End If
		End Function
	End Class 'End of Class WMIValueTypeConverter

	'Inner class to bind System properties to the WMI object.
	<TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties

		Private PrivateLateBoundObject As ManagementBaseObject

		Public Sub New (ManagedObject As ManagementBaseObject)
			PrivateLateBoundObject = ManagedObject
        End Sub

		<BrowsableAttribute(True)> _
		Public ReadOnly Property GENUS() As Integer
			Get
				' CInt of a missing value gives 0, so an absent __GENUS cannot be told apart from
				' zero.
				Return CInt(PrivateLateBoundObject("__GENUS"))
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CStr(PrivateLateBoundObject("__CLASS"))
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CStr(PrivateLateBoundObject("__SUPERCLASS"))
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CStr(PrivateLateBoundObject("__DYNASTY"))
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CStr(PrivateLateBoundObject("__RELPATH"))
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CInt(PrivateLateBoundObject("__PROPERTY_COUNT"))
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' WMI returns string arrays as String(), so the cast keeps the ancestor list in
				' order from parent to root.
				Return CType(PrivateLateBoundObject("__DERIVATION"), String())
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property SERVER() As String
			Get
				Return CStr(PrivateLateBoundObject("__SERVER"))
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CStr(PrivateLateBoundObject("__NAMESPACE"))
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property PATH() As String
			Get
				Return CStr(PrivateLateBoundObject("__PATH"))
			End Get
		End Property
	End Class ' End of Class ManagementSystemProperties

	'Method to get all instances of the class.
	Public Shared Function GetInstances() As SystemBootConfigurationCollection
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function ' End of GetInstances()
	
	Public Shared Function GetInstances(condition As String) As SystemBootConfigurationCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function ' End of GetInstances()
	
	Public Shared Function GetInstances(selectedProperties As String()) As SystemBootConfigurationCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function ' End of GetInstances()

	Public Shared Function GetInstances(condition As String, selectedProperties As String()) As SystemBootConfigurationCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function ' End of GetInstances()

	Public Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As SystemBootConfigurationCollection
		' Scope is resolved in this order: the argument, then StaticScope, then a new scope on
		' root\CimV2 of the local machine.
		If mgmtScope Is Nothing Then
			If statMgmtScope Is Nothing Then
				mgmtScope = new ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As new ManagementPath()
		pathObj.ClassName = "Win32_SystemBootConfiguration"
		pathObj.NamespacePath = "root\CimV2"
		Dim classObj As new ManagementClass(mgmtScope, pathObj, Nothing)
		' Caller-supplied options are used as given; only the default options set EnsureLocatable.
		if enumOptions Is Nothing Then
			enumOptions = new EnumerationOptions()
			' EnsureLocatable makes each returned object carry its full path, which CommitObject
			' and Delete need later.
			enumOptions.EnsureLocatable = True
		End If
		Return new SystemBootConfigurationCollection(classObj.GetInstances(enumOptions))
	End Function ' End of GetInstances()
	
	Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String) As SystemBootConfigurationCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function ' End of GetInstances()

	Public Shared Function GetInstances(mgmtScope As ManagementScope, selectedProperties As String()) As SystemBootConfigurationCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function ' End of GetInstances()

	Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties As String()) As SystemBootConfigurationCollection
        If mgmtScope Is Nothing Then
			If statMgmtScope Is Nothing Then
				mgmtScope = new ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' condition becomes the WHERE text and selectedProperties the column list; Nothing for
		' either means all instances or all properties. Properties left out of the list read as
		' Nothing through Element and Setting.
		Dim ObjectSearcher As new ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SystemBootConfiguration", condition, selectedProperties))
		Dim enumOptions As new EnumerationOptions()
		' Same locatable option as the unfiltered overload, so wrappers from both overloads can be
		' saved or deleted.
		enumOptions.EnsureLocatable = True
		ObjectSearcher.Options = enumOptions
		Return new SystemBootConfigurationCollection(ObjectSearcher.Get())
	End Function ' End of GetInstances()

	'Constructor to create and initialize an instance of the class in a specified WMI Repository.
	<BrowsableAttribute(true)> _
	Public Shared Function CreateInstance() As SystemBootConfiguration
		Dim mgmtScope As ManagementScope = Nothing
		If statMgmtScope Is Nothing Then
			mgmtScope = new ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As new ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As new ManagementClass(mgmtScope,mgmtPath, Nothing)
		' The new instance exists only in memory until CommitObject is called.
		' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
		' constructor is chosen.
		Return new SystemBootConfiguration(tmpMgmtClass.CreateInstance())
    End Function

	''' <summary>
	''' Removes the instance from the repository at once, without waiting for CommitObject. It uses
	''' PrivateLateBoundObject, which only the path and ManagementObject constructors set.
	''' </summary>
	<BrowsableAttribute(true)> _
	public Overloads Sub Delete()
        'Delete this instance from the WMI Repository.
        PrivateLateBoundObject.Delete()
    End Sub

End Class ' End of Class SystemBootConfiguration
