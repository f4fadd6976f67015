' Parses an event message whose first space-delimited token is a numeric event code and whose
' remaining text, split on line feeds, holds the arguments, then converts those arguments to types
' the caller chooses.
Imports Microsoft.VisualBasic
Imports System
Imports System.Globalization

Public Class EventParser
    Inherits ParserBase

    Private m_eventID As EventsID = EventsID.Undefined
    Friend Sub New(ByVal eventMessage As String)
        MyBase.New(eventMessage, True, vbLf)
        Dim eventIdtemp As Integer
        ' A non-numeric first token leaves the ID at Undefined, which makes IsValid false. Any
        ' integer is cast to EventsID, whether or not the enum defines it.
        If Integer.TryParse(Name, eventIdtemp) Then m_eventID = CType(eventIdtemp, EventsID)
    End Sub
    Public Overrides ReadOnly Property IsValid() As Boolean
        Get
            Return Not (m_eventID = EventsID.Undefined)
        End Get
    End Property
    ' Ritorna il numero di tokens convertiti
    Public Function convertParameters(ByVal types() As Type, ByRef parameters() As Object) As Integer
        Dim cnt As Integer = 0
        Dim maxArgs As Integer = -1
        If types IsNot Nothing Then
            maxArgs = types.Length - 1
        End If
        Try
            If Arguments.Length > 0 Then
                ReDim parameters(Arguments.Length - 1)
                Dim i As Integer
                Dim resultType As Type
                For i = 0 To parameters.Length - 1
                    resultType = Nothing
                    ' Types are matched to arguments by position, and positions past the end of
                    ' types, or Nothing entries, fall back to String. For example, types {Integer}
                    ' with arguments {"5","ab"} yields {5, "ab"} and returns 2.
                    If i <= maxArgs Then resultType = types(i)
                    If resultType Is Nothing Then resultType = GetType(String)
                    parameters(i) = Convert.ChangeType(Arguments(i), resultType, CultureInfo.InvariantCulture)
                    cnt += 1
                Next
            Else
                parameters = Nothing
            End If
        Finally
        End Try
        Return cnt
    End Function
    Public ReadOnly Property EventID() As EventsID
        Get
            Return m_eventID
        End Get
    End Property
End Class
