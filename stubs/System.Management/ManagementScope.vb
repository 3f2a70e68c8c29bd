' Stand-in for System.Management.ManagementScope and the option classes of Windows WMI: the
' namespace that a call reads in the repository file; the options change nothing there.
Public Class ManagementScope

    Public Sub New()
        Me.New("\\.\" & Repository.DefaultNamespace)
    End Sub

    Public Sub New(ByVal path As String)
        Me.Path = New ManagementPath(path)
        Options = New ConnectionOptions()
    End Sub

    Public Property Path() As ManagementPath

    Public Property Options() As ConnectionOptions

End Class

Public Class ConnectionOptions
    Public Property EnablePrivileges() As Boolean
End Class

Public Class ObjectGetOptions
End Class

Public Class InvokeMethodOptions
End Class

Public Class EnumerationOptions
    Public Property EnsureLocatable() As Boolean
End Class

' Stand-in for System.Management.ManagementException: what WMI refuses.
Public Class ManagementException
    Inherits SystemException

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class
