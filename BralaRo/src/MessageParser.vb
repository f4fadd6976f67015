' Parses a plain message whose first space-delimited token is its name and whose rest is split on
' spaces, with "|" grouping words. It is valid only when a name is present.
Imports System

Public Class MessageParser
    Inherits ParserBase
    Friend Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public ReadOnly Property CompleteMessage() As String
        Get
            Return MyBase.CompleteCommand
        End Get
    End Property
    Public Shadows ReadOnly Property Name() As String
        Get
            Return MyBase.Name
        End Get
    End Property
    Public Overrides ReadOnly Property IsValid() As Boolean
        Get
            Return MyBase.Name.Length > 0
        End Get
    End Property
End Class
