' Wraps one view panel whose first child control is either an AxTNxeditor ActiveX control or a
' custom DeviceContext control, and routes zoom, interaction state, caption, refresh and
' cursor-bar work to whichever one is present. getControl reads that child from Panel, so most
' members do nothing until Panel is assigned. Per-view themes are held in a Themes dictionary that
' is filled from the AxTNxeditor control and kept in step by parsing
' "activex_connector_fire_event" messages from its MessageChange event. Those changes are
' re-raised as Friend events. Property setters raise PropertyChanged only when the value actually
' changes, and m_visible gates most operations.
#Region "Imports"
Imports System.Collections
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

#End Region

''' <summary>
''' Viewer
''' </summary>
Public Class Viewer
    Implements IEnumerable(Of KeyValuePair(Of String, ViewerTheme))

#Region "Viewer properties"

    'events
    Protected Friend Event PropertyChanged(ByVal view As Viewer, ByVal propertyValue As ViewProperties, ByVal objectType As ViewObjectsVisibilityType, ByVal theme As ViewerTheme)
    Protected Friend Event ThemeRenamed(ByVal theme As ViewerTheme, ByVal oldName As String, ByVal newName As String)
    Protected Friend Event ThemeNew(ByVal theme As ViewerTheme)
    Protected Friend Event ThemeDelete(ByVal theme As ViewerTheme)
    Protected Friend Event ThemesListChanged(ByVal themes As Themes)
    ''' <summary>
    ''' In the raise below, index receives the cursor index taken from the event arguments, and
    ''' featureID receives the caret index.
    ''' </summary>
    Protected Friend Event FeatureAdded(ByVal objectType As ViewObjectsVisibilityType, ByVal theme As ViewerTheme, ByVal index As Integer, ByVal featuresCount As Integer, ByVal featureID As Integer)
    ''' <summary>
    ''' featureID carries the caret index only for single-object deletions; for "all" and
    ''' "selection" deletions it is 0.
    ''' </summary>
    Protected Friend Event FeatureDeleted(ByVal objectType As ViewObjectsVisibilityType, ByVal theme As ViewerTheme, ByVal deletionMode As ViewObjectsDeletionMode, ByVal featuresCount As Integer, ByVal featureID As Integer)


    ''' <summary>
    ''' The stored text is appended verbatim after the command name in ImageCombineRgbThemes.
    ''' Assigning it does not redraw; RefreshControl or ImageCombineRgbThemes must run for it to
    ''' take effect.
    ''' </summary>
    Public Property ImageCombineRgbThemesParams() As String
        Get
            Return m_imageCombineBands
        End Get
        Set(ByVal value As String)
            Dim oldValue As String = m_imageCombineBands
            m_imageCombineBands = value
        End Set
    End Property


    ''' <summary>
    ''' Opens the control's dialog seeded with the current parameters and keeps whatever text the
    ''' control returns. It redraws only when that text differs case-insensitively, because
    ''' RefreshControl ends by calling ImageCombineRgbThemes and so applies the new value.
    ''' </summary>
    Public Sub ImageCombineRgbThemesParamsShowDialog()

        Dim oldValue As String = m_imageCombineBands

        ImageCombineRgbThemesParams = m_sharc.TNLrequest("IMAGE_COMBINE_RGB_THEMES_DIALOG " & m_imageCombineBands)

        If Not (ImageCombineRgbThemesParams.Equals(oldValue, StringComparison.InvariantCultureIgnoreCase)) Then RefreshControl()

    End Sub


    ''' <summary>
    ''' Zeroes all eight per-type object counters on every theme currently held in m_themes; the
    ''' constructor calls it once.
    ''' </summary>
    Private Sub ResetObjectsCount()

        For Each theme As KeyValuePair(Of String, ViewerTheme) In m_themes
            theme.Value.InternalObjects.ArcsCount = 0
            theme.Value.InternalObjects.PointsCount = 0
            theme.Value.InternalObjects.PolygonsCount = 0
            theme.Value.InternalObjects.RasterCount = 0
            theme.Value.InternalObjects.GcpCount = 0
            theme.Value.InternalObjects.LinksCount = 0
            theme.Value.InternalObjects.LabelsCount = 0
            theme.Value.InternalObjects.AltitudesCount = 0
        Next

    End Sub


    ''' <summary>
    ''' True exactly when the panel's first control is the AxTNxeditor, so "active" reflects which
    ''' control is hosted, not focus. The setter never swaps controls; it only announces a requested
    ''' change.
    ''' </summary>
    Public Property Activate() As Boolean
        Get
            Dim ctl As Control = getControl()
            If ctl IsNot Nothing AndAlso TypeOf ctl Is AxTNXEDITORLib.AxTNxeditor Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)

            ' Disabled views ignore activation requests.
            If Not m_visible Then Exit Property

            Dim propValue As Object = Me.Activate

            ' A request to deactivate a view that already reports active is ignored, so listeners
            ' never see a deactivation from here.
            If Not (value) And (propValue) Then Exit Property

            If propValue <> value Then
                RaiseEvent PropertyChanged(Me, ViewProperties.Activate, ViewObjectsVisibilityType.NotAvailable, Nothing)


                ' Re-assigning Caption forces its setter to run, because that setter always
                ' proceeds while Activate is true, and so resends WINDOW_CAPTION and
                ' APPLICATION_REDRAW.
                If value Then
                    'call caption property handler
                    'will be refresh others viewers
                    Me.Caption = Me.Caption
                End If

            End If

        End Set

    End Property

    Public Property EnabledState() As Boolean
        Get
            Return m_visible
        End Get
        Protected Friend Set(ByVal value As Boolean)
            Dim propValue As Boolean = m_visible
            ' m_visible is written before the event, so handlers that read EnabledState,
            ' CurrentState or Extents already see the new value.
            m_visible = value 'must be set previously
            If propValue <> m_visible Then RaiseEvent PropertyChanged(Me, ViewProperties.EnabledState, ViewObjectsVisibilityType.NotAvailable, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' For any state other than Disabled, pushes the state into the hosted control. A DeviceContext
    ''' takes it directly; the AxTNxeditor only maps IntegratedZoom and Pan to interaction commands
    ''' and keeps its current mode for other states. m_currentState is stored in every case, and the
    ''' event fires only on change.
    ''' </summary>
    Public Sub ChangeState(ByVal newState As ViewStates)

        Dim oldState As ViewStates = m_currentState

        If newState <> ViewStates.Disabled Then
            Dim ctl As Control = getControl()
            If ctl IsNot Nothing Then
                If TypeOf ctl Is DeviceContext Then
                    Dim dc As DeviceContext = CType(ctl, DeviceContext)
                    dc.CurrentState = newState
                End If

                'sharc control
                If TypeOf ctl Is AxTNXEDITORLib.AxTNxeditor Then
                    ' Only these two states have AxTNxeditor equivalents; Case Else deliberately
                    ' leaves the control's interaction state untouched.
                    Select Case newState
                        Case ViewStates.IntegratedZoom

                            'zoom rect state
                            m_sharc.TNLexecute(Utility.TNLFormat("SET_INTERACT_STATE {0}", ShArcStateEnum.tnZoomRectOut))

                        Case ViewStates.Pan

                            'set pan state
                            m_sharc.TNLexecute(Utility.TNLFormat("SET_INTERACT_STATE {0}", ShArcStateEnum.tnZoomDynamicPanning))

                        Case Else

                    End Select
                End If

            End If
        End If

        m_currentState = newState

        If oldState <> m_currentState Then
            RaiseEvent PropertyChanged(Me, ViewProperties.CurrentState, ViewObjectsVisibilityType.NotAvailable, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The two type checks are independent; with no control, or an unrecognised one, nothing
    ''' happens.
    ''' </summary>
    Public Sub ZoomAll()
        Dim ctl As Control = getControl()
        If ctl IsNot Nothing Then
            If TypeOf ctl Is DeviceContext Then
                Dim dc As DeviceContext = CType(ctl, DeviceContext)
                dc.ZoomAll()
            End If

            If TypeOf ctl Is AxTNXEDITORLib.AxTNxeditor Then
                m_sharc.TNLexecute("ZOOM_PROJECT")
            End If
        End If
    End Sub

    ''' <summary>
    ''' For the AxTNxeditor, the extents object is formatted into a ZOOM_WINDOW command by
    ''' Utility.TNLFormat, followed by a trailing 0 argument.
    ''' </summary>
    Public Sub ZoomExtents(ByVal newExtents As ViewerExtents)
        Dim ctl As Control = getControl()
        If ctl IsNot Nothing Then
            If TypeOf ctl Is DeviceContext Then
                Dim dc As DeviceContext = CType(ctl, DeviceContext)
                dc.ZoomExtents(newExtents)
            End If

            If TypeOf ctl Is AxTNXEDITORLib.AxTNxeditor Then
                m_sharc.TNLexecute(Utility.TNLFormat("ZOOM_WINDOW {0} 0", newExtents))
            End If
        End If
    End Sub

    Public Sub Refresh()
        ' Uses control type, through Activate, as the activation state, so only AxTNxeditor views
        ' get the red frame.
        Me.Refresh(Me.Activate)
    End Sub

    Public Sub Refresh(ByVal activationState As Boolean)
        ' Padding 3 leaves a 3-pixel white margin inside the panel, which DrawActiveRect paints
        ' red. Padding 0 removes the margin, and with it the frame.
        Panel.BackColor = System.Drawing.Color.White

        If activationState Then
            Panel.Padding = New Padding(3)
            DrawActiveRect()
        Else
            Panel.Padding = New Padding(0)
        End If
    End Sub

    ''' <summary>
    ''' The pen width equals Panel.Padding.All, so the frame fills exactly the padding margin. Inset
    ''' alignment keeps the stroke inside the panel's bounds. Graphics from CreateGraphics do not
    ''' persist across repaints, so the frame must be redrawn through Refresh.
    ''' </summary>
    Public Sub DrawActiveRect()

        Dim ctl As Control = getControl()

        If ctl IsNot Nothing AndAlso TypeOf ctl Is AxTNXEDITORLib.AxTNxeditor Then
            Using g As System.Drawing.Graphics = Panel.CreateGraphics
                With g
                    Using r As New Pen(Color.Red, Panel.Padding.All)
                        r.Alignment = Drawing2D.PenAlignment.Inset
                        .DrawRectangle(r, 0, 0, Panel.Width, Panel.Height)
                    End Using
                End With
            End Using
        End If

    End Sub


    ''' <summary>
    ''' Sends the command even when the parameter string is empty; it does nothing when no
    ''' AxTNxeditor instance was supplied.
    ''' </summary>
    Public Sub ImageCombineRgbThemes()
        If (m_sharc IsNot Nothing) Then
            m_sharc.TNLexecute("IMAGE_COMBINE_RGB_THEMES " & m_imageCombineBands)
        End If
    End Sub

    ''' <summary>
    ''' Pushes each theme's stored visibility flags and legend files into the AxTNxeditor. These
    ''' commands are bracketed by ShArcRedrawSetValue(False) and ShArcRedrawReset(True). For a
    ''' DeviceContext it simply redraws, unless a draw is already in progress.
    ''' </summary>
    Public Sub RefreshControl()

        If Not (m_visible) Then Exit Sub

        Dim ctl As Control = getControl()
        If ctl Is Nothing Then Exit Sub

        If TypeOf ctl Is AxTNXEDITORLib.AxTNxeditor Then
            'activex control
            'sharc
            Utility.ShArcRedrawSetValue(m_sharc, False)

            For Each th As KeyValuePair(Of String, ViewerTheme) In Me.Themes
                Dim tls As ViewerTheme = th.Value
                If tls IsNot Nothing Then
                    tls.ShArcArcsVisible = tls.InternalObjects.ArcsVisible
                    tls.ShArcPointsVisible = tls.InternalObjects.PointsVisible
                    tls.ShArcPolygonsVisible = tls.InternalObjects.PolygonsVisible
                    tls.ShArcRasterVisible = tls.InternalObjects.RasterVisible


                    ' A legend command is sent only for a non-empty path, so themes without
                    ' legends keep whatever legend the control already has.
                    If tls.LegendPointPath.Length > 0 Then m_sharc.TNLexecute(Utility.TNLFormat("THEME_LOADLEGEND {0} {1} POINT", tls.Name, tls.LegendPointPath))
                    If tls.LegendArcPath.Length > 0 Then m_sharc.TNLexecute(Utility.TNLFormat("THEME_LOADLEGEND {0} {1} ARC", tls.Name, tls.LegendArcPath))
                    If tls.LegendPolygonPath.Length > 0 Then m_sharc.TNLexecute(Utility.TNLFormat("THEME_LOADLEGEND {0} {1} POLYGON", tls.Name, tls.LegendPolygonPath))

                End If
            Next

            Me.ImageCombineRgbThemes()

            Utility.ShArcRedrawReset(m_sharc, True)

        ElseIf TypeOf ctl Is DeviceContext Then
            'gdi32 custom control
            Dim dc As DeviceContext = CType(ctl, DeviceContext)
            ' m_isDrawing prevents a new RefreshView from starting while the control is still
            ' drawing; the same guard appears in ShowEditHandle and Caption.
            If Not dc.m_isDrawing Then

                dc.RefreshView()

            End If
        End If

    End Sub


    Public Property CurrentState() As ViewStates

        Get
            ' A disabled view always reports Disabled, but the stored state is kept, so it
            ' reappears once the view is enabled again.
            If Not m_visible Then Return ViewStates.Disabled

            Return m_currentState
        End Get
        Set(ByVal value As ViewStates)

            ' The setter is ignored while disabled, whereas calling ChangeState directly still
            ' stores the state.
            If Not m_visible Then Exit Property

            ChangeState(value)
        End Set
    End Property


    Public Property IsLinked() As Boolean
        Get
            Dim ctl As Control = getControl()
            ' For a DeviceContext the control is the source of truth; m_isLinked is used only for
            ' other controls or when no control is present.
            If ctl IsNot Nothing AndAlso TypeOf ctl Is DeviceContext Then
                Dim r As DeviceContext = CType(ctl, DeviceContext)
                Return r.IsLinked()
            Else
                Return m_isLinked
            End If
        End Get
        Set(ByVal value As Boolean)
            ' The comparison uses the getter, so on a DeviceContext view the event fires whenever
            ' the new flag differs from the control's answer, even though this assignment does not
            ' change what the getter returns.
            Dim propValue As Boolean = IsLinked
            m_isLinked = value
            If m_isLinked <> propValue Then RaiseEvent PropertyChanged(Me, ViewProperties.IsLinked, ViewObjectsVisibilityType.NotAvailable, Nothing)
        End Set
    End Property

    Public Property ShowBars() As Boolean
        Get
            Return m_showBars
        End Get
        Set(ByVal value As Boolean)
            ' Only a DeviceContext redraws its bars; TypeOf on Nothing yields False, so a missing
            ' control just skips drawing. Both cases pass -1 as the position, and the third
            ' argument equals Not ShowBars.
            If value <> m_showBars Then
                m_showBars = value
                Dim ctl As Control = getControl()
                If TypeOf ctl Is DeviceContext Then
                    Dim dc As DeviceContext = CType(ctl, DeviceContext)
                    If Not m_showBars Then
                        dc.DrawHBar(-1, True, True)
                        dc.DrawVBar(-1, True, True)
                    Else
                        dc.DrawHBar(-1, True, False)
                        dc.DrawVBar(-1, True, False)
                    End If
                End If
            End If
        End Set
    End Property

    Public Property ShowTooltip() As Boolean
        Get
            Return m_showTooltip
        End Get
        Set(ByVal value As Boolean)
            m_showTooltip = value
        End Set
    End Property

    ''' <summary>
    ''' Changing this flag only redraws a DeviceContext; the AxTNxeditor is not told.
    ''' </summary>
    Public Property ShowEditHandle() As Boolean
        Get
            Return m_showEditHandle
        End Get
        Set(ByVal value As Boolean)
            If value <> m_showEditHandle Then
                m_showEditHandle = value
                Dim ctl As Control = getControl()
                If ctl Is Nothing Then Exit Property
                If TypeOf ctl Is DeviceContext Then
                    Dim dc As DeviceContext = CType(ctl, DeviceContext)
                    If Not dc.m_isDrawing Then
                        dc.RefreshView()
                    End If
                End If
            End If
        End Set
    End Property

    Public Property Caption() As String
        Get
            ' Callers never receive Nothing; an unset caption reads as an empty string.
            If m_caption Is Nothing Then
                Return String.Empty
            Else
                Return m_caption
            End If
        End Get
        Set(ByVal value As String)
            'check is new value is not equal to current value
            'or if current value exist
            If value Is Nothing And Not m_caption Is Nothing Or Not (value Is Nothing) And (m_caption Is Nothing) Or Not String.Equals(value, m_caption) Or Me.Activate Then

                m_caption = value

                Dim ctl As Control = getControl()
                If ctl Is Nothing Then Exit Property

                If TypeOf ctl Is DeviceContext Then
                    Dim dc As DeviceContext = CType(ctl, DeviceContext)
                    If Not dc.m_isDrawing Then
                        dc.RefreshView()
                    End If

                ElseIf TypeOf ctl Is AxTNXEDITORLib.AxTNxeditor Then
                    ' The previous flag value is saved and restored, rather than reset to False,
                    ' so nested callers that already set SkipRefreshLinked keep it set after these
                    ' commands.
                    Dim saveSkipState As Boolean = LinkedViewers.SkipRefreshLinked
                    LinkedViewers.SkipRefreshLinked = True
                    ' An empty caption sends the bare command with no arguments.
                    If Me.Caption.Length = 0 Then
                        m_sharc.TNLexecute("WINDOW_CAPTION")
                    Else

                        ' Eight slots are filled: caption text, the control's font name and size,
                        ' black as its R, G and B bytes, then "BOLD" and "ITALIC" or empty strings
                        ' when the font lacks those styles.
                        Dim cmd As String = Utility.TNLFormat("WINDOW_CAPTION {0} {1} {2} {3} {4} {5} {6} {7}", m_caption _
                                                              , ctl.Font.Name, ctl.Font.Size _
                                                              , Color.Black.R _
                                                              , Color.Black.G _
                                                              , Color.Black.B _
                                                              , IIf(ctl.Font.Bold, "BOLD", String.Empty), IIf(ctl.Font.Italic, "ITALIC", String.Empty))


                        m_sharc.TNLexecute(cmd)
                    End If

                    m_sharc.TNLexecute("APPLICATION_REDRAW")
                    LinkedViewers.SkipRefreshLinked = saveSkipState
                End If

            End If

        End Set
    End Property

    ''' <summary>
    ''' Until ChangeState runs, this holds the enum's default (zero) value.
    ''' </summary>
    Private m_currentState As ViewStates
    ''' <summary>
    ''' The name is stored before anything else, so it changes even when no control is hosted. Only
    ''' an AxTNxeditor is told to activate the theme, and the name is not checked against m_themes.
    ''' </summary>
    Public Property ActiveThemeName() As String
        Get
            Return m_activeThemeName
        End Get
        Set(ByVal value As String)

            m_activeThemeName = value

            Dim ctl As Control = getControl()
            If ctl Is Nothing Then Exit Property
            If TypeOf ctl Is AxTNXEDITORLib.AxTNxeditor Then
                m_sharc.TNLexecute(Utility.TNLFormat("THEME_ACTIVATE {0}", m_activeThemeName))
            End If
        End Set
    End Property

    Protected Friend ReadOnly Property ShArc() As AxTNXEDITORLib.AxTNxeditor
        Get
            Return m_sharc
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing for a disabled view or when no recognised control is hosted. For the
    ''' AxTNxeditor it parses the control's ZOOM_CURREXTREME reply.
    ''' </summary>
    Public ReadOnly Property Extents() As ViewerExtents
        Get
            If Not m_visible Then Return Nothing

            Dim ctl As Control = getControl()
            If ctl IsNot Nothing Then
                If TypeOf ctl Is AxTNXEDITORLib.AxTNxeditor Then
                    Return ViewerExtents.FromString(m_sharc.TNLrequest("ZOOM_CURREXTREME"))
                End If

                If TypeOf ctl Is DeviceContext Then
                    Dim dc As DeviceContext = CType(ctl, DeviceContext)
                    Return dc.Extents
                End If
            End If

            Return Nothing
        End Get
    End Property

#End Region

#Region "Viewer objects"

    ''' <summary>
    ''' Set after construction through Panel; its first child control and its Tag drive getControl
    ''' and Index.
    ''' </summary>
    Private m_panel As SplitterPanel

    ''' <summary>
    ''' These flags are Protected Friend, so code in the same assembly can change them without
    ''' raising PropertyChanged. All of them start True except the caption.
    ''' </summary>
    Protected Friend m_visible As Boolean = True
    Protected Friend m_isLinked As Boolean = True
    Protected Friend m_showBars As Boolean = True
    Protected Friend m_showTooltip As Boolean = True
    Protected Friend m_showEditHandle As Boolean = True
    Protected Friend m_caption As String = Nothing

    ''' <summary>
    ''' Replaced wholesale by ChangeThemes and repopulated from the control by FromShArc.
    ''' </summary>
    Private m_themes As Themes = New Themes()

    ''' <summary>
    ''' WithEvents ties m_sharc_MessageChange to whatever instance the constructor stores here.
    ''' </summary>
    Private WithEvents m_sharc As AxTNXEDITORLib.AxTNxeditor

    'active theme name
    Private m_activeThemeName As String = String.Empty
    Private m_imageCombineBands As String = String.Empty

    ''' <summary>
    ''' Panel is not set here, so getControl returns Nothing until the owner assigns it.
    ''' </summary>
    Protected Friend Sub New(ByVal sharc As AxTNXEDITORLib.AxTNxeditor)
        m_sharc = sharc
        ResetObjectsCount()
    End Sub


    Public Sub CursorPosBarChanged(ByVal X As Integer, ByVal Y As Integer)

        ' With bars off, or on a disabled view (whose control can still get a late mouse move),
        ' neither this view nor any linked view updates its bars.
        If Not (m_showBars) Or Not (m_visible) Then Exit Sub

        ' This view's own bars go at the raw pixel position; linked views then receive the same
        ' pixels and convert them through world coordinates.
        Dim ctl As Control = getControl()
        If TypeOf ctl Is DeviceContext Then
            Dim dc As DeviceContext = CType(ctl, DeviceContext)
            dc.DrawVBar(X, True, False)
            dc.DrawHBar(Y, True, False)
        End If

        'refresh other viewers links
        For Each v As Viewer In LinkedViewers.Viewers
            ' Views where Activate is true, meaning AxTNxeditor views, are skipped, as is the
            ' source view itself.
            If Not (v.Activate) And v IsNot Me Then v.RefreshPosBars(Me, X, Y)
        Next

    End Sub

    ''' <summary>
    ''' Maps a pixel on the source view to world coordinates and then to this view's pixels.
    ''' Example: source Xmin 100, Width 200 on a 400-pixel control with X 100 gives 100 +
    ''' 100*200/400 = 150. With this view's Xmin 120 and Cellsize 0.5, pixX = (150 - 120) / 0.5 =
    ''' 60.
    ''' </summary>
    Private Sub RefreshPosBars(ByVal source As Viewer, ByVal X As Integer, ByVal Y As Integer)

        If source Is Me Or Not (m_visible) Or Not (m_showBars) Then Exit Sub

        Dim sourceWorldX, sourceWorldY As Double
        Dim sourceExtents As ViewerExtents = source.Extents
        Dim ctlSource As Control = source.getControl()

        sourceWorldX = sourceExtents.Xmin + X * sourceExtents.Width / ctlSource.Width
        ' Y grows downward in pixels but upward in world units, hence the subtraction from Ymax.
        ' Example: Ymax 500, Height 100, control height 200, Y 50 gives 500 - 50*100/200 = 475.
        sourceWorldY = sourceExtents.Ymax - Y * sourceExtents.Height / ctlSource.Height

        Dim ctl As Control = getControl()
        If ctl IsNot Nothing AndAlso TypeOf ctl Is DeviceContext Then
            Dim dc As DeviceContext = CType(ctl, DeviceContext)

            ' A world position outside this view's extents hides the bar, drawing at -1 with True,
            ' instead of drawing it at a clamped edge.
            If sourceWorldX >= dc.Extents.Xmin And _
                sourceWorldX <= dc.Extents.Xmax Then
                Dim pixX As Integer = CInt((sourceWorldX - dc.Extents.Xmin) / dc.Cellsize)
                dc.DrawVBar(pixX, True, False)
            Else
                dc.DrawVBar(-1, True, True)
            End If

            If sourceWorldY >= dc.Extents.Ymin And _
                sourceWorldY <= dc.Extents.Ymax Then
                Dim pixY As Integer = CInt((dc.Extents.Ymax - sourceWorldY) / dc.Cellsize)
                dc.DrawHBar(pixY, True, False)
            Else
                dc.DrawHBar(-1, True, True)
            End If

        End If


    End Sub


    Public Property Panel() As SplitterPanel
        Get
            Return m_panel
        End Get
        Set(ByVal value As SplitterPanel)
            m_panel = value
        End Set
    End Property


    ''' <summary>
    ''' Raises ThemesListChanged only when FromShArc reports True. Unlike refreshThemes, it neither
    ''' attaches visibility handlers nor picks an active theme.
    ''' </summary>
    Public Sub RefreshThemesList()
        If Me.m_themes.FromShArc(m_sharc) Then
            RaiseEvent ThemesListChanged(Me.m_themes)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds m_themes from the control, hooks each theme's visibility event and always raises
    ''' ThemesListChanged. The project events clear m_activeThemeName first, so the first theme
    ''' flagged IsCurrent becomes the active one.
    ''' </summary>
    Private Sub refreshThemes()
        'populate themes
        m_themes.FromShArc(m_sharc)

        'copy all themes objects count to internal count
        For Each item As KeyValuePair(Of String, ViewerTheme) In m_themes
            Dim theme As ViewerTheme = item.Value

            ' Only the first current theme claims the name; a name already set is kept.
            If (m_activeThemeName.Length = 0) And (theme.IsCurrent) Then m_activeThemeName = theme.Name

            AddHandler theme.InternalObjects.ObjectVisibilityChanged, AddressOf theme_ObjectVisibilityChanged
        Next

        RaiseEvent ThemesListChanged(Me.m_themes)
    End Sub


    ''' <summary>
    ''' Forwards a theme's visibility change as a view-level PropertyChanged carrying the object
    ''' type and the theme.
    ''' </summary>
    Private Sub theme_ObjectVisibilityChanged(ByVal theme As ViewerTheme, ByVal objectType As ViewObjectsVisibilityType)
        RaiseEvent PropertyChanged(Me, ViewProperties.ObjectsVisibility, objectType, theme)
    End Sub

    ''' <summary>
    ''' Any failure, such as a Nothing panel or a panel with no children, yields Nothing; every
    ''' caller checks for that or relies on TypeOf being False for Nothing.
    ''' </summary>
    Protected Friend Function getControl() As Control
        Try
            Return m_panel.Controls.Item(0)
        Catch
            Return Nothing
        End Try
    End Function

    Public ReadOnly Property Index() As Integer
        Get
            ' Convert.ToInt32 turns a Nothing Tag into 0.
            Return Convert.ToInt32(m_panel.Tag)
        End Get
    End Property


    ''' <summary>
    ''' A missing or bad name returns Nothing instead of throwing, so every event branch below
    ''' checks the result for Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal themeName As String) As ViewerTheme
        Get
            Dim t As ViewerTheme = Nothing
            Try
                t = m_themes.Item(themeName)
            Catch

            End Try
            Return t
        End Get
    End Property

    ''' <summary>
    ''' Swaps the dictionary and returns the previous one without raising events or moving
    ''' visibility handlers.
    ''' </summary>
    Public Function ChangeThemes(ByVal newThemes As Themes) As Themes
        Dim currentThemes As Themes = m_themes
        m_themes = newThemes

        Return currentThemes
    End Function


    ''' <summary>
    ''' Exposes the live dictionary, so callers can add or remove themes without any event being
    ''' raised.
    ''' </summary>
    Public ReadOnly Property Themes() As IDictionary(Of String, ViewerTheme)
        Get
            Return m_themes
        End Get
    End Property

#Region "Enumerators : Dictionary<String, Theme>"

    '
    ' Returns generic IEnumerator(Of line) type
    '
    Public Function GetGenericEnumerator() As IEnumerator(Of KeyValuePair(Of String, ViewerTheme)) Implements IEnumerable(Of KeyValuePair(Of String, ViewerTheme)).GetEnumerator
        ' Both enumerators walk m_themes directly; the generic and non-generic forms yield the
        ' same pairs.
        Return m_themes.GetEnumerator()
    End Function

    '
    ' Returns default  interface IEnumerator type, running throw m_themes
    '
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_themes.GetEnumerator()
    End Function

#End Region

    ' - Active view Arrow Key Press event 
    ' - Active view Caret  Click Event
    Private Sub m_sharc_MessageChange(ByVal sender As Object, ByVal e As AxTNXEDITORLib._DTNxeditorEvents_MessageChangeEvent) Handles m_sharc.MessageChange

        ' Only valid messages named activex_connector_fire_event (case-insensitive) are handled;
        ' their argument part is parsed again into an event ID and positional Arguments.
        Dim msg As New MessageParser(e.strMessage)

        If msg.IsValid AndAlso msg.Name.Equals("activex_connector_fire_event", StringComparison.InvariantCultureIgnoreCase) Then
            Dim evnt As New EventParser(msg.ArgumentsPart)
            If evnt.IsValid Then
                Dim theme As ViewerTheme
                Dim themeName, newThemeName, oldThemeName As String
                Dim ObjectsCount, indexCursor, indexCaret As Integer
                Dim ObjType As ViewObjectsVisibilityType
                Dim commandToObject As String = String.Empty
                Dim sNumber As String
                Dim ctl As Control

                Select Case evnt.EventID
                    ' Clearing the active name before refreshThemes lets the new project's current
                    ' theme become active.
                    Case EventsID.ProjectNew, EventsID.ProjectOpened, EventsID.ProjectSwitch

                        'clear active theme name
                        m_activeThemeName = String.Empty

                        refreshThemes()

                    Case EventsID.ThemeNew
                        ' The visibility handler is attached before the theme is stored, so later
                        ' visibility changes raise PropertyChanged.
                        theme = New ViewerTheme(m_sharc, evnt.Arguments(0))
                        AddHandler theme.InternalObjects.ObjectVisibilityChanged, AddressOf theme_ObjectVisibilityChanged
                        m_themes.Add(theme.Name, theme)
                        RaiseEvent ThemeNew(theme)

                    Case EventsID.ThemeDeleted
                        themeName = evnt.Arguments(0)
                        theme = Me.Item(themeName)
                        If theme IsNot Nothing Then
                            m_themes.Remove(themeName)
                            ' When the active theme is deleted, the control is asked which theme
                            ' is now active instead of leaving a stale name.
                            If themeName.Equals(m_activeThemeName, StringComparison.InvariantCultureIgnoreCase) Then m_activeThemeName = m_sharc.TNLrequest("THEME_ACTIVE")
                            RaiseEvent ThemeDelete(theme)
                        End If
                    Case EventsID.ThemeRenamed
                        oldThemeName = evnt.Arguments(0)
                        newThemeName = evnt.Arguments(1)

                        ' A rename replaces the entry with a new ViewerTheme under the new name.
                        ' Only the four visibility flags are carried over; the old object is
                        ' dropped from the dictionary.
                        theme = Me.Item(oldThemeName)
                        If theme IsNot Nothing Then
                            m_themes.Remove(theme.Name)
                            Dim newTheme As New ViewerTheme(m_sharc, newThemeName)

                            With newTheme.InternalObjects
                                .ArcsVisible = theme.InternalObjects.ArcsVisible
                                .PointsVisible = theme.InternalObjects.PointsVisible
                                .PolygonsVisible = theme.InternalObjects.PolygonsVisible
                                .RasterVisible = theme.InternalObjects.RasterVisible

                            End With

                            AddHandler newTheme.InternalObjects.ObjectVisibilityChanged, AddressOf theme_ObjectVisibilityChanged
                            m_themes.Add(newTheme.Name, newTheme)

                            If oldThemeName.Equals(m_activeThemeName, StringComparison.InvariantCultureIgnoreCase) Then m_activeThemeName = newThemeName
                            RaiseEvent ThemeRenamed(newTheme, oldThemeName, newThemeName)


                        End If

                    ' Arguments are theme name, cursor index and caret index; TryParse leaves 0
                    ' for unparsable indexes. The count is queried after the addition, so it
                    ' includes the new feature.
                    Case EventsID.AddedPoint, EventsID.AddedArc, EventsID.AddedPolygon
                        theme = Me.Item(evnt.Arguments(0))
                        If theme IsNot Nothing Then
                            Int32.TryParse(evnt.Arguments(1), indexCursor)
                            Int32.TryParse(evnt.Arguments(2), indexCaret)

                            ObjType = ViewObjectsVisibilityType.NotAvailable
                            ObjectsCount = 0
                            Select Case evnt.EventID
                                Case EventsID.AddedArc
                                    ObjType = ViewObjectsVisibilityType.Arcs
                                    commandToObject = "THEME_NUMARCS {0}"
                                Case EventsID.AddedPoint
                                    ObjType = ViewObjectsVisibilityType.Points
                                    commandToObject = "THEME_NUMPOINTS {0}"
                                Case EventsID.AddedPolygon
                                    ObjType = ViewObjectsVisibilityType.Polygons
                                    commandToObject = "THEME_NUMPOLYGONS {0}"
                            End Select

                            sNumber = m_sharc.TNLrequest(Utility.TNLFormat(commandToObject, theme.Name))
                            Int32.TryParse(sNumber, ObjectsCount)
                            RaiseEvent FeatureAdded(ObjType, theme, indexCursor, ObjectsCount, indexCaret)
                        End If

                        ' A DeviceContext is redrawn even when the theme was not found; an
                        ' AxTNxeditor view is not refreshed here.
                        ctl = getControl()
                        If TypeOf ctl Is DeviceContext Then
                            RefreshControl()
                        End If

                    Case EventsID.FeaturesDeleted

                        theme = Me.Item(evnt.Arguments(0))
                        If theme IsNot Nothing Then
                            Dim delMode As ViewObjectsDeletionMode
                            ' The third argument is either a mode word or an object number. For
                            ' example, "all" gives AllObjects, "selection" gives SelectedObjects,
                            ' and "17" gives SingleObject with caret index 17 parsed below.
                            Select Case evnt.Arguments(2).ToLower()
                                Case "all"
                                    delMode = ViewObjectsDeletionMode.AllObjects
                                Case "selection"
                                    delMode = ViewObjectsDeletionMode.SelectedObjects
                                Case Else
                                    delMode = ViewObjectsDeletionMode.SingleObject
                            End Select

                            ObjType = ViewObjectsVisibilityType.NotAvailable
                            ' An unknown type word leaves NotAvailable, so no count query below
                            ' matches and ObjectsCount stays at its last value (0 unless set
                            ' earlier in this call).
                            Select Case evnt.Arguments(1).ToLower()
                                Case "arc"
                                    ObjType = ViewObjectsVisibilityType.Arcs
                                Case "point"
                                    ObjType = ViewObjectsVisibilityType.Points
                                Case "polygon"
                                    ObjType = ViewObjectsVisibilityType.Polygons
                            End Select

                            indexCaret = 0
                            If delMode = ViewObjectsDeletionMode.SingleObject Then
                                ObjectsCount = 1
                                Int32.TryParse(evnt.Arguments(2), indexCaret)
                            Else
                                ' For "all", the theme's total for that object type is queried
                                ' from the control; for "selection", the selected count is queried
                                ' instead.
                                If delMode = ViewObjectsDeletionMode.AllObjects Then
                                    'the value of ObjectsCount will be retrieved from sharc
                                    If ObjType = ViewObjectsVisibilityType.Arcs Then
                                        sNumber = m_sharc.TNLrequest(Utility.TNLFormat("THEME_NUMARCS {0}", theme.Name))
                                        Int32.TryParse(sNumber, ObjectsCount)
                                    ElseIf ObjType = ViewObjectsVisibilityType.Points Then
                                        sNumber = m_sharc.TNLrequest(Utility.TNLFormat("THEME_NUMPOINTS {0}", theme.Name))
                                        Int32.TryParse(sNumber, ObjectsCount)
                                    ElseIf ObjType = ViewObjectsVisibilityType.Polygons Then
                                        sNumber = m_sharc.TNLrequest(Utility.TNLFormat("THEME_NUMPOLYGONS {0}", theme.Name))
                                        Int32.TryParse(sNumber, ObjectsCount)
                                    End If
                                Else
                                    'To refresh ObjectsCount
                                    If ObjType = ViewObjectsVisibilityType.Arcs Then
                                        sNumber = m_sharc.TNLrequest(Utility.TNLFormat("THEME_SELECTED_NUMBER {0} ARC", theme.Name))
                                        Int32.TryParse(sNumber, ObjectsCount)
                                    ElseIf ObjType = ViewObjectsVisibilityType.Points Then
                                        sNumber = m_sharc.TNLrequest(Utility.TNLFormat("THEME_SELECTED_NUMBER {0} POINT", theme.Name))
                                        Int32.TryParse(sNumber, ObjectsCount)
                                    ElseIf ObjType = ViewObjectsVisibilityType.Polygons Then
                                        sNumber = m_sharc.TNLrequest(Utility.TNLFormat("THEME_SELECTED_NUMBER {0} POLYGON", theme.Name))
                                        Int32.TryParse(sNumber, ObjectsCount)
                                    End If
                                End If
                            End If

                            RaiseEvent FeatureDeleted(ObjType, theme, delMode, ObjectsCount, indexCaret)
                        End If

                        ctl = getControl()
                        If TypeOf ctl Is DeviceContext Then
                            RefreshControl()
                        End If

                    Case Else

                End Select
            End If
        End If
    End Sub

#End Region

End Class
