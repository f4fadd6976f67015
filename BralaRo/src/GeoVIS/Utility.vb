' Builds command strings for the editor control and manages its redraw flag. ShArcRedrawSetValue
' stores the flag in the control's Tag and sends it, so ShArcRedrawReset and ShArcCheckRedraw
' later act on that stored value.
Option Strict On

Namespace GeoVIS
    Public Class Utility
        ''' <summary>
        ''' Replaces {0}, {1}, ... in order with invariant-culture text. Enums become their integer,
        ''' and strings containing a space are wrapped in pipes, so ("THEME_NAME {0}", 3) gives
        ''' "THEME_NAME 3" and ("THEME_NUMBER {0}", "My Theme") gives "THEME_NUMBER |My Theme|".
        ''' </summary>
        Public Shared Function TNLFormat(ByVal TNL As String, ByVal ParamArray params() As Object) As String
            Dim newComand As String = TNL
            Dim p As String
            For i As Integer = 0 To params.Length - 1
                If TypeOf (params(i)) Is System.Enum Then
                    params(i) = CType(params(i), Integer)
                End If
                p = Convert.ToString(params(i), Globalization.CultureInfo.InvariantCulture)
                If TypeOf (params(i)) Is String And p.IndexOf(" ") >= 0 Then
                    p = "|" & p & "|"
                End If
                newComand = newComand.Replace("{" & CStr(i) & "}", p)
            Next
            Return newComand
        End Function

        Public Shared Sub ShArcRedrawSetValue(ByVal sharc As AxTNXEDITORLib.AxTNxeditor, ByVal value As Boolean)
            Dim newValue As New OnOff(value)
            sharc.Tag = value
            sharc.TNLexecute(TNLFormat("APPLICATION_FLAGREDRAW {0}", newValue))
        End Sub

        Public Shared Sub ShArcRedrawReset(ByVal sharc As AxTNXEDITORLib.AxTNxeditor)
            ShArcRedrawReset(sharc, False)
        End Sub

        Public Shared Sub ShArcRedrawReset(ByVal sharc As AxTNXEDITORLib.AxTNxeditor, ByVal refresh As Boolean)
            ' Resends the flag last stored in Tag by ShArcRedrawSetValue.
            Dim newValue As New OnOff(CType(sharc.Tag, Boolean))
            sharc.TNLexecute(TNLFormat("APPLICATION_FLAGREDRAW {0}", newValue))
            If refresh Then
                sharc.TNLexecute("APPLICATION_REDRAW")
            End If
        End Sub

        Public Shared Sub ShArcCheckRedraw(ByVal sharc As AxTNXEDITORLib.AxTNxeditor)
            ' Redraws only when the stored flag is False.
            If Not CType(sharc.Tag, Boolean) Then
                sharc.TNLexecute("APPLICATION_REDRAW")
            End If
        End Sub

    End Class
End Namespace
