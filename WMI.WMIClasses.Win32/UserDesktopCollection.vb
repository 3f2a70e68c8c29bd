' Wraps the ManagementObjectCollection returned by UserDesktop.GetInstances so callers receive
' UserDesktop objects rather than raw management objects. Count, IsSynchronized, MoveNext and
' Reset are passed straight to the underlying collection or enumerator. CopyTo and the nested
' enumerator's Current wrap ManagementObjects only as they are handed out, through the UserDesktop
' constructor, which throws ArgumentException if the object's class does not match.
Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections

Partial Public Class UserDesktop
	Inherits System.ComponentModel.Component


	
#Region "Class UserDesktopCollection"
	'The collection class that is used as the enumerator
	'for instances of Win32_UserDesktop
	Public Class UserDesktopCollection
		Implements ICollection
		
		Private ObjectCollection As ManagementObjectCollection
		
		'*************************
		'Standard constructor that takes an already existing
		'ManagementObjectCollection
		'**************************
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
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
				Return Me
			End Get
		End Property
		
		''' <summary>
		''' Copies the raw ManagementObjects first, then overwrites the same slots with wrappers.
		''' For example, with index 2 and three items, slots 2, 3 and 4 are filled and then
		''' replaced. The array's element type must accept both ManagementObject and UserDesktop,
		''' such as Object.
		''' </summary>
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			ObjectCollection.CopyTo(array, index)
			Dim i As Integer = index
			Do While (i < (index + ObjectCollection.Count))
				array.SetValue(New UserDesktop(CType(array.GetValue(i),ManagementObject)), i)
				i = (i + 1)
			Loop
		End Sub
		
		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			Return New UserDesktopEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		'*****************************************
		'Member class that implements the Enumerator
		'*****************************************
		Public Class UserDesktopEnumerator
			Implements IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			'*************************
			'Standard constructor that takes an already existing
			'ManagementObjectCollection.ManagementObjectEnumerator
			'**************************
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Builds a new wrapper on every read, so two reads of the same position return
					' distinct UserDesktop instances over one object.
					Return New UserDesktop(CType(ObjectEnumerator.Current,ManagementObject))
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
	
#End Region
End Class
