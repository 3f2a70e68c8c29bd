' Stand-in for System.Management.ManagementClass of Windows WMI: a class of the repository file,
' whose instances it enumerates and creates, and whose static methods it answers.
Public Class ManagementClass
    Inherits ManagementObject

    Public Sub New(ByVal path As String)
        MyBase.New(Nothing, New ManagementPath(path), Nothing)
    End Sub

    Public Sub New(ByVal scope As ManagementScope, ByVal path As ManagementPath, ByVal options As ObjectGetOptions)
        MyBase.New(scope, path, options)
    End Sub

    ' A class needs no declaration in the repository: its name and namespace come from the path.
    Friend Overrides Function Bind(ByVal required As Boolean) As Boolean
        If Not Loaded Then
            Fill(Repository.Load(), Path.ClassName, TargetNamespace(), New XElement() {})
            Loaded = True
        End If
        Return True
    End Function

    Public Function GetInstances() As ManagementObjectCollection
        Return GetInstances(Nothing)
    End Function

    Public Function GetInstances(ByVal options As EnumerationOptions) As ManagementObjectCollection
        Return ManagementObjectCollection.Query(Scope, TargetNamespace(), Path.ClassName, Nothing, Nothing)
    End Function

    ' An instance of the class that is not yet in the repository; Put stores it.
    Public Function CreateInstance() As ManagementObject
        Bind(True)
        Dim instance As New ManagementObject(Scope, New ManagementPath(NamespacePath & ":" & ClassName), Nothing)
        instance.Fill(Repository.Load(), ClassName, NamespacePath, New XElement() {})
        instance.Loaded = True
        Return instance
    End Function

End Class
