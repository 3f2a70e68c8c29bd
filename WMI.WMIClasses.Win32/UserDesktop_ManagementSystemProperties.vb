Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management

Partial Public Class UserDesktop
	Inherits System.ComponentModel.Component
	
	
	
	
	'*****************************************************
	'Provides the ManagementSystemProperties. Used to add system
	'properties to WMI generated classes
	'*****************************************************
	<TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		''' <summary>
		''' Every value is read from this object when asked for, so the properties follow changes
		''' made to it.
		''' </summary>
		Private PrivateLateBoundObject As ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			MyBase.New
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		'*********************************
		'The member that returns the GENUS.
		'*********************************
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property GENUS() As Integer
			Get
				' __GENUS is 1 for a class and 2 for an instance. A null value converts to 0.
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		'*********************************
		'The member that returns the CLASS.
		'*********************************
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		'*********************************
		'The member that returns the SUPERCLASS.
		'*********************************
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		'*********************************
		'The member that returns the DYNASTY.
		'*********************************
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		'*********************************
		'The member that returns the RELPATH.
		'*********************************
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		'*********************************
		'The member that returns the PROPERTY_COUNT.
		'*********************************
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				' Counts only the object's non-system properties.
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		'*********************************
		'The member that returns the DERIVATION.
		'*********************************
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' Ancestor class names from the nearest parent to the root, the same list
				' CheckIfProperClass searches.
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		'*********************************
		'The member that returns the SERVER.
		'*********************************
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property SERVER() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		'*********************************
		'The member that returns the NAMESPACE.
		'*********************************
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		'*********************************
		'The member that returns the PATH.
		'*********************************
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property PATH() As String
			Get
				' Full path including server and namespace. It is Nothing for an embedded object
				' or for an instance not yet saved.
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
	
End Class
