' Stand-in for System.Management.ManagementBaseObject, PropertyData and PropertyDataCollection of
' Windows WMI: an object's properties, read from the repository file, and its system properties.
Public Class ManagementBaseObject

    Friend ClassName As String
    Friend NamespacePath As String = Repository.DefaultNamespace
    Friend Derivation As String() = New String() {}
    Friend KeyNames As String() = New String() {}
    Friend ReadOnly Props As New PropertyDataCollection

    ' Makes the object ready to be read; True when it is. A ManagementObject binds here.
    Friend Overridable Function Bind(ByVal required As Boolean) As Boolean
        Return True
    End Function

    ' Takes the class, namespace and properties of an <instance> or <method> element.
    Friend Sub Fill(ByVal doc As XDocument, ByVal className As String, ByVal namespacePath As String, ByVal properties As IEnumerable(Of XElement))
        Me.ClassName = className
        Me.NamespacePath = namespacePath
        Derivation = Repository.Derivation(doc, className)
        KeyNames = Repository.Keys(doc, className)
        Props.Items.Clear()
        For Each element As XElement In properties
            Props.Items(element.@name) = New PropertyData(element.@name, Repository.ReadValue(element), element.@type)
        Next
    End Sub

    Default Public Property Item(ByVal propertyName As String) As Object
        Get
            Bind(True)
            If propertyName.StartsWith("__") Then Return SystemProperty(propertyName)
            Dim data As PropertyData = Nothing
            Props.Items.TryGetValue(propertyName, data)
            ' An unknown property name gives Nothing in this stub, unlike System.Management, which
            ' throws a ManagementException.
            Return If(data Is Nothing, Nothing, data.Value)
        End Get
        Set(ByVal value As Object)
            Bind(True)
            If Props.Items.ContainsKey(propertyName) Then
                Props.Items(propertyName).Value = value
            Else
                ' Setting a property the object lacks adds it in this stub, unlike
                ' System.Management, which throws a ManagementException.
                Props.Items(propertyName) = New PropertyData(propertyName, value, Nothing)
            End If
        End Set
    End Property

    Public ReadOnly Property Properties() As PropertyDataCollection
        Get
            Bind(True)
            Return Props
        End Get
    End Property

    Public ReadOnly Property ClassPath() As ManagementPath
        Get
            If Not Bind(False) Then Return Nothing
            Return New ManagementPath("\\" & Environment.MachineName & "\" & NamespacePath & ":" & ClassName)
        End Get
    End Property

    ' Class.Key="value",Key2=5 from the key properties; Class=@ for a class without keys.
    Friend Function RelativePath() As String
        If KeyNames.Length = 0 Then Return ClassName & "=@"
        Return ClassName & "." & String.Join(",", KeyNames.Select(Function(k) k & "=" & KeyText(k)))
    End Function

    Private Function KeyText(ByVal name As String) As String
        Dim value As Object = Item(name)
        If TypeOf value Is String Then Return """" & CStr(value).Replace("\", "\\").Replace("""", "\""") & """"
        Return Repository.ToText(value)
    End Function

    Private Function SystemProperty(ByVal name As String) As Object
        Select Case name.ToUpperInvariant()
            Case "__CLASS" : Return ClassName
            ' __GENUS is 2 here even for a ManagementClass, which inherits this; WMI gives 1 for a
            ' class and 2 for an instance.
            Case "__GENUS" : Return 2
            Case "__SUPERCLASS" : Return If(Derivation.Length = 0, Nothing, Derivation(0))
            Case "__DYNASTY" : Return If(Derivation.Length = 0, ClassName, Derivation(Derivation.Length - 1))
            Case "__DERIVATION" : Return Derivation.Clone()
            Case "__PROPERTY_COUNT" : Return Props.Items.Count
            Case "__NAMESPACE" : Return NamespacePath
            Case "__SERVER" : Return Environment.MachineName
            Case "__RELPATH" : Return RelativePath()
            Case "__PATH" : Return "\\" & Environment.MachineName & "\" & NamespacePath & ":" & RelativePath()
        End Select
        Throw New ManagementException("Not found: " & name)
    End Function

End Class

Public Class PropertyData

    Private ReadOnly nameText As String
    Friend ReadOnly CimType As String

    Friend Sub New(ByVal name As String, ByVal value As Object, ByVal cimType As String)
        nameText = name
        Me.Value = value
        Me.CimType = cimType
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return nameText
        End Get
    End Property

    Public Property Value() As Object

End Class

Public Class PropertyDataCollection

    ' Property names are case-insensitive, as in WMI.
    Friend ReadOnly Items As New Dictionary(Of String, PropertyData)(StringComparer.OrdinalIgnoreCase)

    Default Public ReadOnly Property Item(ByVal propertyName As String) As PropertyData
        Get
            If Not Items.ContainsKey(propertyName) Then Throw New ManagementException("Not found: " & propertyName)
            Return Items(propertyName)
        End Get
    End Property

End Class
