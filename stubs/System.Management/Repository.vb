' Stand-in for the Windows WMI service behind System.Management: the machine is described by an
' XML repository file named by the environment variable WMI_REPOSITORY, read afresh on every
' call and written back by Put and Delete. A value of CIM type "object" is an embedded object: its
' <property> or <out> holds a nested <instance class="..."> with its own <property> elements, and
' with array="true" each <value> holds one such <instance>.
Friend Module Repository

    Public Const DefaultNamespace As String = "root\CimV2"

    ' CIM type names and the .NET types that their values come back in.
    Private ReadOnly ClrTypes As New Dictionary(Of String, Type)(StringComparer.OrdinalIgnoreCase) From {
        {"string", GetType(String)}, {"datetime", GetType(String)}, {"boolean", GetType(Boolean)},
        {"uint8", GetType(Byte)}, {"sint8", GetType(SByte)}, {"uint16", GetType(UInt16)}, {"sint16", GetType(Int16)},
        {"uint32", GetType(UInt32)}, {"sint32", GetType(Int32)}, {"uint64", GetType(UInt64)}, {"sint64", GetType(Int64)},
        {"real32", GetType(Single)}, {"real64", GetType(Double)}, {"char16", GetType(Char)}, {"object", GetType(ManagementBaseObject)}}

    Private Function FileName() As String
        Dim name As String = Environment.GetEnvironmentVariable("WMI_REPOSITORY")
        If String.IsNullOrEmpty(name) Then Throw New ManagementException("Invalid namespace: WMI_REPOSITORY names no repository file")
        Return name
    End Function

    Public Function Load() As XDocument
        Return XDocument.Load(FileName())
    End Function

    Public Sub Save(ByVal doc As XDocument)
        doc.Save(FileName())
    End Sub

    Public Function Same(ByVal a As String, ByVal b As String) As Boolean
        Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function ClassElement(ByVal doc As XDocument, ByVal className As String) As XElement
        Return doc.Root.Elements("class").FirstOrDefault(Function(c) Same(c.@name, className))
    End Function

    ' The superclass chain of a class, nearest first, as far as the repository declares it.
    Public Function Derivation(ByVal doc As XDocument, ByVal className As String) As String()
        Dim chain As New List(Of String)
        Dim decl As XElement = ClassElement(doc, className)
        While decl IsNot Nothing AndAlso Not String.IsNullOrEmpty(decl.@superclass) AndAlso Not chain.Contains(decl.@superclass, StringComparer.OrdinalIgnoreCase)
            chain.Add(decl.@superclass)
            decl = ClassElement(doc, decl.@superclass)
        End While
        Return chain.ToArray()
    End Function

    ' The class and its ancestors, each declaration that the repository holds.
    Private Function Lineage(ByVal doc As XDocument, ByVal className As String) As IEnumerable(Of XElement)
        Return {className}.Concat(Derivation(doc, className)).Select(Function(n) ClassElement(doc, n)).Where(Function(c) c IsNot Nothing)
    End Function

    ' Key property names, from the nearest declaration that names keys; none for an undeclared class.
    Public Function Keys(ByVal doc As XDocument, ByVal className As String) As String()
        Dim decl As XElement = Lineage(doc, className).FirstOrDefault(Function(c) Not String.IsNullOrEmpty(c.@keys))
        If decl Is Nothing Then Return New String() {}
        Return decl.@keys.Split(","c).Select(Function(k) k.Trim()).ToArray()
    End Function

    Public Function Method(ByVal doc As XDocument, ByVal className As String, ByVal methodName As String) As XElement
        Dim found As XElement = Lineage(doc, className).SelectMany(Function(c) c.Elements("method")).FirstOrDefault(Function(m) Same(m.@name, methodName))
        If found Is Nothing Then Throw New ManagementException("Method not found: " & className & "." & methodName)
        Return found
    End Function

    Public Function NamespaceOf(ByVal instance As XElement) As String
        Return If(String.IsNullOrEmpty(instance.@namespace), DefaultNamespace, instance.@namespace)
    End Function

    ' Instances of the class or of a class derived from it, in the namespace.
    Public Function Instances(ByVal doc As XDocument, ByVal className As String, ByVal namespacePath As String) As IEnumerable(Of XElement)
        Return doc.Root.Elements("instance").Where(Function(i) Same(NamespaceOf(i), namespacePath) AndAlso
            (Same(i.@class, className) OrElse Derivation(doc, i.@class).Contains(className, StringComparer.OrdinalIgnoreCase)))
    End Function

    ' The first instance whose properties hold every name/value pair given; Nothing for no pairs.
    Public Function Find(ByVal doc As XDocument, ByVal className As String, ByVal namespacePath As String, ByVal pairs As IList(Of KeyValuePair(Of String, String))) As XElement
        If pairs.Count = 0 Then Return Nothing
        Return Instances(doc, className, namespacePath).FirstOrDefault(Function(i) pairs.All(
            Function(p) i.Elements("property").Any(Function(e) Same(e.@name, p.Key) AndAlso e.Attribute("array") Is Nothing AndAlso Same(e.Value, p.Value))))
    End Function

    ' The value of a <property> or <out> element, in the .NET type WMI gives for its CIM type.
    Public Function ReadValue(ByVal element As XElement) As Object
        Dim cimType As String = If(element.@type, "string")
        If Not ClrTypes.ContainsKey(cimType) Then Throw New ManagementException("Type mismatch: unknown CIM type " & cimType)
        If element.@array = "true" Then
            Dim items As XElement() = element.Elements("value").ToArray()
            Dim result As Array = Array.CreateInstance(ClrTypes(cimType), items.Length)
            For index As Integer = 0 To items.Length - 1
                result.SetValue(FromElement(items(index), cimType), index)
            Next
            Return result
        End If
        If Not element.HasElements AndAlso element.Value = "" AndAlso ClrTypes(cimType) IsNot GetType(String) Then Return Nothing
        Return FromElement(element, cimType)
    End Function

    ' An element's value: its text, or for an object the <instance> that it holds.
    Private Function FromElement(ByVal element As XElement, ByVal cimType As String) As Object
        If Not Same(cimType, "object") Then Return FromText(element.Value, cimType)
        Dim instance As XElement = element.Element("instance")
        If instance Is Nothing Then Return Nothing
        Dim embedded As New ManagementBaseObject()
        embedded.Fill(element.Document, instance.@class, NamespaceOf(instance), instance.Elements("property"))
        Return embedded
    End Function

    Private Function FromText(ByVal text As String, ByVal cimType As String) As Object
        If Same(cimType, "char16") Then Return text(0)
        Return Convert.ChangeType(text.Trim(), ClrTypes(cimType), CultureInfo.InvariantCulture)
    End Function

    ' An enum value is written as its number, as WMI stores it.
    Public Function ToText(ByVal value As Object) As String
        If TypeOf value Is [Enum] Then value = Convert.ChangeType(value, [Enum].GetUnderlyingType(value.GetType()))
        If TypeOf value Is Boolean Then Return If(CBool(value), "true", "false")
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function

    ' A <property> element for a value; a value never stored before gets the CIM type of its .NET type,
    ' an enum's that of its underlying type.
    Public Function Write(ByVal data As PropertyData) As XElement
        Dim isArray As Boolean = TypeOf data.Value Is Array
        Dim clrType As Type = If(isArray, data.Value.GetType().GetElementType(), data.Value.GetType())
        If clrType.IsEnum Then clrType = [Enum].GetUnderlyingType(clrType)
        Dim cimType As String = If(data.CimType, ClrTypes.First(Function(t) t.Value.IsAssignableFrom(clrType)).Key)
        Dim element As New XElement("property", New XAttribute("name", data.Name), New XAttribute("type", cimType))
        If isArray Then
            element.Add(New XAttribute("array", "true"))
            For Each item As Object In CType(data.Value, Array)
                element.Add(New XElement("value", Content(item)))
            Next
        Else
            element.Add(Content(data.Value))
        End If
        Return element
    End Function

    ' A value as its element's content: its text, or for an object a nested <instance>.
    Private Function Content(ByVal value As Object) As Object
        Dim embedded As ManagementBaseObject = TryCast(value, ManagementBaseObject)
        If embedded Is Nothing Then Return ToText(value)
        Return New XElement("instance", New XAttribute("class", embedded.ClassName),
            embedded.Props.Items.Values.Where(Function(p) p.Value IsNot Nothing).Select(Function(p) Write(p)))
    End Function

End Module
