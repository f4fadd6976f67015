''' <summary>
''' Holds state shared by every linked viewer in the program: common extents, a cell size that
''' starts at -1, the viewer list, a theme collection, a refresh behavior that defaults to
''' SameCellsize and a public SkipRefreshLinked flag. viewFromPanel finds a viewer by converting the
''' control's Tag to an index into Viewers and returns Nothing when that index is out of range; a
''' Tag of Nothing converts to 0. CalculateCellsize returns the larger of world width per pixel and
''' world height per pixel, so the whole world area fits both ways: 1000 by 500 units on 200 by 200
''' pixels gives max(5, 2.5) = 5.
''' </summary>
Friend Class LinkedViewers
    Private Shared m_currentState As ViewStates
    Private Shared m_extents As New ViewerExtents
    Private Shared m_cellSize As Double = -1.0R
    Private Shared m_viewers As IList(Of Viewer) = New List(Of Viewer)(4)
    Private Shared m_themes As New Themes
    Private Shared m_refreshBehavior As ViewsRefreshBehavior = GeoVIS.ViewsRefreshBehavior.SameCellsize
    Public Shared SkipRefreshLinked As Boolean = False

    Friend Shared ReadOnly Property ShArcThemes() As Themes
        Get
            Return m_themes
        End Get
    End Property
    Friend Shared ReadOnly Property Extents() As ViewerExtents
        Get
            Return m_extents
        End Get
    End Property
    Friend Shared Property ViewsRefreshBehavior() As ViewsRefreshBehavior
        Set(ByVal value As ViewsRefreshBehavior)
            m_refreshBehavior = value
        End Set
        Get
            Return m_refreshBehavior
        End Get
    End Property
    Friend Shared Property CellSize() As Double
        Set(ByVal value As Double)
            m_cellSize = value
        End Set
        Get
            Return m_cellSize
        End Get
    End Property
    Friend Shared ReadOnly Property Viewers() As IList(Of Viewer)
        Get
            Return m_viewers
        End Get
    End Property
    Friend Shared Property CurrentState() As ViewStates
        Set(ByVal value As ViewStates)
            m_currentState = value
        End Set
        Get
            Return m_currentState
        End Get
    End Property
    Friend Shared Function viewFromPanel(ByVal panel As System.Windows.Forms.Control) As Viewer
        Dim idx As Integer = -1
        idx = Convert.ToInt32(panel.Tag)
        If (idx >= 0) And (idx <= m_viewers.Count - 1) Then Return m_viewers(idx)
        Return Nothing
    End Function
    Friend Shared Function CalculateCellsize(ByVal WorldWidth As Double,
                                ByVal WorldHeight As Double,
                                ByVal PixelWidth As Integer,
                                ByVal PixelHeight As Integer) As Double
        Dim csW As Double
        Dim csH As Double
        ' Contollo cellsize
        csW = WorldWidth / PixelWidth
        csH = WorldHeight / PixelHeight
        Return Math.Max(csW, csH)
    End Function
End Class
