' Stand-in for System.Management.ManagementObjectSearcher, ObjectQuery and SelectQuery of Windows
' WMI: a WQL query "SELECT * | p1, p2 FROM Class [WHERE condition]" run over the repository file.
Imports System.Text.RegularExpressions

Public Class ObjectQuery

    Public Sub New(ByVal query As String)
        QueryString = query
    End Sub

    Public Property QueryString() As String

End Class

Public Class SelectQuery
    Inherits ObjectQuery

    Public Sub New(ByVal className As String, ByVal condition As String, ByVal selectedProperties As String())
        MyBase.New("select " & If(selectedProperties Is Nothing OrElse selectedProperties.Length = 0, "*", String.Join(",", selectedProperties)) &
                   " from " & className & If(String.IsNullOrEmpty(condition), "", " where " & condition))
    End Sub

End Class

Public Class ManagementObjectSearcher

    Private ReadOnly scopeObj As ManagementScope
    Private ReadOnly queryObj As ObjectQuery

    Public Sub New(ByVal query As ObjectQuery)
        Me.New(New ManagementScope(), query)
    End Sub

    Public Sub New(ByVal scope As ManagementScope, ByVal query As ObjectQuery)
        scopeObj = If(scope, New ManagementScope())
        queryObj = query
    End Sub

    ''' <summary>
    ''' Get never reads these options, so they change nothing here, unlike the real searcher, which
    ''' hands them to the enumeration it starts.
    ''' </summary>
    Public Property Options() As EnumerationOptions

    Public Function [Get]() As ManagementObjectCollection
        ' Only SELECT ... FROM one class with an optional WHERE is accepted here; other WQL forms
        ' such as ASSOCIATORS OF and REFERENCES OF, which the real searcher runs, end in the
        ' ManagementException below.
        Dim parts As Match = Regex.Match(queryObj.QueryString, "^\s*select\s+(.+?)\s+from\s+(\w+)(?:\s+where\s+(.+?))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not parts.Success Then Throw New ManagementException("Invalid query: " & queryObj.QueryString)
        Dim selected As String() = Nothing
        If parts.Groups(1).Value.Trim() <> "*" Then selected = parts.Groups(1).Value.Split(","c).Select(Function(p) p.Trim()).ToArray()
        Dim condition As Func(Of ManagementBaseObject, Boolean) = Nothing
        If parts.Groups(3).Success Then condition = New Condition(parts.Groups(3).Value).Parse()
        Dim namespacePath As String = If(scopeObj.Path.NamespacePath = "", Repository.DefaultNamespace, scopeObj.Path.NamespacePath)
        Return ManagementObjectCollection.Query(scopeObj, namespacePath, parts.Groups(2).Value, selected, condition)
    End Function

    ' A WHERE condition: comparisons of a property with a string, number or boolean literal
    ' (=, <>, !=, <, >, <=, >=, IS [NOT] NULL) joined by AND and OR, in parentheses if wanted.
    Private Class Condition

        Private ReadOnly tokens As List(Of String)
        Private position As Integer

        Public Sub New(ByVal text As String)
            tokens = Regex.Matches(text, "'(?:[^'\\]|\\.)*'|""(?:[^""\\]|\\.)*""|<=|>=|<>|!=|[=<>()]|[^\s=<>!()'""]+").Cast(Of Match)().Select(Function(m) m.Value).ToList()
        End Sub

        Public Function Parse() As Func(Of ManagementBaseObject, Boolean)
            Dim result As Func(Of ManagementBaseObject, Boolean) = ParseOr()
            If position < tokens.Count Then Throw New ManagementException("Invalid query: unexpected " & tokens(position))
            Return result
        End Function

        Private Function Peek(ByVal word As String) As Boolean
            Return position < tokens.Count AndAlso Repository.Same(tokens(position), word)
        End Function

        Private Function NextToken() As String
            If position >= tokens.Count Then Throw New ManagementException("Invalid query: incomplete condition")
            position += 1
            Return tokens(position - 1)
        End Function

        Private Function ParseOr() As Func(Of ManagementBaseObject, Boolean)
            Dim left As Func(Of ManagementBaseObject, Boolean) = ParseAnd()
            While Peek("or")
                position += 1
                Dim first As Func(Of ManagementBaseObject, Boolean) = left, second As Func(Of ManagementBaseObject, Boolean) = ParseAnd()
                left = Function(o) first(o) OrElse second(o)
            End While
            Return left
        End Function

        Private Function ParseAnd() As Func(Of ManagementBaseObject, Boolean)
            Dim left As Func(Of ManagementBaseObject, Boolean) = ParseComparison()
            While Peek("and")
                position += 1
                Dim first As Func(Of ManagementBaseObject, Boolean) = left, second As Func(Of ManagementBaseObject, Boolean) = ParseComparison()
                left = Function(o) first(o) AndAlso second(o)
            End While
            Return left
        End Function

        Private Function ParseComparison() As Func(Of ManagementBaseObject, Boolean)
            If Peek("(") Then
                position += 1
                Dim inner As Func(Of ManagementBaseObject, Boolean) = ParseOr()
                If NextToken() <> ")" Then Throw New ManagementException("Invalid query: ) expected")
                Return inner
            End If
            Dim name As String = NextToken()
            Dim op As String = NextToken()
            If Repository.Same(op, "is") Then
                Dim negate As Boolean = Peek("not")
                If negate Then position += 1
                If Not Repository.Same(NextToken(), "null") Then Throw New ManagementException("Invalid query: NULL expected")
                Return Function(o) (o(name) Is Nothing) <> negate
            End If
            Dim literal As Object = ParseLiteral(NextToken())
            Return Function(o) Compare(o(name), op, literal)
        End Function

        Private Shared Function ParseLiteral(ByVal token As String) As Object
            If token.StartsWith("'") OrElse token.StartsWith("""") Then Return Regex.Replace(token.Substring(1, token.Length - 2), "\\(.)", "$1")
            If Repository.Same(token, "true") OrElse Repository.Same(token, "false") Then Return Boolean.Parse(token)
            Dim number As Decimal
            If Decimal.TryParse(token, NumberStyles.Float, CultureInfo.InvariantCulture, number) Then Return number
            Throw New ManagementException("Invalid query: " & token)
        End Function

        ' A property with no value, or an array, meets no comparison.
        Private Shared Function Compare(ByVal value As Object, ByVal op As String, ByVal literal As Object) As Boolean
            If value Is Nothing OrElse TypeOf value Is Array Then Return False
            Dim order As Integer
            If TypeOf literal Is String OrElse TypeOf value Is String Then
                order = String.Compare(Repository.ToText(value), Repository.ToText(literal), StringComparison.OrdinalIgnoreCase)
            ElseIf TypeOf literal Is Boolean Then
                order = Convert.ToBoolean(value).CompareTo(literal)
            Else
                order = Convert.ToDecimal(value).CompareTo(literal)
            End If
            Select Case op
                Case "=" : Return order = 0
                Case "<>", "!=" : Return order <> 0
                Case "<" : Return order < 0
                Case ">" : Return order > 0
                Case "<=" : Return order <= 0
                Case ">=" : Return order >= 0
            End Select
            ' WQL operators such as LIKE and ISA, which the real service evaluates, reach this
            ' throw. They only reach it when an instance is tested, so such a query on a class
            ' with no instances returns an empty collection instead of failing.
            Throw New ManagementException("Invalid query: operator " & op)
        End Function

    End Class

End Class
