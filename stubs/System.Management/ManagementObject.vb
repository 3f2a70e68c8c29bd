' Stand-in for System.Management.ManagementObject of Windows WMI: an instance in the repository
' file, bound through its path on first use, stored by Put and removed by Delete.
Public Class ManagementObject
    Inherits ManagementBaseObject

    Private scopeObj As ManagementScope
    Private pathObj As ManagementPath
    Friend Loaded As Boolean
    ' For a class without keys: the property values read, by which Put finds the instance again.
    Private origin As New List(Of KeyValuePair(Of String, String))

    Public Sub New(ByVal path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    Public Sub New(ByVal path As ManagementPath, ByVal options As ObjectGetOptions)
        Me.New(Nothing, path, options)
    End Sub

    Public Sub New(ByVal scope As ManagementScope, ByVal path As ManagementPath, ByVal options As ObjectGetOptions)
        scopeObj = scope
        pathObj = path
    End Sub

    Public Property Scope() As ManagementScope
        Get
            If scopeObj Is Nothing Then scopeObj = New ManagementScope()
            Return scopeObj
        End Get
        Set(ByVal value As ManagementScope)
            scopeObj = value
        End Set
    End Property

    Public Property Path() As ManagementPath
        Get
            If pathObj Is Nothing Then pathObj = New ManagementPath()
            Return pathObj
        End Get
        Set(ByVal value As ManagementPath)
            pathObj = value
            Loaded = False
        End Set
    End Property

    ' The path's namespace, else the scope's.
    Friend Function TargetNamespace() As String
        If pathObj IsNot Nothing AndAlso pathObj.NamespacePath <> "" Then Return pathObj.NamespacePath
        If Scope.Path.NamespacePath <> "" Then Return Scope.Path.NamespacePath
        Return Repository.DefaultNamespace
    End Function

    ' Binds to the instance whose keys match the path; an object with no path stays unbound.
    Friend Overrides Function Bind(ByVal required As Boolean) As Boolean
        If Loaded Then Return True
        If pathObj Is Nothing OrElse pathObj.ClassName = "" Then
            If required Then Throw New ManagementException("Invalid object path")
            Return False
        End If
        Dim doc As XDocument = Repository.Load()
        Dim pairs As List(Of KeyValuePair(Of String, String)) = pathObj.KeyValues()
        Dim found As XElement
        If pairs.Count = 0 Then
            found = Repository.Instances(doc, pathObj.ClassName, TargetNamespace()).FirstOrDefault()
        Else
            found = Repository.Find(doc, pathObj.ClassName, TargetNamespace(), pairs)
        End If
        If found Is Nothing Then Throw New ManagementException("Not found: " & pathObj.Path)
        Take(doc, found)
        Return True
    End Function

    ' Takes an instance element of the repository as this object's content.
    Friend Sub Take(ByVal doc As XDocument, ByVal instance As XElement)
        Fill(doc, instance.@class, Repository.NamespaceOf(instance), instance.Elements("property"))
        origin = Props.Items.Values.Where(Function(p) Not TypeOf p.Value Is Array AndAlso Not TypeOf p.Value Is ManagementBaseObject AndAlso p.Value IsNot Nothing).
            Select(Function(p) New KeyValuePair(Of String, String)(p.Name, Repository.ToText(p.Value))).ToList()
        Loaded = True
        pathObj = New ManagementPath(CStr(Item("__PATH")))
    End Sub

    ' The key values, or for a class without keys the values first read.
    Private Function Identity() As List(Of KeyValuePair(Of String, String))
        If KeyNames.Length = 0 Then Return origin
        Return KeyNames.Select(Function(k) New KeyValuePair(Of String, String)(k, Repository.ToText(Item(k)))).ToList()
    End Function

    ' Stores the instance in the repository file, changing the one it was or adding it.
    Public Function Put() As ManagementPath
        Bind(True)
        Dim doc As XDocument = Repository.Load()
        Dim instance As XElement = Repository.Find(doc, ClassName, NamespacePath, Identity())
        If instance Is Nothing Then
            instance = New XElement("instance", New XAttribute("class", ClassName), New XAttribute("namespace", NamespacePath))
            doc.Root.Add(instance)
        End If
        For Each data As PropertyData In Props.Items.Values
            Dim stored As XElement = instance.Elements("property").FirstOrDefault(Function(e) Repository.Same(e.@name, data.Name))
            If stored IsNot Nothing Then stored.Remove()
            If data.Value IsNot Nothing Then instance.Add(Repository.Write(data))
        Next
        Repository.Save(doc)
        Take(doc, instance)
        Return pathObj
    End Function

    Public Sub Delete()
        Bind(True)
        Dim doc As XDocument = Repository.Load()
        Dim instance As XElement = Repository.Find(doc, ClassName, NamespacePath, Identity())
        If instance Is Nothing Then Throw New ManagementException("Not found: " & RelativePath())
        instance.Remove()
        Repository.Save(doc)
    End Sub

    Public Function GetMethodParameters(ByVal methodName As String) As ManagementBaseObject
        Bind(True)
        Repository.Method(Repository.Load(), ClassName, methodName)
        Return New ManagementBaseObject() With {.ClassName = "__PARAMETERS"}
    End Function

    ' Answers the out-parameters that the repository declares for the class's method.
    Public Function InvokeMethod(ByVal methodName As String, ByVal inParameters As ManagementBaseObject, ByVal options As InvokeMethodOptions) As ManagementBaseObject
        Bind(True)
        Dim doc As XDocument = Repository.Load()
        Dim outParameters As New ManagementBaseObject()
        outParameters.Fill(doc, "__PARAMETERS", NamespacePath, Repository.Method(doc, ClassName, methodName).Elements("out"))
        Return outParameters
    End Function

End Class
