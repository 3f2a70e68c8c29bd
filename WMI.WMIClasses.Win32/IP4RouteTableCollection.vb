' Lets callers enumerate or copy query results as IP4RouteTable wrappers instead of raw
' ManagementObjects. The collection holds the ManagementObjectCollection returned by GetInstances
' and passes count and enumeration through to it. The nested enumerator builds a new wrapper each
' time Current is read, so two reads of Current return two separate wrappers over the same object.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design

Partial Public Class IP4RouteTable
    Inherits System.ComponentModel.Component

    Public Class IP4RouteTableCollection
        Implements ICollection

#Region "Private member variables"

        Private ObjectCollection As ManagementObjectCollection

#End Region

#Region "Constructor"

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

#End Region

#Region "ICollection interface implementation"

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
                ' Returns this wrapper, not the inner collection's sync root.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Copies the raw ManagementObjects first, then replaces each copied slot starting at
            ' index with a wrapper.
            ObjectCollection.CopyTo(array, index)
            ' For example, index 2 and a count of 3 rewrap slots 2, 3 and 4; the target's element
            ' type must hold both ManagementObject and IP4RouteTable, such as Object().
            For i As Integer = index To index + ObjectCollection.Count - 1 Step 1
                array.SetValue(New IP4RouteTable(CType(array.GetValue(i), ManagementObject)), i)
            Next i
        End Sub
#End Region

#Region "IEnumerable interface implementation"

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New IP4RouteTableEnumerator(ObjectCollection.GetEnumerator)
        End Function

#End Region

#Region "MoveNext Enumer(IEnumerable)"

        Public Class IP4RouteTableEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A fresh wrapper on every read, built with the ManagementObject constructor,
                    ' so its class check runs each time.
                    Return New IP4RouteTable(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

        End Class

#End Region


    End Class
End Class
