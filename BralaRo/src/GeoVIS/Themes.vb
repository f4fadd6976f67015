' Fills the dictionary with the control's themes, keyed by name: it asks for the theme count, then
' for the name at each 1-based index.
Option Strict On

Imports BralaRo.GeoVIS.Utility

Namespace GeoVIS
    Public Class Themes
        Inherits Dictionary(Of String, BralaRo.GeoVIS.ViewerTheme)

        Public Function FromShArc(ByVal sharc As AxTNXEDITORLib.AxTNxeditor) As Boolean
            Dim risp As Boolean
            Dim number As Integer
            Dim themenumber As String = sharc.TNLrequest("PROJECT_NUMTHEMES")
            ' If the count does not parse, the old entries stay and False is returned.
            risp = Integer.TryParse(themenumber, number)
            If risp Then
                Me.Clear()
                Dim themeName As String
                For m As Integer = 1 To number
                    themeName = sharc.TNLrequest(Utility.TNLFormat("THEME_NAME {0}", m))
                    If themeName.Length > 0 Then
                        Dim value As New ViewerTheme(sharc, themeName)
                        ' Dictionary.Add throws if two indices report the same name.
                        Me.Add(value.Name, value)
                    End If
                Next
            End If
            Return risp
        End Function

    End Class
End Namespace
