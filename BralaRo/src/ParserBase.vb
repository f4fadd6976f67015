' Splits a command string into a name and an argument list for the derived message and event
' parsers. A constructor chooses whether the first token is the name, the argument separator (a
' space by default) and the grouping character ("|" by default). Parsing then runs at once, so
' every value is fixed after construction. Parse cuts off the name, getArgs splits the rest and
' rejoins pieces wrapped in the grouping character, and normalizeStringValue strips the wrapping
' characters.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Text

Public MustInherit Class ParserBase
    Private m_completeCommand As String
    Private m_name As String
    Private m_argsPart As String
    Private m_arguments() As String
    Private m_firstTokenIsName As Boolean
    Private m_tokenSeparator As String
    Private m_stringValueSeparator As Char
    Public MustOverride ReadOnly Property IsValid() As Boolean

    'Marker consigliati: @ | % & ! ? '
    Protected Friend Sub New(ByVal value As String)
        Me.init(value, True, " ", "|"c)
    End Sub
    Protected Friend Sub New(ByVal value As String, ByVal firstTokenIsName As Boolean)
        Me.init(value, firstTokenIsName, " ", "|"c)
    End Sub
    Protected Friend Sub New(ByVal value As String, ByVal firstTokenIsName As Boolean, ByVal tokenSeparator As String)
        Me.init(value, firstTokenIsName, tokenSeparator, "|"c)
    End Sub
    Protected Friend Sub New(ByVal value As String,
                   ByVal firstTokenIsName As Boolean,
                   ByVal tokenSeparator As String,
                   ByVal stringValueSeparator As Char)
        Me.init(value, firstTokenIsName, tokenSeparator, stringValueSeparator)
    End Sub

    Private Sub init(ByVal value As String, ByVal firstTokenIsName As Boolean, ByVal tokenSeparator As String, ByVal stringValueSeparator As Char)
        m_firstTokenIsName = firstTokenIsName
        m_tokenSeparator = tokenSeparator
        ' CompleteCommand keeps the trimmed text, but Parse receives the untrimmed value, so a
        ' leading space produces an empty name and the whole command becomes the argument part.
        m_completeCommand = value.Trim
        m_stringValueSeparator = stringValueSeparator
        Me.Parse(value)
    End Sub
    Protected Overridable ReadOnly Property CompleteCommand() As String
        Get
            Return m_completeCommand
        End Get
    End Property

    Protected ReadOnly Property Name() As String
        Get
            Return m_name
        End Get
    End Property
    Public ReadOnly Property ArgumentsPart() As String
        Get
            Return m_argsPart
        End Get
    End Property
    Public ReadOnly Property Arguments() As String()
        Get
            Return m_arguments
        End Get
    End Property
    Public ReadOnly Property HasArguments() As Boolean
        Get
            If m_arguments Is Nothing Then Return False
            Return (m_arguments.Length > 0)
        End Get
    End Property

    Private Sub Parse(ByVal value As String)
        Dim index As Integer = -1
        m_argsPart = String.Empty
        m_name = String.Empty
        ' Cerca il nome del comando
        If m_firstTokenIsName Then
            ' The name always ends at the first space, whatever tokenSeparator is; the separator
            ' applies only to the argument part.
            index = value.IndexOf(" "c)
            If index >= 0 Then
                m_name = value.Substring(0, index)
                index = index + 1
                If index < value.Length Then m_argsPart = value.Substring(index).Trim
            Else
                m_name = value
            End If
        Else
            m_argsPart = value.Trim
        End If
        ' With no arguments, m_arguments stays Nothing rather than becoming an empty array, and
        ' HasArguments reports false.
        If m_argsPart.Length > 0 Then
            m_arguments = Me.getArgs(m_argsPart)
        End If
    End Sub
    'Metodo che verifica i paramteri, e riconosce quelli racchiusi con il separatore
    Private Function getArgs(ByVal argumentsPart As String) As String()
        If argumentsPart.Length = 0 Then Return Nothing
        ' Ottengo tutti gli argomenti in base al token separator
        Dim args() As String = argumentsPart.Split(New String() {m_tokenSeparator}, StringSplitOptions.None)
        Dim go As Boolean = False
        Dim temp As String = Nothing
        Dim items As New List(Of String)(args.Length)
        Dim item As String
        Dim check As Boolean
        Dim startsWithsep As Boolean
        Dim endsWithsep As Boolean
        ' temp holds a group in progress, and go marks when it is complete. With separator " " and
        ' marker "|", "a |hello  world| b" splits into a, |hello, "", world|, b. The a is added,
        ' |hello opens temp, the empty piece adds a space, and world| closes and normalizes the
        ' group, giving a, "hello  world", b.
        For Each item In args
            ' Controllo per testo rinchiuso con il separatore per le stringhe
            If item.Length > 0 Then
                startsWithsep = (item.Chars(0) = m_stringValueSeparator)
                endsWithsep = (item.Chars(item.Length - 1) = m_stringValueSeparator)
                check = (startsWithsep Or endsWithsep)
                If check Then
                    If (temp IsNot Nothing) Then
                        go = True
                        temp += m_tokenSeparator + item
                        ' Normalizzo nuovamente (perchè con temp possono risultare nuovamente ' all'inizio e/o fine.
                        temp = Me.normalizeStringValue(temp)
                    Else
                        ' A piece wrapped at both ends is a whole group by itself, so a lone "|"
                        ' normalizes to an empty string argument.
                        If startsWithsep And endsWithsep Then
                            go = True
                            temp = Me.normalizeStringValue(item)
                        Else
                            go = False
                            temp = item
                        End If
                    End If
                ElseIf temp IsNot Nothing Then
                    ' Unwrapped pieces inside an open group are appended with the separator and do
                    ' not close it.
                    go = False
                    temp += m_tokenSeparator + item
                Else
                    go = True
                    temp = item
                End If
            Else
                go = False
                ' Empty pieces outside a group are dropped, so runs of separators do not create
                ' empty arguments.
                If temp IsNot Nothing Then temp += m_tokenSeparator
            End If
            If go Then
                items.Add(temp)
                temp = Nothing
            End If
        Next
        ' An unclosed group is still added, and it keeps its opening marker because it is never
        ' normalized.
        If temp IsNot Nothing Then items.Add(temp)
        ReDim args(items.Count - 1)
        items.CopyTo(args)
        Return args
    End Function
    Private Function normalizeStringValue(ByVal value As String) As String
        ' Removes at most one marker from each end, so "||x||" becomes "|x|".
        Dim res As New Text.StringBuilder(value)
        If res.Length = 0 Then Return res.ToString
        If res.Chars(0) = m_stringValueSeparator Then res.Remove(0, 1)
        If res.Length = 0 Then Return res.ToString
        Dim lastIdx As Integer = res.Length - 1
        If res.Chars(lastIdx) = m_stringValueSeparator Then res.Remove(lastIdx, 1)
        Return res.ToString
    End Function

End Class
