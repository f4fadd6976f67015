' Keeps three process-wide tables, for point, arc and polygon themes, that map a theme name to a
' default legend path. Callers set an entry with the Change methods, read it back with the Path
' methods, and empty a whole table with the Clear methods. Because every table is Shared, a value
' set anywhere is seen by all code in the program.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic

Public Class DrawingSettings

    ''' <summary>
    ''' Keys are compared case-sensitively by the default string comparer, so "Roads" and "roads"
    ''' are separate themes.
    ''' </summary>
    Private Shared m_defaultLegendPoint As New Dictionary(Of String, String)
    Private Shared m_defaultLegendArc As New Dictionary(Of String, String)
    Private Shared m_defaultLegendPolygon As New Dictionary(Of String, String)
    Public Shared Sub DefaultLegendPointClear()
        m_defaultLegendPoint.Clear()
    End Sub
    Public Shared Sub DefaultLegendArcClear()
        m_defaultLegendArc.Clear()
    End Sub
    Public Shared Sub DefaultLegendPolygonClear()
        m_defaultLegendPolygon.Clear()
    End Sub

    ''' <summary>
    ''' Unlike the Change methods, Add throws if the theme is already present.
    ''' </summary>
    Private Sub DefaultLegendPointAdd(ByVal themeName As String, ByVal path As String)
        m_defaultLegendPoint.Add(themeName, path)
    End Sub
    Private Sub DefaultLegendArcAdd(ByVal themeName As String, ByVal path As String)
        m_defaultLegendArc.Add(themeName, path)
    End Sub
    Private Sub DefaultLegendPolygonAdd(ByVal themeName As String, ByVal path As String)
        m_defaultLegendPolygon.Add(themeName, path)
    End Sub
    ''' <summary>
    ''' Returns String.Empty rather than throwing when the theme has no entry, so callers can test
    ''' the result's length instead of catching KeyNotFoundException.
    ''' </summary>
    Public Shared Function DefaultLegendPointPath(ByVal themeName As String) As String
        If m_defaultLegendPoint.ContainsKey(themeName) Then Return m_defaultLegendPoint.Item(themeName)
        Return String.Empty
    End Function
    Public Shared Function DefaultLegendArcPath(ByVal themeName As String) As String
        If m_defaultLegendArc.ContainsKey(themeName) Then Return m_defaultLegendArc.Item(themeName)
        Return String.Empty
    End Function
    Public Shared Function DefaultLegendPolygonPath(ByVal themeName As String) As String
        If m_defaultLegendPolygon.ContainsKey(themeName) Then Return m_defaultLegendPolygon.Item(themeName)
        Return String.Empty
    End Function

    ''' <summary>
    ''' Removing first makes Add act as an insert-or-replace, because a plain Add on an existing key
    ''' would throw ArgumentException.
    ''' </summary>
    Public Shared Sub DefaultLegendPointChange(ByVal themeName As String, ByVal path As String)
        If m_defaultLegendPoint.ContainsKey(themeName) Then
            m_defaultLegendPoint.Remove(themeName)
        End If
        m_defaultLegendPoint.Add(themeName, path)
    End Sub
    Public Shared Sub DefaultLegendArcChange(ByVal themeName As String, ByVal path As String)
        If m_defaultLegendArc.ContainsKey(themeName) Then
            m_defaultLegendArc.Remove(themeName)
        End If
        m_defaultLegendArc.Add(themeName, path)
    End Sub
    Public Shared Sub DefaultLegendPolygonChange(ByVal themeName As String, ByVal path As String)
        If m_defaultLegendPolygon.ContainsKey(themeName) Then
            m_defaultLegendPolygon.Remove(themeName)
        End If
        m_defaultLegendPolygon.Add(themeName, path)
    End Sub

End Class
