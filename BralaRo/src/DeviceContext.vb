Imports System.Math
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ComVisible(False)>
Partial Public Class DeviceContext

#Region "GDI Operations"

    ' Constants for CreatePen() fnPenStyle parameter
    Private Const PS_SOLID = 0
    ''' <summary>
    ''' With an inside-frame pen, a wide pen stays within the rectangle's bounds instead of
    ''' straddling them.
    ''' </summary>
    Private Const PS_INSIDEFRAME = 6

    ' Pen Drawing Modes
    Private Const R2_NOTXORPEN = 10
    Private Const R2_INVERT = 6

    ' Constants for GetStockObject() nIndex parameter
    Private Const BLACK_PEN = 7

    Public Declare Function GetDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr

    Public Declare Function ReleaseDC Lib "user32" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer

    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Boolean

    Private Declare Function Rectangle Lib "gdi32" (ByVal hDC As IntPtr, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Boolean

    Private Declare Function SetROP2 Lib "gdi32" (ByVal hDC As IntPtr, ByVal nDrawMode As Integer) As Integer

    Private Declare Function SelectObject Lib "gdi32" (ByVal hDC As IntPtr, ByVal hObject As IntPtr) As IntPtr

    Private Declare Function CreatePen Lib "gdi32" (ByVal nPenStyle As Integer, ByVal nWidth As Integer, ByVal crColor As Integer) As IntPtr

    Private Declare Function GetStockObject Lib "gdi32" (ByVal nIndex As Integer) As IntPtr

    Private Structure POINTAPI
        Dim X As Integer
        Dim Y As Integer
    End Structure

    Private Declare Function MoveToEx Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByRef lpPoint As POINTAPI) As Boolean

    Private Declare Function MoveToExIntPtr Lib "gdi32" Alias "MoveToEx" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal lpPoint As IntPtr) As Boolean

    Private Declare Function LineTo Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer) As Boolean

    ''' <summary>
    ''' Draw a rectangle using XOR pen in the active device context
    ''' </summary>
    ''' <param name="X">the starting x-position</param>
    ''' <param name="Y">the starting y-position</param>
    ''' <param name="x1">the ending x-position</param>
    ''' <param name="y1">the ending x-position</param>
    ''' <remarks>this version of the method handles its own GDI handles</remarks>
    Public Sub DrawRect(ByVal X As Integer, ByVal Y As Integer, ByVal x1 As Integer, ByVal y1 As Integer)
        DrawRect(X, Y, x1, y1, 1)
    End Sub


    ''' <summary>
    ''' Draw a rectangle using XOR pen in the active device context
    ''' </summary>
    ''' <param name="X">the starting x-position</param>
    ''' <param name="Y">the starting y-position</param>
    ''' <param name="x1">the ending x-position</param>
    ''' <param name="y1">the ending x-position</param>
    ''' <remarks>this version of the method handles its own GDI handles</remarks>
    Public Sub DrawRect(ByVal X As Integer, ByVal Y As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal PenWidth As Integer)
        ' This draws straight onto the window and not through Paint, so the next repaint wipes it.
        ' Callers keep the last drawn coordinates themselves so they can erase by redrawing.
        Using d As Graphics = CreateGraphics()
            Dim hDC As IntPtr = d.GetHdc()
            ' The HDC must be released before the Graphics is used or disposed again, also when the
            ' drawing fails: a Graphics left holding it fails in its finalizer. Where gdi32 has no
            ' XOR pen (Mono), the rectangle is not drawn.
            Try
                DrawRect(X, Y, x1, y1, hDC, PenWidth)
            Catch ex As EntryPointNotFoundException
            Finally
                d.ReleaseHdc(hDC)
            End Try
        End Using
    End Sub


    ''' <summary>
    ''' Draw a rectangle using XOR pen in the active device context
    ''' </summary>
    ''' <param name="X">the starting x-position</param>
    ''' <param name="Y">the starting y-position</param>
    ''' <param name="x1">the ending x-position</param>
    ''' <param name="y1">the ending x-position</param>
    ''' <param name="hDC">the GDI handle of the device context to draw on</param>
    ''' <remarks>this version of the method expects its hDC to be passed</remarks>
    Public Shared Sub DrawRect(ByVal X As Integer, ByVal Y As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal hDC As IntPtr)
        DrawRect(X, Y, x1, y1, hDC, 1)
    End Sub

    ''' <summary>
    ''' Draw a rectangle using XOR pen in the active device context
    ''' </summary>
    ''' <param name="X">the starting x-position</param>
    ''' <param name="Y">the starting y-position</param>
    ''' <param name="x1">the ending x-position</param>
    ''' <param name="y1">the ending x-position</param>
    ''' <param name="hDC">the GDI handle of the device context to draw on</param>
    ''' <remarks>this version of the method expects its hDC to be passed</remarks>
    Public Shared Sub DrawRect(ByVal X As Integer, ByVal Y As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal hDC As IntPtr, ByVal PenWidth As Integer)
        Dim pToDraw As IntPtr

        ' create the xor pen
        pToDraw = CreatePen(PS_INSIDEFRAME, PenWidth, &H8000000F)

        ' select it into the device context
        SelectObject(hDC, pToDraw)

        ' set to xor drawing mode
        SetROP2(hDC, R2_NOTXORPEN)

        ' draw the line rectangle
        If (x1 = X) Then x1 = X + PenWidth
        If (y1 = Y) Then y1 = Y + PenWidth
        Rectangle(hDC, X, Y, x1, y1)

        ' re-select the old object
        SelectObject(hDC, GetStockObject(BLACK_PEN))

        ' delete the temporary pen
        DeleteObject(pToDraw)
        SelectObject(hDC, pToDraw)
    End Sub

    Public Sub DrawLine(ByVal ToX As Integer, ByVal ToY As Integer)
        DrawLine(ToX, ToY, -1, -1)
    End Sub

    ''' <summary>
    ''' Draw a line using XOR pen in the active device context
    ''' </summary>
    ''' <param name="ToX">the ending x-position</param>
    ''' <param name="ToY">the ending y-position</param>
    ''' <remarks>This version of the method expects the previous character to be erased</remarks>
    Public Sub DrawLine(ByVal ToX As Integer, ByVal ToY As Integer, ByVal FromX As Integer, ByVal FromY As Integer)

        DrawLine(ToX, ToY, FromX, FromY, 1)

    End Sub

    ''' <summary>
    ''' Draw a line using XOR pen in the active device context
    ''' </summary>
    ''' <param name="ToX">the ending x-position</param>
    ''' <param name="ToY">the ending y-position</param>
    ''' <remarks>This version of the method expects the previous character to be erased</remarks>
    Public Sub DrawLine(ByVal ToX As Integer, ByVal ToY As Integer, ByVal FromX As Integer, ByVal FromY As Integer, ByVal PenWidth As Integer)

        'Create a graphics object from the current Canvas
        Using d As Graphics = CreateGraphics()

            'Get the device context's handle
            Dim hDC As IntPtr = d.GetHdc()

            Try
                DrawLine(ToX, ToY, FromX, FromY, PenWidth, hDC)
            Catch ex As EntryPointNotFoundException
            Finally
                d.ReleaseHdc(hDC)
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Draw an XOR line in the active device context
    ''' </summary>
    ''' <param name="ToX">the ending x-position</param>
    ''' <param name="ToY">the ending y-position</param>
    ''' <remarks>This version of the method expects the previous character to be erased</remarks>
    Public Shared Sub DrawLine(ByVal ToX As Integer, ByVal ToY As Integer, ByVal FromX As Integer, ByVal FromY As Integer, ByVal PenWidth As Integer, ByVal hDC As IntPtr)

        Dim lPen As Long

        lPen = CType(CreatePen(PS_INSIDEFRAME, PenWidth, &H8000000F), Long)

        'Use it to draw with.
        SelectObject(hDC, CType(lPen, IntPtr))

        'Use XOR mode to draw with
        SetROP2(hDC, R2_NOTXORPEN)

        Dim OrgPos As POINTAPI

        ' Negative From coordinates mean "start at the DC's current pen position". The
        ' two-argument overload relies on this by passing -1, -1.
        If (FromX >= 0 And FromY >= 0) Then
            'Move to the initial line position
            MoveToEx(hDC, FromX, FromY, OrgPos)
        End If

        ' draw the line
        Call LineTo(hDC, ToX, ToY)

        If (FromX >= 0 And FromY >= 0) Then
            ' move it back to the original position
            MoveToExIntPtr(hDC, OrgPos.X, OrgPos.Y, IntPtr.Zero)
        End If

        SelectObject(hDC, GetStockObject(BLACK_PEN))

        'We're done, so delete the pen
        DeleteObject(CType(lPen, IntPtr))

        'Re-select the old pen into the picture and Release the device context
        SelectObject(hDC, CType(lPen, IntPtr))

    End Sub

#End Region

    Dim _lastYBar As Integer
    Public Sub DrawHBar(ByVal Y As Integer, ByVal RedrawPrevious As Boolean, ByVal Reset As Boolean)
        ' Any GDI error skips the rest silently, so _lastYBar may keep its old value.
        On Error GoTo L0

        If (RedrawPrevious) Then
            ' erase the previous bar
            If (_lastYBar <> 0) Then
                DrawLine(Me.Width, _lastYBar, 0, _lastYBar)
            End If
        End If

        ' Reset only forgets the last position and draws nothing. Use it when the bar's pixels are
        ' already gone or have just been XORed away.
        If (Reset) Then
            _lastYBar = 0
        Else
            ' draw the new bar
            If (Y >= 0) Then
                DrawLine(Me.Width, Y, 0, Y)
                _lastYBar = Y
            End If
        End If
L0:
    End Sub

    Dim _lastXBar As Integer
    Public Sub DrawVBar(ByVal X As Integer, ByVal RedrawPrevious As Boolean, ByVal Reset As Boolean)
        On Error GoTo L0

        If (RedrawPrevious) Then
            ' erase the previous bar
            If (_lastXBar <> 0) Then
                DrawLine(_lastXBar, Me.Height, _lastXBar, 0)
            End If
        End If

        If (Reset) Then
            _lastXBar = 0
        Else
            ' draw the new bar
            If (X >= 0) Then
                DrawLine(X, Me.Height, X, 0)
                _lastXBar = X
            End If
        End If
L0:
    End Sub

#Region "Protected variables"

    ' Lock all propagations (generic lock)
    Protected Friend m_isLinked As Boolean = True
    ' Lock all propagations (generic lock)
    Protected Friend m_isLocked As Boolean = False

    ' ** DEVICE CONTEXT CONTROL VARIABLES *** 

    Protected Friend m_isDrawing As Boolean = False
    Private m_sharc As AxTNXEDITORLib.AxTNxeditor
    Private m_extents As ViewerExtents
    ''' <summary>
    ''' A value of -1 means the scale is unknown. Values ≤ 0 make RefreshView derive or read back a
    ''' new one.
    ''' </summary>
    Private m_cellSize As Double = -1 ' euclidean units for pixel
    ''' <summary>
    ''' A value of -1 means no drag is in progress. MouseDown sets the start point and MouseUp
    ''' resets all four fields.
    ''' </summary>
    Private m_startX As Integer = -1 ' starting X in pixels
    Private m_startY As Integer = -1 ' starting Y in pixels
    Private m_endX As Integer = -1 ' ending X in pixels
    Private m_endY As Integer = -1 ' end Y in pixels
    Private m_currentState As DeviceContextStates = DeviceContextStates.Pan

    Private m_panBitmap As Bitmap
    Private m_panDrawing As Boolean = False
    Private m_showToolbar As Boolean = True
    Private m_currentCursor As System.Windows.Forms.Cursor = Nothing
    Private m_toolbarRect As New Rectangle

    Private Class ToolbarBtn
        Protected Friend buttonRect As New Rectangle
        Protected Friend state As Integer
        Protected Friend tooltipText As String = String.Empty
    End Class

    ''' <summary>
    ''' Actions of the toolbar buttons that are not a DeviceContextStates value (those are 0 and 1).
    ''' </summary>
    Private Enum ToolbarActions
        ZoomAll = 100
        LinkView = 101
        ActivateView = 102
    End Enum


    ''' <summary>
    ''' Buttons are only ever added, never removed. DrawHeader refreshes their rectangles, text and
    ''' action on each redraw.
    ''' </summary>
    Private m_buttons As IList(Of ToolbarBtn) = New List(Of ToolbarBtn)(10)

    ''' <summary>
    ''' This is the XOR highlight currently on screen. It is empty when none is drawn, and the same
    ''' rectangle is drawn again to erase it.
    ''' </summary>
    Private m_lastHighlightRect As New Rectangle

    ' TEMPORARY
    Protected Friend m_suspendRedraw As Boolean = False

#End Region

#Region "Events"

    ' Hook up PropertyChanged Event
    Public Event PropertyChanged(ByVal sender As DeviceContext, ByVal propertyValue As ViewProperties)

#End Region

#Region "Constructors\Destuctors"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        m_extents = New ViewerExtents()
        ' m_currentState starts as Pan, so this assignment differs from it and runs the setter's
        ' cursor selection. Assigning the current value is a no-op.
        CurrentState = DeviceContextStates.IntegratedZoom
        ' Captured after the state's cursor is applied. MouseMove and MouseUp restore this cursor
        ' when the pointer leaves the toolbar.
        m_currentCursor = Cursor
    End Sub

    Public Property IsLocked() As Boolean
        Get
            Return m_isLocked
        End Get
        Set(ByVal value As Boolean)
            m_isLocked = value
        End Set
    End Property

#End Region

#Region "Properties"

    Public Property ShowToolbar() As Boolean
        Get
            Return Me.m_showToolbar
        End Get
        Set(ByVal value As Boolean)
            Dim forceRefresh As Boolean = m_showToolbar
            m_showToolbar = value

            ' Only a real toggle repaints. Hiding restores the cached map over the toolbar area,
            ' or redraws it if nothing is cached. Showing just paints the header on top.
            If (forceRefresh <> m_showToolbar) Then
                Using g As Graphics = CreateGraphics()
                    If (Not m_showToolbar) Then
                        ' draw the previous picture in the control's memory
                        If (m_panBitmap IsNot Nothing) Then
                            g.DrawImage(m_panBitmap, 0, 0)
                        Else
                            RefreshView(g, ClientRectangle.Width, ClientRectangle.Height)
                        End If
                    Else
                        ' draw the header
                        DrawHeader(g, ClientRectangle.Width, ClientRectangle.Height)
                    End If
                End Using
            End If
        End Set
    End Property

    ''' <summary>
    ''' Change what the mouse does in the DeviceContext, pan, zoom etc
    ''' Call DrawHeader if you change this property to draw the new header
    ''' </summary>
    Public Property CurrentState() As DeviceContextStates
        Get
            Return m_currentState
        End Get
        Set(ByVal value As DeviceContextStates)
            ' change the cursor appearance depending on the new state and persist
            If (value <> m_currentState) Then
                m_currentState = value
                Dim c As Cursor = Nothing

                Select Case m_currentState
                    Case DeviceContextStates.IntegratedZoom
                        ' Cursor creation failures are swallowed and replaced by a stock cursor
                        ' below.
                        Try
                            c = CursorFactory.ZoomRectCursor
                        Catch
                        End Try
                        If (c Is Nothing) Then c = Cursors.Cross

                    Case DeviceContextStates.Pan
                        Try
                            c = CursorFactory.PanCursor
                        Catch
                        End Try
                        ' dynamic cursor creation failed
                        If (c Is Nothing) Then c = Cursors.SizeAll

                    Case Else
                        c = Cursors.Default
                End Select

                If (c IsNot Nothing) Then
                    Cursor = c
                    m_currentCursor = c
                End If
            End If
        End Set
    End Property

    Public Property ShArc() As AxTNXEDITORLib.AxTNxeditor
        Get
            Return m_sharc
        End Get
        Protected Friend Set(ByVal value As AxTNXEDITORLib.AxTNxeditor)

            ' A locked view keeps its engine. Nothing is ignored, so there is no way to detach
            ' through this setter.
            If (value Is m_sharc) Or (m_isLocked) Then Return

            If (value IsNot Nothing) Then

                ' detach
                Try
                    RemoveHandler m_sharc.ExtentChange, AddressOf m_sharc_ExtentChange
                Catch
                End Try


                ' hook up to the new ShArc
                m_sharc = value
                AddHandler m_sharc.ExtentChange, AddressOf m_sharc_ExtentChange

                ' get the extents and cell size
                Dim newExtents As ViewerExtents = ViewerExtents.FromString(m_sharc.TNLrequest("ZOOM_CURREXTREME"))
                m_extents.CopyFrom(newExtents)
            End If
        End Set
    End Property

    Private Sub m_sharc_ExtentChange(ByVal sender As Object, ByVal e As AxTNXEDITORLib._DTNxeditorEvents_ExtentChangeEvent)

        ' A locked view ignores the engine's extent changes entirely.
        If (Not m_isLocked) Then
            linkedExtentChanged(New ViewerExtents(e.xmin, e.ymin, e.xmax, e.ymax))
        End If
    End Sub

    ''' <summary>
    ''' This will be only called by viewer property as "ByPass"
    ''' </summary>
    Friend Function linkedExtentChanged(ByVal sharcExtents As ViewerExtents) As Boolean

        Dim repaintRequired As Boolean = False

        ' these propagation will be discarded if isLocked or isLinked = false
        If m_isLinked And Not m_isDrawing And Not m_sharc Is Nothing Then

            ' set the new extent values        
            If m_extents <> sharcExtents Then
                ' The repaint happens only when CopyFrom reports True, and the return value tells
                ' the caller whether one happened.
                If (m_extents.CopyFrom(sharcExtents)) Then
                    repaintRequired = True
                    RefreshView()
                End If
            End If
        End If
        Return repaintRequired
    End Function

    ' draw the device context on screen
    Public Sub RefreshView()
        ' Skipped while a pan frame is being composed, so the full redraw cannot overwrite the
        ' frame in progress.
        If (m_panDrawing) Then Return
        If (Me.DesignMode) Then Return

        Using g As Graphics = CreateGraphics()
            RefreshView(g, ClientRectangle.Width, ClientRectangle.Height)
        End Using
    End Sub

    ''' <summary>
    ''' Redraw the owned views background picture, centered around m_extents
    ''' </summary>
    ''' <param name="devContext">the device context to draw on</param>
    ''' <param name="width">the width in pixels</param>
    ''' <param name="height">the height in pixels</param>
    ''' <remarks>this method is called also by DevcieContextControl to export images or print</remarks>
    Protected Friend Sub RefreshView(ByVal devContext As Graphics, ByVal width As Integer, ByVal height As Integer)

        If (m_panDrawing) Then Return
        If (Me.DesignMode) Then Return
        ' m_suspendRedraw blocks every redraw path that goes through this method, including Paint
        ' when no bitmap is cached.
        If (m_suspendRedraw) Then Return

        Dim refresh As Boolean

        Dim centerX, centerY, halfWidthMeters, halfHeightMeters As Double

        ' remember previuos extents to control if fire thepropertychanged event
        Dim prevExtents As ViewerExtents = New ViewerExtents(m_extents)

        ' draw at the requested cellsize on a large extent
        ' when zooming, myCellSize will be <> 0 and m_extents will be recalculated in the RefreshView
        ' when panning, m_extent will contain the panned extent
        ' when just redrawing, the extent will be the control's extent

        Dim newExtents As ViewerExtents = m_extents

        ' Recalculate cellsize on control resized

        If m_sharc Is Nothing And m_cellSize <= 0 Then

            m_cellSize = LinkedViewers.CalculateCellsize(newExtents.Width, newExtents.Height, width, height)

        End If

        ' Half extents follow from pixels times cell size. For example, 800 px at 2.5 units per
        ' pixel gives ±1000 units around the centre.
        halfWidthMeters = width * m_cellSize / 2
        halfHeightMeters = height * m_cellSize / 2

        If Not m_sharc Is Nothing Then
            ' get the current sharc cell size based on the desired display extents
            If ((m_isLinked And Not m_isDrawing And Not m_isLocked) Or Not m_extents.IsValid) Then

                ' if in this state, must recalc the extent based ont the new size
                Dim rEx As ViewerExtents = ViewerExtents.FromString(m_sharc.TNLrequest("ZOOM_CURREXTREME"))

                ' With no known cell size, the engine's extent is taken verbatim. Otherwise only
                ' the engine's centre is taken and the current scale is kept.
                If (Me.m_cellSize <= 0) Then
                    ' synchronize m_extent center and scale with the linking group
                    newExtents.CopyFrom(rEx)
                    ' keep current extents
                Else
                    centerX = rEx.CenterX
                    centerY = rEx.CenterY
                    newExtents.Xmin = centerX - halfWidthMeters
                    newExtents.Xmax = centerX + halfWidthMeters
                    newExtents.Ymin = centerY - halfHeightMeters
                    newExtents.Ymax = centerY + halfHeightMeters
                End If

            ElseIf Me.m_cellSize > 0 Then
                ' in this state we extract the centerpoint from current extent and get a new cellsize
                centerX = newExtents.CenterX
                centerY = newExtents.CenterY
                newExtents.Xmin = centerX - halfWidthMeters
                newExtents.Xmax = centerX + halfWidthMeters
                newExtents.Ymin = centerY - halfHeightMeters
                newExtents.Ymax = centerY + halfHeightMeters
            End If

        Else
            ' sharc is null

            ' keep current extents if (m_isLinked and Not m_isDrawing)
            If (m_isLinked AndAlso Not m_isDrawing) Then
                newExtents.CopyFrom(LinkedViewers.Extents)
            End If

            ' use the requested cell size and the projection extent
            If (Me.m_cellSize > 0) Then
                centerX = newExtents.CenterX
                centerY = newExtents.CenterY
                newExtents.Xmin = centerX - halfWidthMeters
                newExtents.Xmax = centerX + halfWidthMeters
                newExtents.Ymin = centerY - halfHeightMeters
                newExtents.Ymax = centerY + halfHeightMeters
            End If

        End If

        newExtents = Nothing

        ' get the front-most active view
        Dim parentFrame As Viewer = ParentView
        Dim activeFrame As Viewer = Nothing
        ' The active frame is the first viewer in LinkedViewers.Viewers with Activate set. If none
        ' is active, activeFrame stays Nothing.
        For Each item As Viewer In LinkedViewers.Viewers
            If item.Activate Then
                activeFrame = item
                Exit For
            End If
        Next

        Dim sharc As AxTNXEDITORLib.AxTNxeditor = Nothing
        Dim theme As ViewerTheme = Nothing
        Dim activeThemes As Themes = Nothing

        ' The same engine is configured first with this view's theme visibility and legends, then
        ' drawn, then set back to the active view's themes below. This leaves the engine in the
        ' active view's state after this view has painted.
        If Not parentFrame Is Nothing Then

            ' active themes to redraw 
            activeThemes = New Themes

            ' hide the work screen
            Utility.ShArcRedrawSetValue(m_sharc, False)

            ' set current active view themes
            If Not activeFrame Is Nothing Then
                activeThemes = CType(activeFrame.Themes, Themes)
            End If

            For Each tpair As KeyValuePair(Of String, ViewerTheme) In parentFrame
                theme = tpair.Value
                If theme IsNot Nothing Then
                    ' Put on ShArc the original one
                    theme.ShArcArcsVisible = theme.InternalObjects.ArcsVisible
                    theme.ShArcPointsVisible = theme.InternalObjects.PointsVisible
                    theme.ShArcPolygonsVisible = theme.InternalObjects.PolygonsVisible
                    theme.ShArcRasterVisible = theme.InternalObjects.RasterVisible
                    If theme.LegendPointPath.Length > 0 Then m_sharc.TNLexecute(Utility.TNLFormat("THEME_LOADLEGEND {0} {1} POINT", theme.Name, theme.LegendPointPath))
                    If theme.LegendArcPath.Length > 0 Then m_sharc.TNLexecute(Utility.TNLFormat("THEME_LOADLEGEND {0} {1} ARC", theme.Name, theme.LegendArcPath))
                    If theme.LegendPolygonPath.Length > 0 Then m_sharc.TNLexecute(Utility.TNLFormat("THEME_LOADLEGEND {0} {1} POLYGON", theme.Name, theme.LegendPolygonPath))
                End If
            Next

            parentFrame.ImageCombineRgbThemes()

            ' show the work screen
            Utility.ShArcRedrawReset(m_sharc)

        End If


        ' New implementation with double-buffering (more flicker free)
        ' See http://msdn.microsoft.com/en-us/library/2e853zfe.aspx

        refresh = True

        ' Flicker Free drawing - PAN
        If (Me.m_panBitmap IsNot Nothing) Then
            m_panBitmap.Dispose()
        End If

        ' The bitmap takes the target's resolution. It holds the map without the header, which is
        ' drawn on the target only.
        m_panBitmap = New Bitmap(width, height, devContext)
        Using g As Graphics = Graphics.FromImage(m_panBitmap)
            Dim hDC As IntPtr = g.GetHdc()

            ' draw everything on the device context passed
            If m_sharc IsNot Nothing Then
                m_sharc.TNLexecute(Utility.TNLFormat("HDC_DRAW {0} {1} {2} {3} {4} {5} {6}", hDC.ToInt32(), 0, 0, width, height, m_extents, IIf(parentFrame.ShowEditHandle, "SHOWHANDLES", String.Empty)))

                Dim dCellSize As Double

                ' The engine's cell size is parsed in invariant culture. If parsing fails,
                ' m_cellSize keeps its previous value, which may still be -1.
                If Double.TryParse(m_sharc.TNLrequest("HDC_DRAW_LAST_CELLSIZE"), Globalization.NumberStyles.Any, System.Globalization.CultureInfo.InvariantCulture, dCellSize) Then
                    Me.Cellsize = dCellSize
                End If
            End If

            g.ReleaseHdc(hDC)
        End Using


        ' Draw a header on it
        devContext.DrawImage(m_panBitmap, 0, 0)

        If refresh Then
            DrawHeader(devContext, width, height)
        End If

        ' at this point themes are correctely drawn and we can restore the redraw
        If Not activeThemes Is Nothing Then

            ' suspend redraw
            Utility.ShArcRedrawSetValue(m_sharc, False)

            For Each tpair As KeyValuePair(Of String, ViewerTheme) In activeThemes
                theme = Nothing
                theme = tpair.Value
                If theme IsNot Nothing Then
                    ' Put on ShArc the original one
                    theme.ShArcArcsVisible = theme.InternalObjects.ArcsVisible
                    theme.ShArcPointsVisible = theme.InternalObjects.PointsVisible
                    theme.ShArcPolygonsVisible = theme.InternalObjects.PolygonsVisible
                    theme.ShArcRasterVisible = theme.InternalObjects.RasterVisible
                    If theme.LegendPointPath.Length > 0 Then m_sharc.TNLexecute(Utility.TNLFormat("THEME_LOADLEGEND {0} {1} POINT", theme.Name, theme.LegendPointPath))
                    If theme.LegendArcPath.Length > 0 Then m_sharc.TNLexecute(Utility.TNLFormat("THEME_LOADLEGEND {0} {1} ARC", theme.Name, theme.LegendArcPath))
                    If theme.LegendPolygonPath.Length > 0 Then m_sharc.TNLexecute(Utility.TNLFormat("THEME_LOADLEGEND {0} {1} POLYGON", theme.Name, theme.LegendPolygonPath))
                End If
            Next

            If Not activeFrame Is Nothing Then
                activeFrame.ImageCombineRgbThemes()
            End If

            Utility.ShArcRedrawReset(m_sharc)
        End If

        ' calcolate again cx, cy, width, height in case of "frame resizing"
        halfWidthMeters = width * m_cellSize
        halfHeightMeters = height * m_cellSize

        ' With no positive cell size, m_extents is left exactly as drawn.
        If ((halfWidthMeters > 0) And (halfHeightMeters > 0)) Then

            ' extent management
            ' don't look into sharc for resizing
            ' take current's sharc width and convert to mt for the extent manangement
            centerX = m_extents.CenterX
            centerY = m_extents.CenterY
            With m_extents
                .Xmin = centerX - (halfWidthMeters / 2)
                .Xmax = centerX + (halfWidthMeters / 2)
                .Ymin = centerY - (halfHeightMeters / 2)
                .Ymax = centerY + (halfHeightMeters / 2)
            End With
        End If

        ' # *** LINKED VIEWER MANAGEMENT ***

        If m_isLinked And m_isDrawing And Not m_sharc Is Nothing Then
            ' checks: if the extent and celll sizes correspond between sharc and m_extents
            Dim sharcExtent As ViewerExtents = New ViewerExtents
            ' Measured from the engine's own extent and client size, so the engine keeps its
            ' current scale unless SameCellsize overrides it.
            Dim lcellSize As Double = Me.getShArcCellsize(sharcExtent)
            Dim otherExtents As ViewerExtents

            ' Se solo uno è linkato, viene mandato il messaggio con F0F0F0
            ' alla nuova che utilizza il vecchio cellsize
            If (LinkedViewers.ViewsRefreshBehavior = ViewsRefreshBehavior.SameCellsize) Then
                lcellSize = m_cellSize
            End If


            otherExtents = New ViewerExtents
            halfWidthMeters = m_sharc.ClientRectangle.Width * lcellSize / 2
            halfHeightMeters = m_sharc.ClientRectangle.Height * lcellSize / 2

            With otherExtents
                .Xmin = Me.m_extents.CenterX - halfWidthMeters
                .Xmax = Me.m_extents.CenterX + halfWidthMeters
                .Ymin = Me.m_extents.CenterY - halfHeightMeters
                .Ymax = Me.m_extents.CenterY + halfHeightMeters
            End With

            ' ZOOM_WINDOW is sent only when the engine differs from the target, so an unchanged
            ' extent causes no extra engine redraw.
            If (otherExtents <> sharcExtent) Then
                m_sharc.TNLexecute(Utility.TNLFormat("ZOOM_WINDOW {0} 0", otherExtents))

                ' fix Mantis 0000201: Synchronization problem
                Utility.ShArcCheckRedraw(m_sharc)
            End If
        End If

        ' PropertyChanged fires only when the extents actually changed during this call.
        If prevExtents <> m_extents Then RaiseEvent PropertyChanged(Me, ViewProperties.Extents)

        ' set the isDrawing to false
        m_isDrawing = False

        ' reset the screen bars
        DrawHBar(-1, True, False)
        DrawVBar(-1, True, False)

    End Sub

#End Region

#Region "Properties: Extent and cellsize (accessors)"

    Public ReadOnly Property Extents() As ViewerExtents
        Get
            Return m_extents
        End Get
    End Property

    Public Property Cellsize() As Double
        Get
            Return m_cellSize
        End Get
        Protected Friend Set(ByVal value As Double)
            m_cellSize = value
        End Set
    End Property

#End Region

#Region "Properties: ParentFrame and IsLinked (key synchronization properties used by LinkedViews)"

    Public ReadOnly Property ParentView() As Viewer
        Get
            Return LinkedViewers.viewFromPanel(Parent)
        End Get
    End Property

    Public Property IsLinked() As Boolean
        Get
            Return m_isLinked
        End Get
        Set(ByVal value As Boolean)
            ' Relinking with a different centre adopts the group's extents, and with SameCellsize
            ' also the group's cell size, then redraws. Any other toggle only repaints the header
            ' so the link icon changes.
            Dim prevValue As Boolean = m_isLinked
            m_isLinked = value

            If (m_isLinked <> prevValue) Then
                ' The behavior changes whether the view is unlinked. 
                ' Fix for bug mantis 0000235
                If m_isLinked AndAlso (Extents.CenterX <> LinkedViewers.Extents.CenterX Or Extents.CenterY <> LinkedViewers.Extents.CenterY) Then
                    m_extents.CopyFrom(LinkedViewers.Extents)
                    If (LinkedViewers.ViewsRefreshBehavior = ViewsRefreshBehavior.SameCellsize) Then
                        m_cellSize = LinkedViewers.CellSize
                    End If
                    ' Refresh this single view.
                    RefreshView()
                Else
                    Using g As Graphics = CreateGraphics()
                        ' Update the Link toggle button icon
                        DrawHeader(g, ClientRectangle.Width, ClientRectangle.Height, True)
                    End Using
                End If
            End If
        End Set
    End Property

#End Region

#Region "Control: size, DrawHeader: buttons, scale(cellsize) text"


    Private Sub DrawHeader(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer)
        DrawHeader(g, width, height, False)
    End Sub

    Private Sub DrawHeader(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal erasePrevious As Boolean)

        Dim h, w As Integer
        Dim parentFrame As Viewer = ParentView
        h = 0
        w = 0

        ' With a caption, the header is at least one font line tall even if the toolbar is hidden.
        If Not parentFrame Is Nothing AndAlso Not parentFrame.Caption Is Nothing Then
            h = FontHeight
        End If

        ' remove any previous highlight and erase previous rectangle
        m_lastHighlightRect.X = 0
        m_lastHighlightRect.Y = 0
        m_lastHighlightRect.Width = 0
        m_lastHighlightRect.Height = 0

        ' *** TOOLBAR BUTTONS MANAGEMENT ***
        If m_showToolbar Then
            Dim LinkButton, panButton, zoomButton, fullViewButton, activateViewButton As Icon
            LinkButton = My.Resources.LinkView

            If Not IsLinked Then
                LinkButton = My.Resources.UnlinkView
            End If

            zoomButton = My.Resources.Zoom
            panButton = My.Resources.Pan
            fullViewButton = My.Resources.Earth
            activateViewButton = My.Resources.ActivateView

            ' calculate width and heigth for the toolbar based on the buttons sizes
            If (zoomButton IsNot Nothing) Then
                w += zoomButton.Width
                h = CInt(IIf(zoomButton.Height > h, zoomButton.Height, h))
            End If

            If (LinkButton IsNot Nothing) Then
                w += IIf(w > 0, 5, 0) + LinkButton.Width
                h = CInt(IIf(LinkButton.Height > h, LinkButton.Height, h))
            End If

            If (panButton IsNot Nothing) Then
                w += IIf(w > 0, 5, 0) + panButton.Width
                h = CInt(IIf(panButton.Height > h, panButton.Height, h))
            End If

            If (fullViewButton IsNot Nothing) Then
                w += IIf(w > 0, 5, 0) + fullViewButton.Width
                h = CInt(IIf(fullViewButton.Height > h, fullViewButton.Height, h))
            End If

            If (activateViewButton IsNot Nothing) Then
                w += IIf(w > 0, 5, 0) + activateViewButton.Width
                h = CInt(IIf(activateViewButton.Height > h, activateViewButton.Height, h))
            End If

            ' Width is the icons plus 5 px between them plus 4 px padding. For example, five 16 px
            ' icons give 80 + 20 + 4 = 104 px. Height is the tallest icon or the font height, plus
            ' 4.
            w += IIf(w > 0, 4, 0)
            h += IIf(h > 0, 4, 0)

            If w > 0 Then

                Dim x, y As Integer
                Dim brush As Brush
                Dim rect As Rectangle
                Dim c1 As Color
                Dim c2 As Color

                ' The toolbar sits 5 px from the top and right edges. The icons start 2 px inside
                ' it.
                x = width - w - 5
                y = 5

                rect = New Rectangle(x, y, w, h)
                c1 = Color.FromArgb(160, Color.SteelBlue)
                c2 = Color.FromArgb(160, Color.White)
                brush = New Drawing.Drawing2D.LinearGradientBrush(rect, c2, c1, Drawing.Drawing2D.LinearGradientMode.Vertical)

                ' The gradient has alpha 160, so repainting over an old toolbar without restoring
                ' the map would darken it further.
                If (m_panBitmap Is Nothing = False) And erasePrevious Then
                    g.DrawImage(m_panBitmap, rect, rect, GraphicsUnit.Pixel)
                End If

                g.FillRectangle(brush, rect)
                brush.Dispose()

                m_toolbarRect.X = x
                m_toolbarRect.Y = y
                m_toolbarRect.Width = w
                m_toolbarRect.Height = h

                y += 2
                x += 2
                ' Buttons are reused by index across redraws in the order ZoomAll, Pan, Zoom,
                ' Activate, Link. The empty Catch turns an out-of-range index into a new button.
                Dim btnIndex As Integer = -1
                Dim button As ToolbarBtn = Nothing

                ' zoom-all
                If (fullViewButton IsNot Nothing) Then
                    btnIndex += 1
                    Try
                        button = m_buttons.Item(btnIndex)
                    Catch
                    End Try
                    If (button Is Nothing) Then
                        button = New ToolbarBtn
                        m_buttons.Add(button)
                    End If

                    g.DrawIcon(fullViewButton, x, y)

                    button.buttonRect.X = x
                    button.buttonRect.Y = y
                    button.buttonRect.Width = fullViewButton.Width
                    button.buttonRect.Height = fullViewButton.Height
                    button.tooltipText = "Zoom Project"
                    ' state holds either a ToolbarActions value or a DeviceContextStates value.
                    ' MouseDown tests the actions first and casts anything else to a state, so the
                    ' two sets of values must not overlap.
                    button.state = ToolbarActions.ZoomAll
                    button = Nothing

                    x += (fullViewButton.Width + 5)
                End If

                ' pan
                If (panButton IsNot Nothing) Then
                    btnIndex += 1
                    Try
                        button = m_buttons.Item(btnIndex)
                    Catch
                    End Try
                    If (button Is Nothing) Then
                        button = New ToolbarBtn
                        m_buttons.Add(button)
                    End If

                    g.DrawIcon(panButton, x, y)

                    button.buttonRect.X = x
                    button.buttonRect.Y = y
                    button.buttonRect.Width = panButton.Width
                    button.buttonRect.Height = panButton.Height
                    button.tooltipText = "Dynamic Panning"
                    button.state = DeviceContextStates.Pan
                    button = Nothing

                    x += (panButton.Width + 5)
                End If

                ' zoom in and out
                If (zoomButton IsNot Nothing) Then
                    btnIndex += 1
                    Try
                        button = m_buttons.Item(btnIndex)
                    Catch
                    End Try
                    If (button Is Nothing) Then
                        button = New ToolbarBtn
                        m_buttons.Add(button)
                    End If

                    g.DrawIcon(zoomButton, x, y)

                    button.buttonRect.X = x
                    button.buttonRect.Y = y
                    button.buttonRect.Width = zoomButton.Width
                    button.buttonRect.Height = zoomButton.Height
                    button.tooltipText = "Zoom rectangle, in/out"
                    button.state = DeviceContextStates.IntegratedZoom
                    button = Nothing

                    x += (zoomButton.Width + 5)
                End If

                ' active view
                If (activateViewButton IsNot Nothing) Then
                    btnIndex += 1
                    Try
                        button = m_buttons.Item(btnIndex)
                    Catch
                    End Try
                    If (button Is Nothing) Then
                        button = New ToolbarBtn
                        m_buttons.Add(button)
                    End If

                    g.DrawIcon(activateViewButton, x, y)

                    button.buttonRect.X = x
                    button.buttonRect.Y = y
                    button.buttonRect.Width = activateViewButton.Width
                    button.buttonRect.Height = activateViewButton.Height
                    button.tooltipText = "Activate and edit this view"
                    button.state = ToolbarActions.ActivateView
                    button = Nothing

                    x += (activateViewButton.Width + 5)
                End If

                ' toggle lock
                If (LinkButton IsNot Nothing) Then
                    btnIndex += 1
                    Try
                        button = m_buttons.Item(btnIndex)
                    Catch
                    End Try
                    If (button Is Nothing) Then
                        button = New ToolbarBtn
                        m_buttons.Add(button)
                    End If

                    g.DrawIcon(LinkButton, x, y)
                    button.buttonRect.X = x
                    button.buttonRect.Y = y
                    button.buttonRect.Width = LinkButton.Width
                    button.buttonRect.Height = LinkButton.Height
                    If IsLinked Then
                        button.tooltipText = "Unlink this view from the others"
                    Else
                        button.tooltipText = "Link this view to the others"
                    End If
                    button.state = ToolbarActions.LinkView
                    button = Nothing
                End If

            End If
        Else
            m_toolbarRect = New Rectangle
        End If

        ' Draw the frame's caption, below the toolbar
        If (Not parentFrame Is Nothing) AndAlso (Not parentFrame.Caption Is Nothing) Then
            Dim x, y, w1 As Integer

            x = 5
            y = 5
            ' The caption box runs from x = 5 up to the toolbar's left edge, or to 5 px short of
            ' the right edge when there is no toolbar.
            w1 = CInt(IIf(Not m_toolbarRect.IsEmpty, m_toolbarRect.X, width) - 5)

            If (w1 > 0) Then
                Dim captionRect As RectangleF
                Dim textBrush As Brush
                Dim captionFormat As StringFormat
                captionRect = New RectangleF(x, y, w1, h)
                Using fillBrush As New SolidBrush(Color.FromArgb(160, Color.White))
                    g.FillRectangle(fillBrush, captionRect)
                End Using
                textBrush = New SolidBrush(Color.Black)
                ' GenericDefault is a shared instance, so setting Trimming here changes it for
                ' every user of that instance.
                captionFormat = StringFormat.GenericDefault
                captionFormat.Trimming = StringTrimming.EllipsisCharacter
                g.DrawString(parentFrame.Caption, Font, textBrush, captionRect, captionFormat)
                textBrush.Dispose()
            End If
        End If

    End Sub

#End Region

#Region "Zoom and pan methods"
    Public Sub ZoomAll()
        ' Get the current min and max boundary values
        Dim projectExtent As ViewerExtents = ViewerExtents.FromString(m_sharc.TNLrequest("PROJECT_EXTENT"))

        ' set the new extent values
        If projectExtent.IsValid AndAlso m_extents.CopyFrom(projectExtent, 5) Then
            ' Marks this view as the source of the change, so RefreshView pushes it to the engine
            ' and ignores echoes meanwhile.
            m_isDrawing = True
            ' A cell size of -1 makes RefreshView draw m_extents as given and then take the cell
            ' size reported by the engine.
            m_cellSize = -1

            ' redraw all the views
            RefreshView()

        End If
    End Sub

    Public Sub ZoomExtents(ByVal newExtents As ViewerExtents)
        If m_extents.CopyFrom(newExtents) Then
            ' Setting cellsize to -1 allows to centralize extents syncing with control size
            m_cellSize = -1
            RefreshView()
        End If
    End Sub

#End Region

#Region "Mouse-concerned: move, down and up"

    ' Begin a rectangle, pan, etc
    Private Sub DeviceContext_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        ' A toolbar click sets the drag start to -1, so MouseMove and MouseUp do not treat it as a
        ' zoom or pan.
        If (m_toolbarRect.Contains(e.X, e.Y) And m_showToolbar) Then
            ' hide the mouse
            Cursor = Cursors.Default
            ' Check to see if the view toolbar is clicked and reset the linkage 
            For Each button As ToolbarBtn In m_buttons

                If (button.buttonRect.Contains(e.X, e.Y)) Then

                    Dim view As Viewer = ParentView

                    ' When a parent Viewer exists, the action goes through it so linked views can
                    ' follow. Otherwise this control acts alone, and Activate does nothing.
                    If view IsNot Nothing Then

                        If button.state = ToolbarActions.ZoomAll Then
                            view.ZoomAll()
                        ElseIf button.state = ToolbarActions.LinkView Then
                            view.IsLinked = Not view.IsLinked
                        ElseIf button.state = ToolbarActions.ActivateView Then
                            ' erase the button highlight
                            If Not Me.m_lastHighlightRect.IsEmpty And Me.m_showToolbar Then
                                DrawRect(Me.m_lastHighlightRect.X, Me.m_lastHighlightRect.Y, Me.m_lastHighlightRect.Right, Me.m_lastHighlightRect.Bottom, 1)
                                Me.m_lastHighlightRect.X = 0
                                Me.m_lastHighlightRect.Y = 0
                                Me.m_lastHighlightRect.Width = 0
                                Me.m_lastHighlightRect.Height = 0
                            End If
                            view.Activate = True
                        Else
                            view.CurrentState = CType(button.state, ViewStates)
                        End If

                    Else

                        If button.state = ToolbarActions.ZoomAll Then
                            ZoomAll()
                        ElseIf button.state = ToolbarActions.LinkView Then
                            Me.IsLinked = Not Me.IsLinked
                        ElseIf button.state = ToolbarActions.ActivateView Then
                            ' do nothing
                        Else
                            CurrentState = CType(button.state, DeviceContextStates)
                        End If

                    End If

                    Exit For
                End If
            Next

            ' don't start anything
            m_startX = -1
            m_startY = -1
            m_endX = -1
            m_endY = -1
        Else
            'update the starting points
            m_startX = e.X
            m_startY = e.Y
            m_endX = -1
            m_endY = -1
        End If

    End Sub

    ' Show cellsizes and draw the current zoom rectangle
    Private Sub DeviceContext_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        Dim refreshButton As Boolean = True

        ' clean up the tooltip and button hilighting
        If Not Me.m_lastHighlightRect.IsEmpty And Me.m_showToolbar Then

            ' Staying on the same button sets refreshButton False. Redrawing the highlight there
            ' would XOR it away and make it flicker.
            If Not Me.m_lastHighlightRect.Contains(e.X, e.Y) Then

                toolTip.RemoveAll()
                DrawRect(Me.m_lastHighlightRect.X, Me.m_lastHighlightRect.Y, Me.m_lastHighlightRect.Right, Me.m_lastHighlightRect.Bottom, 1)

                ' remove any previous highlight and erase previous rectangle
                Me.m_lastHighlightRect.X = 0
                Me.m_lastHighlightRect.Y = 0
                Me.m_lastHighlightRect.Width = 0
                Me.m_lastHighlightRect.Height = 0
            Else
                refreshButton = False
            End If
        End If

        ' Toolbar hover is handled only when no drag is in progress, so a drag that crosses the
        ' toolbar keeps working.
        If (m_toolbarRect.Contains(e.X, e.Y) And m_showToolbar And m_startX < 0 And m_startY < 0) Then

            ' hide the mouse
            Cursor = Cursors.Default

            ' Check to see if the zoom-extents toolbar is clicked and zoom extents if in zoom extents state
            If (refreshButton) Then
                ' keep this in a highlight rectangle to avoid erasing
                For Each button As ToolbarBtn In m_buttons

                    ' if clicked over the button
                    If button.buttonRect.Contains(e.X, e.Y) Then

                        ' show the tooltip 
                        toolTip.SetToolTip(Me, button.tooltipText)
                        m_lastHighlightRect.X = button.buttonRect.X - 2
                        m_lastHighlightRect.Y = button.buttonRect.Y - 2
                        m_lastHighlightRect.Width = button.buttonRect.Width + 4
                        m_lastHighlightRect.Height = button.buttonRect.Height + 4

                        ' highlight the button 
                        DrawRect(Me.m_lastHighlightRect.X, Me.m_lastHighlightRect.Y, Me.m_lastHighlightRect.Right, Me.m_lastHighlightRect.Bottom, 1)

                        Exit For

                    End If

                Next

            End If

            ' no cordinates are diplayed and no rectangle or zoom is made

        Else

            ' Clean up the header and the tooltip content
            toolTip.RemoveAll()

            ' Restore the mouse pointer to the current type
            Cursor = m_currentCursor


            If (e.Button = Windows.Forms.MouseButtons.None) Then

                ' draw the new bar position
                Dim view As Viewer = ParentView
                view.CursorPosBarChanged(e.X, e.Y)

                If Not m_sharc Is Nothing And view.ShowTooltip Then

                    ' Pixel to map conversion flips y, because screen y grows downward. For
                    ' example, Xmin 1000 at cell 2 and pixel x 50 gives 1100.
                    Dim mCoordX As Double = m_extents.Xmin + e.X * m_cellSize
                    Dim mCoordY As Double = m_extents.Ymax - e.Y * m_cellSize

                    Dim tooltip As String = m_sharc.TNLrequest(Utility.TNLFormat("PROJECT_TOOLTIPS {0} {1}", mCoordX, mCoordY))
                    tooltipIdentify.SetTooltip(Me, tooltip)
                Else
                    tooltipIdentify.RemoveAll()
                End If

            Else

                ' remove the current bars
                DrawHBar(-1, True, True)
                DrawVBar(-1, True, True)

            End If

            ' Drags need a known cell size. Between MouseUp setting -1 and RefreshView reading it
            ' back, and after a failed read, drags are ignored.
            If m_startX >= 0 And m_startY >= 0 And m_cellSize >= 0 And (e.Button = Windows.Forms.MouseButtons.Left) Then

                ' create rectangle from start point to current point
                If (m_currentState = DeviceContextStates.IntegratedZoom) Then
                    ' erase previous rectangle
                    If m_endX >= 0 And m_endY >= 0 Then
                        DrawRect(m_startX, m_startY, m_endX, m_endY, 1)
                    End If

                    ' get new current end point
                    m_endX = e.X
                    m_endY = e.Y

                    ' draw new rectangle (return to starting drawing point)
                    DrawRect(m_startX, m_startY, m_endX, m_endY, 1)
                    tooltipIdentify.RemoveAll()

                ElseIf (m_currentState = DeviceContextStates.Pan) And m_panBitmap IsNot Nothing Then
                    ' enhance flicker-free drawing with double buffering
                    m_panDrawing = True
                    Dim g As Graphics = CreateGraphics()
                    Dim bmp As Bitmap = New Bitmap(ClientRectangle.Width, ClientRectangle.Height, g)
                    Dim bmpG As Graphics = Graphics.FromImage(bmp)

                    ' show the dynamic cell being panned
                    Dim item As Point = New Point(e.X - m_startX, e.Y - m_startY)
                    Dim brush As Brush = New SolidBrush(BackColor)
                    Dim wBarrier, hBarrier, x, y As Integer

                    ' empty an inverted L with the sides equal to the movement that has been performed (negative or positive)
                    If item.X >= 0 Then
                        x = 0
                        wBarrier = item.X
                    Else
                        wBarrier = Math.Abs(item.X)
                        x = ClientRectangle.Width - wBarrier
                    End If

                    y = 0
                    hBarrier = ClientRectangle.Height
                    bmpG.FillRectangle(brush, x, y, wBarrier, hBarrier)

                    If item.Y >= 0 Then
                        y = 0
                        hBarrier = item.Y
                    Else
                        hBarrier = Math.Abs(item.Y)
                        y = ClientRectangle.Height - hBarrier
                    End If

                    x = 0
                    wBarrier = ClientRectangle.Width
                    bmpG.FillRectangle(brush, x, y, wBarrier, hBarrier)

                    ' Finally redraw the image in the same current position with a possible undefined area
                    bmpG.DrawImage(m_panBitmap, item)

                    ' Draw a header on it
                    DrawHeader(bmpG, ClientRectangle.Width, ClientRectangle.Height)

                    ' done
                    bmpG.Dispose()
                    brush.Dispose()
                    g.DrawImage(bmp, 0, 0)
                    g.Dispose()
                    bmp.Dispose()
                    m_panDrawing = False

                    tooltipIdentify.RemoveAll()

                End If
            End If
        End If
    End Sub

    ' End a rectangle, pan, etc
    Private Sub DeviceContext_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If (m_toolbarRect.Contains(e.X, e.Y) And m_showToolbar And m_startX < 0 And m_startY < 0) Then
            Cursor = Cursors.Default
        Else
            ' Restore the mouse pointer to the current type
            Cursor = m_currentCursor

            If m_startX >= 0 And m_startY >= 0 And m_cellSize >= 0 Then

                Dim centerX As Double = m_extents.CenterX
                Dim centerY As Double = m_extents.CenterY
                Dim halfWidthMeters As Double = 0
                Dim halfHeightMeters As Double = 0
                Dim maxX As Double = 0
                Dim maxY As Double = 0
                Dim minX As Double = 0
                Dim minY As Double = 0

                ' update he current extent based on client center, device context's cellsize, and distance from the center.

                If e.Button = Windows.Forms.MouseButtons.Left Then

                    ' update the current extent based on the previous and current x,y position and recalculation of the cellsize

                    If (m_currentState = DeviceContextStates.IntegratedZoom) Then


                        ' A press and release within 4 px counts as a click. It zooms in 2× around
                        ' the pressed point. Quarter-size half extents halve the width, so 2000
                        ' units become 1000.
                        If Math.Abs(e.X - m_startX) <= 4 And Math.Abs(e.Y - m_startY) <= 4 Then

                            centerX = m_extents.Xmin + m_startX * m_cellSize
                            centerY = m_extents.Ymax - m_startY * m_cellSize
                            halfWidthMeters = m_extents.Width / 4
                            halfHeightMeters = m_extents.Height / 4
                            ' center and zoom in
                            ' with centerX and centerY center and halfWidthMs x halfHeightMs extension
                            minX = centerX - halfWidthMeters
                            minY = centerY - halfHeightMeters
                            maxX = centerX + halfWidthMeters
                            maxY = centerY + halfHeightMeters

                        Else

                            ' erase previous rectangle
                            If m_endX >= 0 And m_endY >= 0 Then
                                DrawRect(m_startX, m_startY, m_endX, m_endY)
                            End If

                            m_endX = e.X
                            m_endY = e.Y
                            ' draw new rectangle
                            DrawRect(m_startX, m_startY, m_endX, m_endY)

                            ' zoom to the extents defined by the selected rectangle
                            minX = m_extents.Xmin + m_startX * m_cellSize
                            minY = m_extents.Ymax - m_startY * m_cellSize

                            maxX = m_extents.Xmin + m_endX * m_cellSize
                            maxY = m_extents.Ymax - m_endY * m_cellSize

                        End If

                    ElseIf (m_currentState = DeviceContextStates.Pan) Then

                        ' The cached image is released here, and RefreshView builds a new one.
                        If (m_panBitmap IsNot Nothing) Then m_panBitmap.Dispose()
                        m_panBitmap = Nothing
                        ' Dragging the image right by dx moves the centre left by dx × cell size.
                        ' y has the opposite sign because screen y runs downward.
                        centerX = m_extents.CenterX - ((e.X - m_startX) * m_cellSize)
                        centerY = m_extents.CenterY + ((e.Y - m_startY) * m_cellSize)
                        halfWidthMeters = m_extents.Width / 2
                        halfHeightMeters = m_extents.Height / 2
                        minX = centerX - halfWidthMeters
                        minY = centerY - halfHeightMeters
                        maxX = centerX + halfWidthMeters
                        maxY = centerY + halfHeightMeters

                    End If

                ElseIf e.Button = Windows.Forms.MouseButtons.Right Then

                    ' zoom out if rigth clicked
                    If (m_currentState <> DeviceContextStates.IntegratedZoom) Then Return

                    centerX = m_extents.Xmin + m_startX * m_cellSize
                    centerY = m_extents.Ymax - m_startY * m_cellSize
                    ' Half extents equal to the full old size double the view. For example, 2000
                    ' units wide become 4000 around the clicked point.
                    minX = centerX - m_extents.Width
                    minY = centerY - m_extents.Height
                    maxX = centerX + m_extents.Width
                    maxY = centerY + m_extents.Height

                End If

                m_extents.Xmin = minX
                m_extents.Ymin = minY
                m_extents.Xmax = maxX
                m_extents.Ymax = maxY

                ' A cell size of -1 lets RefreshView keep these extents and read the new scale
                ' back from the engine. m_isDrawing marks the change as this view's own so that it
                ' is pushed to linked engines.
                m_cellSize = -1
                m_isDrawing = True
                RefreshView()
            End If

            m_startX = -1
            m_startY = -1
            m_endX = -1
            m_endY = -1
        End If
    End Sub
#End Region

#Region "Paint Events"

    Private Sub DeviceContext_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' Must be fired when COMPLETED ONLY
        If Me.Disposing Then
            Return
        End If

        Try

            ' set the new current environment's extents and draw the canvas
            If m_isDrawing = False Then

                ' Only the first paint, or a paint with no cache, renders through the engine.
                ' Later paints reuse the cached image.
                If (m_panBitmap Is Nothing) Then
                    RefreshView(e.Graphics, ClientRectangle.Width, ClientRectangle.Height)
                Else
                    e.Graphics.DrawImage(m_panBitmap, 0, 0)

                    ' reset the screen bars
                    DrawHBar(-1, True, False)
                    DrawVBar(-1, True, False)

                    ' draw the header
                    DrawHeader(e.Graphics, ClientRectangle.Width, ClientRectangle.Height)
                End If
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' This returns the engine's own cell size from its extent and client size, and fills
    ''' getExtents ByRef. Without an engine or a parsable extent, it falls back to m_cellSize.
    ''' </summary>
    Friend Function getShArcCellsize(ByRef getExtents As ViewerExtents) As Double
        If (m_sharc Is Nothing = False) Then

            getExtents = ViewerExtents.FromString(m_sharc.TNLrequest("ZOOM_CURREXTREME"))

            ' Calculate the CellSize based on the sharc extent and the client size of the control
            If getExtents Is Nothing = False Then
                Dim lResult As Double = LinkedViewers.CalculateCellsize(getExtents.Width, getExtents.Height, m_sharc.ClientRectangle.Width, m_sharc.ClientRectangle.Height)
                Return lResult
            End If
        End If

        Return m_cellSize
    End Function

#End Region

End Class
