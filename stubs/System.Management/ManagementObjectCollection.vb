' Stand-in for System.Management.ManagementObjectCollection of Windows WMI: the instances that an
' enumeration or a query found in the repository file.
Public Class ManagementObjectCollection
    Implements ICollection

    ''' <summary>
    ''' The real collection also implements IDisposable and has a Dispose method; this one only
    ''' holds the list and has neither.
    ''' </summary>
    Private ReadOnly objects As List(Of ManagementObject)

    Private Sub New(ByVal found As List(Of ManagementObject))
        objects = found
    End Sub

    ' Instances of the class in the namespace that meet the condition, holding the selected
    ' properties (with the keys) or all of them.
    Friend Shared Function Query(ByVal scope As ManagementScope, ByVal namespacePath As String, ByVal className As String,
                                 ByVal selected As String(), ByVal condition As Func(Of ManagementBaseObject, Boolean)) As ManagementObjectCollection
        Dim doc As XDocument = Repository.Load()
        Dim found As New List(Of ManagementObject)
        For Each instance As XElement In Repository.Instances(doc, className, namespacePath)
            Dim item As New ManagementObject(scope, Nothing, Nothing)
            item.Take(doc, instance)
            If condition IsNot Nothing AndAlso Not condition(item) Then Continue For
            If selected IsNot Nothing Then
                For Each name As String In item.Props.Items.Keys.ToList()
                    If Not selected.Concat(item.KeyNames).Contains(name, StringComparer.OrdinalIgnoreCase) Then item.Props.Items.Remove(name)
                Next
            End If
            found.Add(item)
        Next
        Return New ManagementObjectCollection(found)
    End Function

    Public ReadOnly Property Count() As Integer Implements ICollection.Count
        Get
            Return objects.Count
        End Get
    End Property

    Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
        Get
            Return Me
        End Get
    End Property

    Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
        CType(objects, ICollection).CopyTo(array, index)
    End Sub

    Public Function GetEnumerator() As ManagementObjectEnumerator
        Return New ManagementObjectEnumerator(objects)
    End Function

    Private Function GetEnumeratorOfCollection() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function

    Public Class ManagementObjectEnumerator
        Implements IEnumerator

        Private ReadOnly objects As List(Of ManagementObject)
        Private position As Integer = -1

        Friend Sub New(ByVal found As List(Of ManagementObject))
            objects = found
        End Sub

        Public ReadOnly Property Current() As ManagementBaseObject
            Get
                Return objects(position)
            End Get
        End Property

        Private ReadOnly Property CurrentObject() As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            If position < objects.Count Then position += 1
            Return position < objects.Count
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            position = -1
        End Sub

    End Class

End Class
