' Stand-in for System.Management.ManagementPath of Windows WMI: a path of the form
' \\server\namespace:Class.Key="value",Key2=5 and its shorter forms.
Public Class ManagementPath

    Private serverName As String = ""
    Private namespaceText As String = ""
    Private classText As String = ""
    ' Key names with their values, unescaped, and whether the path quotes them (strings do).
    Friend ReadOnly Keys As New List(Of Tuple(Of String, String, Boolean))

    Public Sub New()
    End Sub

    Public Sub New(ByVal path As String)
        Dim rest As String = If(path, "").Trim()
        If rest.StartsWith("\\") Then
            Dim slash As Integer = rest.IndexOf("\"c, 2)
            serverName = If(slash < 0, rest.Substring(2), rest.Substring(2, slash - 2))
            rest = If(slash < 0, "", rest.Substring(slash + 1))
        End If
        ' A colon before any quoted value ends the namespace; without one, text with a backslash
        ' ahead of the class's '.' or '=' is a namespace alone.
        Dim head As String = rest.Split(""""c)(0)
        Dim colon As Integer = head.IndexOf(":"c)
        If colon >= 0 Then
            namespaceText = rest.Substring(0, colon)
            rest = rest.Substring(colon + 1)
        ElseIf head.Split("."c, "="c)(0).Contains("\") Then
            namespaceText = rest
            rest = ""
        End If
        Dim mark As Integer = rest.IndexOfAny({"."c, "="c})
        classText = If(mark < 0, rest, rest.Substring(0, mark))
        If mark < 0 OrElse rest.Substring(mark) = "=@" Then Return
        ParseKeys(If(rest(mark) = "="c, classText & rest.Substring(mark), rest.Substring(mark + 1)))
    End Sub

    ' Key=value pairs separated by commas; a quoted value may hold \" and \\.
    Private Sub ParseKeys(ByVal text As String)
        Dim position As Integer = 0
        While position < text.Length
            Dim equals As Integer = text.IndexOf("="c, position)
            If equals < 0 Then Throw New ManagementException("Invalid object path: " & text)
            Dim name As String = text.Substring(position, equals - position).Trim()
            position = equals + 1
            Dim value As New System.Text.StringBuilder
            If position < text.Length AndAlso text(position) = """"c Then
                position += 1
                While position < text.Length AndAlso text(position) <> """"c
                    If text(position) = "\"c AndAlso position + 1 < text.Length AndAlso (text(position + 1) = """"c OrElse text(position + 1) = "\"c) Then position += 1
                    value.Append(text(position))
                    position += 1
                End While
                position += 1
                Keys.Add(Tuple.Create(name, value.ToString(), True))
            Else
                While position < text.Length AndAlso text(position) <> ","c
                    value.Append(text(position))
                    position += 1
                End While
                Keys.Add(Tuple.Create(name, value.ToString().Trim(), False))
            End If
            position = text.IndexOf(","c, position)
            If position < 0 Then Exit While
            position += 1
        End While
    End Sub

    Friend Function KeyValues() As List(Of KeyValuePair(Of String, String))
        Return Keys.Select(Function(k) New KeyValuePair(Of String, String)(k.Item1, k.Item2)).ToList()
    End Function

    Public Property ClassName() As String
        Get
            Return classText
        End Get
        Set(ByVal value As String)
            classText = If(value, "")
            Keys.Clear()
        End Set
    End Property

    Public Property NamespacePath() As String
        Get
            Return namespaceText
        End Get
        Set(ByVal value As String)
            namespaceText = If(value, "")
        End Set
    End Property

    ''' <summary>
    ''' This property is Friend and read-only here, while the real ManagementPath has a public
    ''' Server property that can be set; RelativePath and Path below are likewise read-only, though
    ''' both can be set on the real class.
    ''' </summary>
    Friend ReadOnly Property Server() As String
        Get
            Return serverName
        End Get
    End Property

    Public ReadOnly Property RelativePath() As String
        Get
            If Keys.Count = 0 Then Return classText
            Return classText & "." & String.Join(",", Keys.Select(Function(k) k.Item1 & "=" &
                If(k.Item3, """" & k.Item2.Replace("\", "\\").Replace("""", "\""") & """", k.Item2)))
        End Get
    End Property

    Public ReadOnly Property Path() As String
        Get
            Dim prefix As String = If(serverName = "", "", "\\" & serverName & "\") & namespaceText
            If prefix = "" OrElse classText = "" Then Return prefix & RelativePath
            Return prefix & ":" & RelativePath
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Path
    End Function

End Class
