' Hosts one ShArc editor ActiveX control inside a four-pane splitter layout, where the pane whose
' panel parents the live control is the active viewer and the other panes show DeviceContext
' controls rendering the same project. Each pane is wrapped by a Viewer registered in the shared
' LinkedViewers list. Clicking a pane swaps the live control and that pane's DeviceContext between
' panels, carrying interaction state, theme visibility, legends and extents across. Extent changes
' from the live control are stored in LinkedViewers and pushed by refreshLinkedViews to the other
' linked, visible viewers, either at a common cell size or only re-centred.
' LinkedViewers.SkipRefreshLinked is raised around self-caused zooms and redraws so their
' ExtentChange events do not echo back, and a one-shot timer redraws the passive panes after the
' control reports it finished drawing.
#Region "IMPORT"

Imports QUARELIO
Imports AxTNXEDITORLib
Imports AxIMAGEVIEWERLib

#End Region

Public Class ShArcMultiViewer

#Region "ATTRIBUTES"

    ''' <summary>
    ''' Besides linking the two row splitters, this flag is cleared while one SplitterMoved handler
    ''' moves the other splitter, so the second SplitterMoved event does not copy the distance back
    ''' again; Resize clears it for the same reason.
    ''' </summary>
    Private m_splittersLinked As Boolean = True ' indica se i due split sono linkati o meno
    ''' <summary>
    ''' Guard raised while the Activate case deactivates every other viewer, so the Activate = False
    ''' assignments made in that loop do not run the exclusivity loop again.
    ''' </summary>
    Private m_skipActivate As Boolean = False
    ''' <summary>
    ''' When True, a CurrentState change on the active, linked viewer is copied to
    ''' LinkedViewers.CurrentState and passed to each other viewer through ChangeState.
    ''' </summary>
    Private m_viewersSameState As Boolean = True ' indica se i due Viewer sono nello stesso stato
    ''' <summary>
    ''' The ViewMode setter does its work only when a new value differs from this one, so the
    ''' default SplitBoth matches the initial four-pane layout.
    ''' </summary>
    Private m_viewerMode As MultiViewerMode = MultiViewerMode.SplitBoth ' Modalità di visualizzazione dei Viewer (SplitBoth,SplitHorizontal,SplitVertical)
    ''' <summary>
    ''' Read by Resize to put both splitters at half the client size, and by the ViewMode setter to
    ''' decide whether to call Resize after switching to a split layout.
    ''' </summary>
    Private m_viewersSameRectSize As Boolean = True ' indica se l'area dei due Viewer è la stessa
    ''' <summary>
    ''' Set by the timer tick and by a MouseUp that ends an unknown-state interaction, and cleared
    ''' again when the control raises PaintEvent.
    ''' </summary>
    Private m_drawingFinished As Boolean = False ' True se viene disegnato correttamente
    ''' <summary>
    ''' Holds the control's own PaintEventWanted value, saved at DrawingStarted while the control is
    ''' forced to raise one PaintEvent; the PaintEvent handler writes it back.
    ''' </summary>
    Private m_paintEvtWanted As Boolean = False ' indica se viene richiesto PaintEvent o meno
    ''' <summary>
    ''' While True, the timer tick skips redrawing the passive panes; the MouseUp message redraws
    ''' them instead and clears the flag.
    ''' </summary>
    Private m_unknownState As Boolean = False ' True se non è definito in ShArc ma in questo programma
    ''' <summary>
    ''' Last extents forwarded through ExtentsChanged, as xmin, ymin, xmax, ymax; the array starts
    ''' at zero width and height, so the first extents message always passes the threshold test.
    ''' </summary>
    Private sm_curExtents(3) As Double

#End Region

#Region "CONSTRUCTOR - DESTRUCTOR"

    ''' <summary>
    ''' Binds the three DeviceContexts to the single live control, creates the four viewers on the
    ''' four splitter panels and registers them, then seeds the shared state from view0 and opens a
    ''' new project.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        axShArc.Tag = True ' serve a capire se i controlli standard = true, quelli estesi = false
        Try

            ' Views, the loops in this class and the fixed indexes 0 to 3 used by ViewMode and the
            ' theme methods all go through this list, so they rely on the four viewers below being
            ' its first entries.
            m_views = LinkedViewers.Viewers

            ' Each DeviceContext reads from the same live control, which is why only one pane at a
            ' time needs the real ActiveX control.
            DeviceContext1.ShArc = axShArc
            DeviceContext1.IsLocked = True
            DeviceContext2.ShArc = axShArc
            DeviceContext2.IsLocked = True
            DeviceContext3.ShArc = axShArc
            DeviceContext3.IsLocked = True
            ' The four viewers share one control; which of them is active is decided only by which
            ' panel is axShArc.Parent.
            m_view0 = New Viewer(axShArc)
            m_view1 = New Viewer(axShArc)
            m_view2 = New Viewer(axShArc)
            m_view3 = New Viewer(axShArc)
            ' view0 and view1 sit in splitContainerTop and view2 and view3 in
            ' splitContainerBottom, matching the Panel2 collapses that ViewMode applies per mode.
            m_view0.Panel = splitContainerTop.Panel1
            m_view0.IsLinked = True
            m_view1.Panel = splitContainerTop.Panel2
            m_view1.IsLinked = True

            m_view2.Panel = splitContainerBottom.Panel1
            m_view2.IsLinked = True
            m_view3.Panel = splitContainerBottom.Panel2
            m_view3.IsLinked = True

            If m_views IsNot Nothing Then
                m_views.Add(m_view0)
                m_views.Add(m_view1)
                m_views.Add(m_view2)
                m_views.Add(m_view3)
            End If

            ' LinkedViewers.CurrentState is taken from view0 after its refresh; the IsLinked case
            ' later copies this shared state into any viewer that becomes linked.
            m_view0.Refresh(True)
            LinkedViewers.CurrentState = m_view0.CurrentState
            axShArc.NewProject()

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "PROPERTIES"

    ''' <summary>
    ''' Reads True only when all three DeviceContexts are suspended; setting False immediately
    ''' redraws the passive panes through viewsRedraw, and the timer tick skips its redraw while
    ''' this reads True.
    ''' </summary>
    Public Property SuspendRedraw() As Boolean
        Get
            Return DeviceContext1.m_suspendRedraw And DeviceContext2.m_suspendRedraw And DeviceContext3.m_suspendRedraw
        End Get
        Set(ByVal value As Boolean)
            DeviceContext1.m_suspendRedraw = value
            DeviceContext2.m_suspendRedraw = value
            DeviceContext3.m_suspendRedraw = value
            If Not value Then
                viewsRedraw()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter is True when any one viewer shows its bars, while the setter applies the value to
    ''' all four; ShowTooltip and ShowEditHandle below follow the same pattern.
    ''' </summary>
    Public Property ShowBars() As Boolean
        Get
            Return m_view0.ShowBars Or m_view1.ShowBars Or m_view2.ShowBars Or m_view3.ShowBars
        End Get
        Set(ByVal value As Boolean)
            m_view0.ShowBars = value
            m_view1.ShowBars = value
            m_view2.ShowBars = value
            m_view3.ShowBars = value
        End Set
    End Property

    Public Property ShowTooltip() As Boolean
        Get
            Return m_view0.ShowTooltip Or m_view1.ShowTooltip Or m_view2.ShowTooltip Or m_view3.ShowTooltip
        End Get
        Set(ByVal value As Boolean)
            m_view0.ShowTooltip = value
            m_view1.ShowTooltip = value
            m_view2.ShowTooltip = value
            m_view3.ShowTooltip = value
        End Set
    End Property

    Public Property ShowEditHandle() As Boolean
        Get
            Return m_view0.ShowEditHandle Or m_view1.ShowEditHandle Or m_view2.ShowEditHandle Or m_view3.ShowEditHandle
        End Get
        Set(ByVal value As Boolean)
            m_view0.ShowEditHandle = value
            m_view1.ShowEditHandle = value
            m_view2.ShowEditHandle = value
            m_view3.ShowEditHandle = value
        End Set
    End Property

    ''' <summary>
    ''' The new font is also pushed to each viewer's control, so the DeviceContext panes and the
    ''' live control text match the host.
    ''' </summary>
    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As Font)
            MyBase.Font = value
            m_view0.getControl.Font = value
            m_view1.getControl.Font = value
            m_view2.getControl.Font = value
            m_view3.getControl.Font = value
        End Set
    End Property

    ''' <summary>
    ''' Only a real change re-applies the layout: SameCellsize forces the stored
    ''' LinkedViewers.CellSize onto every linked viewer, while any other behaviour passes -2, which
    ''' refreshLinkedViews treats as re-centring without changing scale; Nothing means no viewer is
    ''' skipped.
    ''' </summary>
    Public Property ViewersRefreshBehavior() As ViewsRefreshBehavior
        Get
            Return LinkedViewers.ViewsRefreshBehavior
        End Get
        Set(ByVal value As ViewsRefreshBehavior)
            If value <> LinkedViewers.ViewsRefreshBehavior Then
                LinkedViewers.ViewsRefreshBehavior = value
                If LinkedViewers.ViewsRefreshBehavior = ViewsRefreshBehavior.SameCellsize Then
                    refreshLinkedViews(Nothing, LinkedViewers.CellSize)
                Else
                    refreshLinkedViews(Nothing, -2)
                End If
            End If
        End Set
    End Property

#End Region

#Region "SHARC EVENTS"

    ''' <summary>
    ''' The passive panes are not redrawn here; enabling the timer lets Timer1_Tick redraw them once
    ''' after this event returns, and the tick disables the timer again.
    ''' </summary>
    Private Sub axShArc_DrawingFinished(ByVal sender As Object, ByVal e As System.EventArgs) Handles axShArc.DrawingFinished
        TimerMultiViewer.Enabled = True
    End Sub

    ''' <summary>
    ''' The caller's PaintEventWanted setting is saved before being forced True, so
    ''' axShArc_PaintEvent can restore it on the first paint after drawing starts.
    ''' </summary>
    Private Sub axShArc_DrawingStarted(ByVal sender As Object, ByVal e As System.EventArgs) Handles axShArc.DrawingStarted
        m_paintEvtWanted = axShArc.PaintEventWanted
        axShArc.PaintEventWanted = True
    End Sub

    ''' <summary>
    ''' Ignores extent changes caused by this class's own zoom commands, and changes from a pane not
    ''' mapped to a viewer; only an active viewer that is linked and visible, or any viewer when
    ''' none is linked, updates the shared extents.
    ''' </summary>
    Private Sub axShArc_ExtentChange(ByVal sender As Object, ByVal e As AxTNXEDITORLib._DTNxeditorEvents_ExtentChangeEvent) Handles axShArc.ExtentChange
        If LinkedViewers.SkipRefreshLinked Then Exit Sub
        Dim activeView As Viewer = LinkedViewers.viewFromPanel(axShArc.Parent)
        If activeView Is Nothing Then
            Exit Sub
        End If
        If (activeView.IsLinked And activeView.m_visible) Or LinkedViewersNumber() = 0 Then
            LinkedViewers.Extents.CopyFrom(New ViewerExtents(e.xmin, e.ymin, e.xmax, e.ymax))
            ' The new cell size comes from the reported extents and the control's client size in
            ' pixels; refreshLinkedViews then either spreads this size to the others or, under
            ' another behaviour, only re-centres them, skipping the active view it came from.
            Dim cs As Double = LinkedViewers.CalculateCellsize(LinkedViewers.Extents.Width, LinkedViewers.Extents.Height, axShArc.ClientRectangle.Width, axShArc.ClientRectangle.Height)
            LinkedViewers.CellSize = cs
            If ViewersRefreshBehavior = ViewsRefreshBehavior.SameCellsize Then
                refreshLinkedViews(activeView, cs)
            Else
                refreshLinkedViews(activeView, -2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors a ShArc rubber-band zoom-out or dynamic pan into the active viewer's CurrentState;
    ''' every interact state, including those two, is also forwarded to
    ''' MainInterface.ManageInteractState.
    ''' </summary>
    Private Sub axShArc_InteractStateChanged(ByVal sender As Object, ByVal e As AxTNXEDITORLib._DTNxeditorEvents_InteractStateChangedEvent) Handles axShArc.InteractStateChanged
        If e.currentStatus = ShArcStateEnum.tnZoomRectOut Or e.currentStatus = ShArcStateEnum.tnZoomDynamicPanning Then
            Dim activeView As Viewer = LinkedViewers.viewFromPanel(axShArc.Parent)
            If activeView IsNot Nothing Then
                If e.currentStatus = ShArcStateEnum.tnZoomRectOut Or e.currentStatus = ShArcStateEnum.tnZoomRectIn Then
                    activeView.CurrentState = ViewStates.IntegratedZoom
                ElseIf e.currentStatus = ShArcStateEnum.tnZoomDynamicPanning Then
                    activeView.CurrentState = ViewStates.Pan
                End If
            End If
        End If
        MainInterface.ManageInteractState(e.currentStatus, False)
    End Sub

    ''' <summary>
    ''' For a normal line the distance is the Euclidean length and the reported point its midpoint,
    ''' e.g. (0,0) to (3,4) gives distance 5 at (1.5, 2); in the first branch x1 is forwarded as the
    ''' polygon area.
    ''' </summary>
    Private Sub axShArc_MeasuredLine(ByVal sender As Object, ByVal e As AxTNXEDITORLib._DTNxeditorEvents_MeasuredLineEvent) Handles axShArc.MeasuredLine
        If e.x2 < 0 And e.y1 < 0 And e.y2 < 0 And e.x2 = e.y1 And e.y1 = e.y2 Then ' Serve per evitare un bug di ShArc secondo cui viene generato un evento MeasuredLine quando si cancella una riga, ma vengono mandati dei valori molto negativi
            Dim Area As Double = e.x1
            RaiseEvent MeasuredPolygon(Area)
        Else
            Dim xC, yC, distance As Double
            xC = (e.x1 + e.x2) / 2
            yC = (e.y1 + e.y2) / 2
            distance = Math.Sqrt(Math.Pow(e.x2 - e.x1, 2) + Math.Pow(e.y2 - e.y1, 2))
            RaiseEvent MeasuredLine(distance, xC, yC)
        End If
    End Sub

    ''' <summary>
    ''' Abs makes the result independent of corner order: xmin 10, xmax 4, ymin 0, ymax 3 gives
    ''' width 6, height 3, area 18, perimeter 18 and centre (7, 1.5).
    ''' </summary>
    Private Sub axShArc_MeasuredRect(ByVal sender As Object, ByVal e As AxTNXEDITORLib._DTNxeditorEvents_MeasuredRectEvent) Handles axShArc.MeasuredRect
        Dim Width, Height, Area, Perimeter As Double
        Dim xC As Double = (e.xmin + e.xmax) / 2
        Dim yC As Double = (e.ymin + e.ymax) / 2
        Width = Math.Abs(e.xmax - e.xmin)
        Height = Math.Abs(e.ymax - e.ymin)
        Area = Width * Height
        Perimeter = 2 * Width + 2 * Height
        RaiseEvent MeasuredRect(Area, Perimeter, xC, yC)
    End Sub

    ''' <summary>
    ''' Parses each text message from the control; only a valid "activex_connector_fire_event" with
    ''' a valid event payload is dispatched by event ID, and selection-change messages refresh the
    ''' other viewers only while edit handles are shown.
    ''' </summary>
    Private Sub axShArc_MessageChange(ByVal sender As Object, ByVal e As AxTNXEDITORLib._DTNxeditorEvents_MessageChangeEvent) Handles axShArc.MessageChange
        Dim M As MessageParser
        M = New MessageParser(e.strMessage)
        If e.strMessage.StartsWith("GOOGLE", StringComparison.Ordinal) Then
        End If

        If M.IsValid Then
            If M.Name.Equals("activex_connector_fire_event", StringComparison.InvariantCultureIgnoreCase) Then
                Dim e1 As New EventParser(M.ArgumentsPart)
                If e1.IsValid Then
                    Select Case e1.EventID
                        Case EventsID.CoordChange
                            RaiseEvent CoordinatesChanged(Utilities.ToDouble(e1.Arguments(0), -1), Utilities.ToDouble(e1.Arguments(1), -1))

                        ' New extents are forwarded only when one edge has moved more than twice
                        ' the stored width or height; with stored 0,0,100,100, a new xmin of 250
                        ' gives 2.5 and raises the event, while 150 gives 1.5 and, if the other
                        ' edges also stay within 2, nothing is raised.
                        Case EventsID.ExtentsChanged
                            Dim scostArg1, scostArg2, scostArg3, scostArg4 As Double
                            Dim SvalSoglia As Single
                            Dim superaSoglia As Boolean

                            SvalSoglia = 2
                            superaSoglia = False

                            If (sm_curExtents(2) - sm_curExtents(0)) = 0 Or (sm_curExtents(3) - sm_curExtents(1)) = 0 Then
                                superaSoglia = True
                            Else
                                scostArg1 = Math.Abs((Utilities.ToDouble(e1.Arguments(0), -1) - sm_curExtents(0)) / (sm_curExtents(2) - sm_curExtents(0)))
                                scostArg2 = Math.Abs((Utilities.ToDouble(e1.Arguments(1), -1) - sm_curExtents(1)) / (sm_curExtents(3) - sm_curExtents(1)))
                                scostArg3 = Math.Abs((Utilities.ToDouble(e1.Arguments(2), -1) - sm_curExtents(2)) / (sm_curExtents(2) - sm_curExtents(0)))
                                scostArg4 = Math.Abs((Utilities.ToDouble(e1.Arguments(3), -1) - sm_curExtents(3)) / (sm_curExtents(3) - sm_curExtents(1)))
                                superaSoglia = scostArg1 > SvalSoglia Or scostArg2 > SvalSoglia Or scostArg3 > SvalSoglia Or scostArg4 > SvalSoglia
                            End If

                            ' The stored extents change only when the event is raised, so a series
                            ' of small moves is measured against the last forwarded extents, which
                            ' lets their sum eventually cross the threshold; argument 4 is passed
                            ' on as the Scale value.
                            If superaSoglia Then
                                sm_curExtents(0) = Utilities.ToDouble(e1.Arguments(0), -1)
                                sm_curExtents(1) = Utilities.ToDouble(e1.Arguments(1), -1)
                                sm_curExtents(2) = Utilities.ToDouble(e1.Arguments(2), -1)
                                sm_curExtents(3) = Utilities.ToDouble(e1.Arguments(3), -1)
                                RaiseEvent ExtentsChanged(sm_curExtents(0), sm_curExtents(1), sm_curExtents(2), sm_curExtents(3), Utilities.ToDouble(e1.Arguments(4), -1))
                            End If

                        ' Any new, opened or switched project reloads the theme list held by
                        ' LinkedViewers from the control.
                        Case EventsID.ProjectNew, EventsID.ProjectOpened, EventsID.ProjectSwitch
                            LinkedViewers.ShArcThemes.FromShArc(axShArc)
                        ' Enum.Parse in getInteractState accepts numeric text for values that
                        ' ShArcStateEnum does not name, so IsDefined is what separates a state
                        ' this program defines from one the enum knows.
                        Case EventsID.MouseDown
                            ' True se BMP, se è tasto Sinistro ed lo stato non è definito in ShArc
                            m_unknownState = Not [Enum].IsDefined(GetType(ShArcStateEnum), getInteractState) And e1.Arguments(0) = "1"
                        ' Arguments 1 and 2 are parsed as invariant-culture integers;
                        ' Integer.Parse throws if either is not integer text.
                        Case EventsID.MouseMove
                            'Viene fatto il controllo sulla pixel bar
                            Dim av As Viewer = ActiveView
                            av.CursorPosBarChanged(Integer.Parse(e1.Arguments(1), Globalization.CultureInfo.InvariantCulture), Integer.Parse(e1.Arguments(2), Globalization.CultureInfo.InvariantCulture))
                        ' The passive-pane redraw that the timer skipped during an unknown-state
                        ' interaction happens here, and the flag is cleared on every MouseUp
                        ' whether or not it was set.
                        Case EventsID.MouseUp
                            If m_unknownState Then
                                m_drawingFinished = True
                                viewsRedraw()
                            End If
                            m_unknownState = False
                    End Select
                End If
            ElseIf M.Name.Equals("EVENT_HANDLE_SELECTION_CHANGED", StringComparison.InvariantCultureIgnoreCase) And ShowEditHandle Then
                ' Every viewer other than the one hosting the control refreshes so its pane shows
                ' the changed edit-handle selection.
                Dim av As Viewer = LinkedViewers.viewFromPanel(axShArc.Parent)
                For Each v As Viewer In m_views
                    If Not v Is av Then
                        v.RefreshControl()
                    End If
                Next
            End If
        End If
    End Sub

#End Region

#Region "METODI"

    ''' <summary>
    ''' Exposes the single live control so callers can send TNL commands to whichever pane currently
    ''' hosts it.
    ''' </summary>
    Public ReadOnly Property ShArc() As AxTNXEDITORLib.AxTNxeditor
        Get
            Return axShArc
        End Get
    End Property

    ''' <summary>
    ''' At run time the control is asked to redraw itself with APPLICATION_REDRAW, in design mode it
    ''' is simply refreshed; SkipRefreshLinked is raised around both so any extent event from that
    ''' redraw is not pushed to the linked viewers.
    ''' </summary>
    Private Sub ShArcMultiViewer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Me.Disposing Then Exit Sub
        If Not Me.DesignMode Then
            LinkedViewers.SkipRefreshLinked = True
            axShArc.TNLexecute("APPLICATION_REDRAW")
            LinkedViewers.SkipRefreshLinked = False
        Else
            LinkedViewers.SkipRefreshLinked = True
            axShArc.Refresh()
            LinkedViewers.SkipRefreshLinked = False
        End If
    End Sub

    ''' <summary>
    ''' Only a changed mode with the control in a known viewer does anything: the current centre is
    ''' captured, redraw is suspended, panels are collapsed and viewers enabled for the new layout,
    ''' the control is re-centred on the old centre, its resulting extents go to all three
    ''' DeviceContexts, then redraw resumes.
    ''' </summary>
    Public Property ViewMode() As MultiViewerMode
        Get
            Return m_viewerMode
        End Get
        Set(ByVal value As MultiViewerMode)
            Dim oldValue As MultiViewerMode = m_viewerMode
            m_viewerMode = value
            Dim activeView As Viewer = LinkedViewers.viewFromPanel(axShArc.Parent)
            If Not activeView Is Nothing And Not oldValue = m_viewerMode Then
                For Each v As Viewer In m_views
                    v.Panel.BackColor = Color.White
                Next
                ' The extents are read before any panel collapses, because resizing the control's
                ' panel changes its visible window and the original centre would be lost.
                Dim e As ViewerExtents = ViewerExtents.FromString(axShArc.TNLrequest("ZOOM_CURREXTREME"))
                Utility.ShArcRedrawSetValue(axShArc, False)
                SuspendRedraw = True
                Select Case m_viewerMode
                    ' SingleView keeps only Panel1 of the top row and of the outer splitter; if
                    ' the control is in another pane, view0 is enabled and activated, otherwise
                    ' the active viewer only refreshes.
                    Case MultiViewerMode.SingleView
                        splitContainerTop.Panel2Collapsed = True
                        splitContainerGlobal.Panel2Collapsed = True
                        If Not (activeView.Index = 0) Then
                            Views(0).EnabledState = True
                            Views(0).Activate = True
                            Views(0).Refresh(False)
                        Else
                            activeView.Refresh(False)
                        End If
                        Views(1).EnabledState = False
                        Views(2).EnabledState = False
                        Views(3).EnabledState = False
                    ' SplitHorizontal keeps view0 and view1; the control stays put when it is
                    ' already in one of those two panes, otherwise view0 is enabled and activated.
                    Case MultiViewerMode.SplitHorizontal
                        splitContainerTop.Panel2Collapsed = False
                        splitContainerGlobal.Panel2Collapsed = True
                        If Not (activeView.Index = 0) And Not (activeView.Index = 1) Then
                            Views(0).EnabledState = True
                            Views(0).Activate = True
                        Else
                            activeView.Refresh(True)
                        End If
                        Views(1).EnabledState = True
                        Views(2).EnabledState = False
                        Views(3).EnabledState = False
                    ' SplitVertical keeps view0 and view2, Panel1 of each row, with the same rule
                    ' for where the control ends up.
                    Case MultiViewerMode.SplitVertical
                        splitContainerTop.Panel2Collapsed = True
                        splitContainerBottom.Panel2Collapsed = True
                        splitContainerGlobal.Panel2Collapsed = False
                        If Not (activeView.Index = 0) And Not (activeView.Index = 2) Then
                            Views(0).EnabledState = True
                            Views(0).Activate = True
                        Else
                            activeView.Refresh(True)
                        End If
                        Views(1).EnabledState = False
                        Views(2).EnabledState = True
                        Views(3).EnabledState = False
                    Case MultiViewerMode.SplitBoth
                        splitContainerTop.Panel2Collapsed = False
                        splitContainerBottom.Panel2Collapsed = False
                        splitContainerGlobal.Panel2Collapsed = False
                        Views(0).EnabledState = True
                        Views(1).EnabledState = True
                        Views(2).EnabledState = True
                        Views(3).EnabledState = True
                        activeView.Refresh(True)
                End Select

                ' Re-centres the control on the centre captured before the layout change, so the
                ' new pane size shows the same middle point.
                axShArc.TNLexecute(Utility.TNLFormat("ZOOM_CENTER {0} {1}", e.CenterX, e.CenterY))

                ' The extents after re-centring become the window of all three DeviceContexts, so
                ' the passive panes match the live one before redraw resumes.
                e = ViewerExtents.FromString(axShArc.TNLrequest("ZOOM_CURREXTREME"))
                DeviceContext1.ZoomExtents(e)
                DeviceContext2.ZoomExtents(e)
                DeviceContext3.ZoomExtents(e)
                ' Setting SuspendRedraw to False also triggers viewsRedraw for the passive panes.
                SuspendRedraw = False
                Utility.ShArcRedrawReset(axShArc, True)
                ' After a switch to any split layout, the splitters are placed back at half size
                ' when equal-sized viewers are wanted.
                If (Not m_viewerMode = MultiViewerMode.SingleView) And m_viewersSameRectSize Then
                    ShArcMultiViewer_Resize(Me, New System.EventArgs)
                End If

            End If
        End Set
    End Property

    Public Property ViewersSameState() As Boolean
        Get
            Return m_viewersSameState
        End Get
        Set(ByVal value As Boolean)
            m_viewersSameState = value
        End Set
    End Property

    Public Property ViewersSameRectSize() As Boolean
        Get
            Return m_viewersSameRectSize
        End Get
        Set(ByVal value As Boolean)
            'se uguale a True, mette i due Viewer della stessa dimensione
            'se uguale a False, mette i due Viewer nel rapporto dimensioni desiderato
            m_viewersSameRectSize = value
        End Set
    End Property

    ''' <summary>
    ''' Forces every linked, visible viewer to the stored shared cell size, skipping none.
    ''' </summary>
    Public Sub LinkedViewersSameCellSize()
        refreshLinkedViews(Nothing, LinkedViewers.CellSize)
    End Sub

    Public Property SplittersLinked() As Boolean
        Get
            Return m_splittersLinked
        End Get
        Set(ByVal value As Boolean)
            m_splittersLinked = value
        End Set
    End Property

    ''' <summary>
    ''' The viewer whose panel currently parents the live control, or Nothing when no registered
    ''' viewer owns that panel.
    ''' </summary>
    Public ReadOnly Property ActiveView() As Viewer
        Get
            Return LinkedViewers.viewFromPanel(axShArc.Parent)
        End Get
    End Property

    ''' <summary>
    ''' Declared WithEvents so the single m_view0_PropertyChanged handler can receive
    ''' PropertyChanged from all four viewers.
    ''' </summary>
    Private WithEvents m_view0 As Viewer
    Private WithEvents m_view1 As Viewer
    Private WithEvents m_view2 As Viewer
    Private WithEvents m_view3 As Viewer

    Private m_views As IList(Of Viewer) = Nothing

    ''' <summary>
    ''' Indexes outside 0 to Count - 1 return Nothing instead of throwing.
    ''' </summary>
    Default Public ReadOnly Property Views(ByVal Index As Integer) As Viewer
        Get
            If Index >= 0 And Index <= m_views.Count - 1 Then
                Return m_views(Index)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Item(ByVal Index As Integer) As Viewer
        Get
            Return Views(Index)
        End Get
    End Property

    ''' <summary>
    ''' Raised after every viewer property handled below and for extent changes of a DeviceContext;
    ''' an Activate swap raises it for both the previously active and the newly clicked viewer.
    ''' </summary>
    Public Event ViewerPropertyChanged(ByVal Index As Integer, ByVal View As Viewer, ByVal PropertyValue As ViewProperties)
    Public Event MeasuredLine(ByVal Distance As Double, ByVal Xcen As Double, ByVal Ycen As Double)
    Public Event MeasuredRect(ByVal Area As Double, ByVal Perimeter As Double, ByVal Xcen As Double, ByVal Ycen As Double)
    Public Event MeasuredPolygon(ByVal Area As Double)
    Public Event CoordinatesChanged(ByVal X As Double, ByVal Y As Double)
    Public Event ExtentsChanged(ByVal Xmin As Double, ByVal Ymin As Double, ByVal Xmax As Double, ByVal Ymax As Double, ByVal Scale As Double)

    ''' <summary>
    ''' Refreshes each registered viewer's control, the active one included, instead of the base
    ''' control refresh.
    ''' </summary>
    Public Overrides Sub Refresh()
        For Each v As Viewer In m_views
            v.RefreshControl()
        Next
    End Sub

    ''' <summary>
    ''' Each pane's minimum is a third of the client size and the splitters go to half, with
    ''' splitter linking off meanwhile; for 900 by 600 that gives minimums 300 and 200 and distances
    ''' 450 and 300, and since Integer assignment rounds to even, a width of 1001 gives 500.
    ''' </summary>
    Private Sub ShArcMultiViewer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.Disposing Then Exit Sub
        If Not m_viewerMode = MultiViewerMode.SingleView Then
            Dim Hviews, Vviews As Integer
            Dim splLinked As Boolean = Me.m_splittersLinked
            m_splittersLinked = False
            Vviews = Me.ClientRectangle.Width / 3
            Hviews = Me.ClientRectangle.Height / 3
            Dim SX, SY As Integer
            Try
                splitContainerGlobal.Panel1MinSize = Hviews
                splitContainerGlobal.Panel2MinSize = Hviews
                splitContainerTop.Panel1MinSize = Vviews
                splitContainerTop.Panel2MinSize = Vviews
                splitContainerBottom.Panel1MinSize = Vviews
                splitContainerBottom.Panel2MinSize = Vviews
                If Me.DesignMode Or m_viewersSameRectSize Then
                    SX = Me.ClientRectangle.Width / 2
                    SY = Me.ClientRectangle.Height / 2
                    ' Each distance is applied only inside the allowed range, because
                    ' SplitterDistance rejects values that violate the panel minimum sizes.
                    If SX >= splitContainerTop.Panel1MinSize And SX <= (splitContainerTop.Width - splitContainerTop.Panel2MinSize) Then
                        splitContainerTop.SplitterDistance = SX
                    End If
                    If SX >= splitContainerBottom.Panel1MinSize And SX <= (splitContainerBottom.Width - splitContainerBottom.Panel2MinSize) Then
                        splitContainerBottom.SplitterDistance = SX
                    End If
                    If SY >= splitContainerGlobal.Panel1MinSize And SY <= (splitContainerGlobal.Height - splitContainerGlobal.Panel2MinSize) Then
                        splitContainerGlobal.SplitterDistance = SY
                    End If
                End If
            Catch
            End Try
            m_splittersLinked = splLinked
        End If

    End Sub

    ''' <summary>
    ''' Handles property changes from all four viewers: Activate swaps the live control into the
    ''' clicked pane, IsLinked syncs link flags and zoom, and CurrentState maps viewer states onto
    ''' the control and across viewers.
    ''' </summary>
    Private Sub m_view0_PropertyChanged(ByVal view As Viewer, ByVal propertyValue As ViewProperties, ByVal objectType As ViewObjectsVisibilityType, ByVal theme As ViewerTheme) Handles m_view0.PropertyChanged, m_view1.PropertyChanged, m_view2.PropertyChanged, m_view3.PropertyChanged
        If view Is Nothing Then Exit Sub
        Dim dc As DeviceContext = Nothing
        Select Case propertyValue
            ' Activation is exclusive: setting one viewer active clears Activate on every other
            ' viewer.
            Case ViewProperties.Activate
                If Not m_skipActivate Then
                    ' se il Viewer che aveva lo stato Activate = True viene impostato Activate = True,
                    ' allora gli altri Viewer vengono messi a False
                    m_skipActivate = True
                    For Each v As Viewer In m_views
                        If Not v Is view Then
                            v.Activate = False
                        End If
                    Next
                    m_skipActivate = False
                End If
                ' Il Viewer in cui è stato fatto click precedentemente, era dotato del controllo attivo?
                ' Se era dotato del Viewer attivo, allora va trasferito il Viewer attivo nell'altro control
                Dim activePrevView As Viewer = LinkedViewers.viewFromPanel(axShArc.Parent)
                If Not view Is activePrevView And Not activePrevView Is Nothing Then
                    'Se sono sullo stesso Viewer non c'è da fare niente
                    Dim objInteractState As Object = getInteractState() 'Viene ricavato lo stato con cui in questo momento stava lavorando ShArc
                    Dim c As Control = view.getControl

                    If Not c Is Nothing Then
                        Try
                            LinkedViewers.SkipRefreshLinked = True
                            'Trasferisco TUTTO del DeviceContext attivo al control selezionato
                            dc = c
                            Dim b As Boolean = activePrevView.IsLinked()
                            view.IsLinked = dc.IsLinked
                            dc.IsLinked = b
                            activePrevView.IsLinked = view.IsLinked
                            ' newView is what the live control shows now in the old pane, lastView
                            ' what the DeviceContext shows in the clicked pane; after the swap the
                            ' control zooms to lastView and the DeviceContext takes newView, so
                            ' both panes keep their picture.
                            Dim newView As ViewerExtents = ViewerExtents.FromString(axShArc.TNLrequest("ZOOM_CURREXTREME"))
                            Dim lastView As New ViewerExtents(dc.Extents)
                            Dim cellSize As Double = LinkedViewers.CalculateCellsize(newView.Width, newView.Height, axShArc.ClientRectangle.Width, axShArc.ClientRectangle.Height)
                            view.Panel.BackColor = dc.BackColor
                            activePrevView.Panel.BackColor = dc.BackColor
                            ' The control and the DeviceContext swap parents and both fill their
                            ' new panels.
                            axShArc.Parent = view.Panel
                            dc.Parent = activePrevView.Panel
                            ' Assigning ActiveThemeName to itself runs its setter again now that
                            ' the control sits in this viewer's panel.
                            view.ActiveThemeName = view.ActiveThemeName
                            axShArc.Dock = DockStyle.Fill
                            dc.Dock = DockStyle.Fill
                            activePrevView.Activate = False
                            activePrevView.Refresh()
                            view.Refresh()

                            'Trasferisco a ShArc il precedente stato
                            If objInteractState > 32000 Then ' è un Comando di menù
                                axShArc.TNLexecute(Utility.TNLFormat("EXECUTE_MENU_COMMAND_ID {0}", objInteractState))
                            Else
                                axShArc.TNLexecute(Utility.TNLFormat("SET_INTERACT_STATE {0}", objInteractState))
                            End If

                            ' Redraw stays off while themes and legends are re-applied, and is
                            ' reset after the ZOOM_WINDOW below so the control draws once.
                            Utility.ShArcRedrawSetValue(axShArc, False)
                            ' Settaggio degli oggetti visibili
                            For Each kvp As KeyValuePair(Of String, ViewerTheme) In view
                                Dim th As ViewerTheme = kvp.Value
                                th.ShArcArcsVisible = th.InternalObjects.ArcsVisible
                                th.ShArcPointsVisible = th.InternalObjects.PointsVisible
                                th.ShArcPolygonsVisible = th.InternalObjects.PolygonsVisible
                                th.ShArcRasterVisible = th.InternalObjects.RasterVisible

                                'Verifica legenda Point
                                If th.LegendPointPath.Length > 0 Then
                                    axShArc.TNLexecute(Utility.TNLFormat("THEME_LOADLEGEND {0} {1} POINT", th.Name, th.LegendPointPath))
                                End If
                                'Verifica legenda Arc
                                If th.LegendArcPath.Length > 0 Then
                                    axShArc.TNLexecute(Utility.TNLFormat("THEME_LOADLEGEND {0} {1} ARC", th.Name, th.LegendArcPath))
                                End If
                                'Verifica legenda Polygon
                                If th.LegendPolygonPath.Length > 0 Then
                                    axShArc.TNLexecute(Utility.TNLFormat("THEME_LOADLEGEND {0} {1} POLYGON", th.Name, th.LegendPolygonPath))
                                End If
                            Next
                            'viene combinato il tema raster rosso, verde e blu sulla nuova vista
                            axShArc.TNLexecute("IMAGE_COMBINE_RGB_THEMES " & view.ImageCombineRgbThemesParams)
                            axShArc.TNLexecute(Utility.TNLFormat("ZOOM_WINDOW {0} 0", lastView))
                            Utility.ShArcRedrawReset(axShArc, True)
                            ' The DeviceContext left in the old pane inherits that viewer's state,
                            ' extents and cell size, then redraws, so the old pane shows what the
                            ' control showed there.
                            dc.CurrentState = activePrevView.CurrentState
                            dc.Extents.CopyFrom(newView)
                            dc.Cellsize = cellSize
                            dc.RefreshView()
                            LinkedViewers.SkipRefreshLinked = False
                        Catch ex As Exception
                        End Try
                    End If
                    ' This extra event reports the deactivated viewer; the clicked viewer is
                    ' reported by the event at the end of the method.
                    RaiseEvent ViewerPropertyChanged(activePrevView.Index, activePrevView, propertyValue) ' Lanciata quando ho variato il valore di Activate
                End If

            ' A linked viewer adopts the shared state; for a passive viewer the flag is mirrored
            ' onto its DeviceContext, while the active one, when more than one viewer is linked,
            ' zooms to a window around the shared centre at the shared cell size.
            Case ViewProperties.IsLinked
                'proprietà IsLinked
                If view.IsLinked Then
                    view.CurrentState = LinkedViewers.CurrentState
                End If

                If Not view.Activate Then
                    dc = view.getControl
                    dc.IsLinked = view.m_isLinked
                Else
                    If view.m_isLinked And LinkedViewersNumber() > 1 Then
                        ' se IsLinked = True
                        ' Allora Zoom window all'interno dei centri con il cellsize stabilito
                        Dim w As Double = axShArc.ClientRectangle.Width * LinkedViewers.CellSize / 2
                        Dim h As Double = axShArc.ClientRectangle.Height * LinkedViewers.CellSize / 2
                        Dim e As New ViewerExtents
                        Dim cx As Double = LinkedViewers.Extents.CenterX
                        Dim cy As Double = LinkedViewers.Extents.CenterY
                        e.Xmin = cx - w : e.Ymin = cy - h
                        e.Xmax = cx + w : e.Ymax = cy + h
                        LinkedViewers.SkipRefreshLinked = True
                        axShArc.TNLexecute(Utility.TNLFormat("ZOOM_WINDOW {0} 0", e))
                        Utility.ShArcCheckRedraw(axShArc)
                        LinkedViewers.SkipRefreshLinked = False
                    End If
                End If

            ' Disabled is ignored entirely, including propagation; for the active viewer only
            ' IntegratedZoom and Pan map to control interact states, other states leave the
            ' control unchanged.
            Case ViewProperties.CurrentState
                'proprietà CurrentState
                If Not view.CurrentState = ViewStates.Disabled Then
                    If Not view.Activate Then
                        dc = view.getControl
                        dc.CurrentState = view.CurrentState
                    Else
                        'verifica se è attiva la viewer finestra
                        Select Case view.CurrentState
                            Case ViewStates.IntegratedZoom
                                ' Deve abilitare nel Viewer dell'ActiveX, la modalità di zoom integrato, ovvero la combinazione dei stasti Shift e CTRL
                                axShArc.TNLexecute(Utility.TNLFormat("SET_INTERACT_STATE {0}", ShArcStateEnum.tnZoomRectOut))
                            Case ViewStates.Pan
                                axShArc.TNLexecute(Utility.TNLFormat("SET_INTERACT_STATE {0}", ShArcStateEnum.tnZoomDynamicPanning))
                        End Select
                    End If

                    ' Propagation starts only from the active, linked viewer, which sets the
                    ' shared state and passes it to each other viewer through ChangeState.
                    If m_viewersSameState And view.IsLinked And view.Activate Then
                        LinkedViewers.CurrentState = view.CurrentState
                        For Each v As Viewer In m_views
                            If Not v Is view Then
                                v.ChangeState(view.CurrentState)
                            End If
                        Next
                    End If
                End If
        End Select
        ' Raised after every case, including property values not handled above.
        RaiseEvent ViewerPropertyChanged(view.Index, view, propertyValue)
    End Sub

    ''' <summary>
    ''' The INTERACT_STATE reply may be an enum name or a number; Enum.Parse throws when the text is
    ''' neither.
    ''' </summary>
    Private Function getInteractState() As Integer
        Dim stato As Integer = [Enum].Parse(GetType(ShArcStateEnum), axShArc.TNLrequest("INTERACT_STATE"))
        Return stato
    End Function

    ''' <summary>
    ''' Restores the PaintEventWanted value saved at DrawingStarted and marks drawing as no longer
    ''' finished.
    ''' </summary>
    Private Sub axShArc_PaintEvent(ByVal sender As Object, ByVal e As AxTNXEDITORLib._DTNxeditorEvents_PaintEvent) Handles axShArc.PaintEvent
        axShArc.PaintEventWanted = m_paintEvtWanted
        m_drawingFinished = False
    End Sub

    ''' <summary>
    ''' Copies the bottom splitter distance to the top one, with linking off meanwhile so the top
    ''' SplitterMoved does not copy it back; an out-of-range distance leaves the top splitter
    ''' unchanged.
    ''' </summary>
    Private Sub splitContainerBottom_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles splitContainerBottom.SplitterMoved
        If m_splittersLinked Then
            m_splittersLinked = False
            Try
                splitContainerTop.SplitterDistance = splitContainerBottom.SplitterDistance
            Catch
            End Try
            m_splittersLinked = True
        End If
    End Sub

    Private Sub splitContainerTop_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles splitContainerTop.SplitterMoved
        If m_splittersLinked Then
            m_splittersLinked = False
            Try
                splitContainerBottom.SplitterDistance = splitContainerTop.SplitterDistance
            Catch
            End Try
            m_splittersLinked = True
        End If
    End Sub

    ''' <summary>
    ''' Only Extents changes matter: while a linked DeviceContext is drawing, its extents and cell
    ''' size become the shared values, and the change is reported for its parent viewer.
    ''' </summary>
    Private Sub DeviceContext_PropertyChanged(ByVal sender As DeviceContext, ByVal propertyValue As ViewProperties) Handles DeviceContext1.PropertyChanged, DeviceContext2.PropertyChanged, DeviceContext3.PropertyChanged
        If propertyValue = ViewProperties.Extents Then
            Dim v As Viewer = sender.ParentView
            If v Is Nothing Then Exit Sub
            If sender.IsLinked And sender.m_isDrawing Then ' Memorizzo extent e Cellsize in Linked View
                LinkedViewers.Extents.CopyFrom(sender.Extents)
                LinkedViewers.CellSize = sender.Cellsize
            End If
            RaiseEvent ViewerPropertyChanged(v.Index, v, propertyValue)
        End If
    End Sub

    ''' <summary>
    ''' cellSize 0 or more is applied as given; -2 only re-centres the active control on the shared
    ''' centre and leaves DeviceContext cell sizes alone; any other negative value makes the active
    ''' control use a cell size computed from the shared extents and its client size.
    ''' </summary>
    Private Sub refreshLinkedViews(ByVal viewToSkip As Viewer, ByVal cellSize As Double)
        ' The centre is read once before the loop, so every viewer is aligned to the same point
        ' even if the active zoom below alters the shared extents.
        Dim cx As Double = LinkedViewers.Extents.CenterX
        Dim cy As Double = LinkedViewers.Extents.CenterY
        Dim w, h, cs As Double
        For Each v As Viewer In m_views
            ' The viewer that triggered the refresh, unlinked viewers and hidden viewers are left
            ' untouched.
            If Not v Is viewToSkip AndAlso (v.IsLinked And v.m_visible) Then
                If v.Activate Then
                    LinkedViewers.SkipRefreshLinked = True
                    Dim c1 As Double = System.Double.NaN
                    Dim c2 As Double = System.Double.NaN

                    If cellSize < 0 Then
                        If cellSize = -2 Then
                            c1 = LinkedViewers.Extents.CenterX
                            c2 = LinkedViewers.Extents.CenterY
                            cs = -1
                        Else
                            cs = LinkedViewers.CalculateCellsize(LinkedViewers.Extents.Width, LinkedViewers.Extents.Height, axShArc.ClientRectangle.Width, axShArc.ClientRectangle.Height)
                        End If
                    Else
                        cs = cellSize
                    End If

                    ' With -2, c1 and c2 hold the centre and cs stays unused; otherwise a window
                    ' of client size times cs is built around the centre, so 800 pixels at cs 0.5
                    ' spans 400 units.
                    If Not System.Double.IsNaN(c1) And Not System.Double.IsNaN(c2) Then
                        axShArc.TNLexecute(Utility.TNLFormat("ZOOM_CENTER {0} {1}", c1, c2))
                        Utility.ShArcCheckRedraw(axShArc)
                    Else
                        w = axShArc.ClientRectangle.Width * cs / 2
                        h = axShArc.ClientRectangle.Height * cs / 2
                        Dim e As New ViewerExtents
                        e.Xmin = cx - w : e.Ymin = cy - h
                        e.Xmax = cx + w : e.Ymax = cy + h
                        axShArc.TNLexecute(Utility.TNLFormat("ZOOM_WINDOW {0} 0", e))
                        Utility.ShArcCheckRedraw(axShArc)
                    End If
                    LinkedViewers.SkipRefreshLinked = False
                Else
                    ' A passive pane gets the new cell size and is redrawn only when
                    ' linkedExtentChanged returns False for the shared extents and it is not
                    ' already drawing.
                    Dim dc As DeviceContext = v.getControl
                    If Not cellSize = -2 Then
                        dc.Cellsize = cellSize
                    End If
                    If dc.linkedExtentChanged(LinkedViewers.Extents) = False Then
                        If Not dc.m_isDrawing Then
                            dc.RefreshView()
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Counts linked viewers whether visible or not; ExtentChange treats a count of 0 as leave to
    ''' store any active extents.
    ''' </summary>
    Public Function LinkedViewersNumber() As Integer
        LinkedViewersNumber = 0
        For Each v As Viewer In m_views
            If v.IsLinked Then LinkedViewersNumber = LinkedViewersNumber + 1
        Next
    End Function

    ''' <summary>
    ''' Refreshes every visible viewer except the one hosting the control; nothing happens when no
    ''' viewer owns the control's panel.
    ''' </summary>
    Private Sub viewsRedraw()
        Dim activeView As Viewer = LinkedViewers.viewFromPanel(axShArc.Parent) ' Ritorna il viewer in cui sta mostrando il control
        If Not activeView Is Nothing Then
            For Each v As Viewer In m_views
                If Not v Is activeView And v.m_visible Then
                    v.RefreshControl()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' In split layouts, the panel holding the live control draws the active-pane rectangle, with
    ''' SkipRefreshLinked raised so drawing it is not taken as an extent change.
    ''' </summary>
    Private Sub SplitterPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles splitContainerTop.Panel1.Paint, splitContainerTop.Panel2.Paint, splitContainerBottom.Panel2.Paint, splitContainerBottom.Panel1.Paint
        If m_viewerMode = MultiViewerMode.SingleView Then
            Exit Sub
        End If
        If sender Is axShArc.Parent Then
            Dim activeView As Viewer = LinkedViewers.viewFromPanel(axShArc.Parent) ' Ritorna il viewer in cui sta mostrando il control
            If Not activeView Is Nothing Then
                LinkedViewers.SkipRefreshLinked = True
                activeView.DrawActiveRect()
                LinkedViewers.SkipRefreshLinked = False
            End If
        End If
    End Sub

#End Region

#Region "PROVA GESTIONE TEMATISMI"

    ''' <summary>
    ''' Joins the theme reports of all four viewers, separated by blank lines, into one message box.
    ''' </summary>
    Public Sub ShowMultiViewerThemes()
        Dim strMessage As String = ShowMultiViewerThemes_Service(0, False)
        strMessage = strMessage & vbCr & vbCr & ShowMultiViewerThemes_Service(1, False)
        strMessage = strMessage & vbCr & vbCr & ShowMultiViewerThemes_Service(2, False)
        strMessage = strMessage & vbCr & vbCr & ShowMultiViewerThemes_Service(3, False)
        MsgBox(strMessage)
    End Sub

    ''' <summary>
    ''' Index 0 to 2 selects that viewer and any other value, negative ones included, selects view3;
    ''' theme names 1 to N come from the live control, and a non-numeric theme count leaves only the
    ''' header lines.
    ''' </summary>
    Public Function ShowMultiViewerThemes_Service(ByVal ViewIndex As Integer, Optional ByVal FlagShow As Boolean = True) As String
        Dim strShow As String = ""
        Dim strMessage As String
        Dim i As Integer
        Dim ThmName As String
        Dim ThmObj As ViewerTheme
        'Verifica in quale viewer si trova
        Dim objView As Viewer
        Select Case ViewIndex
            Case 0
                objView = m_view0
            Case 1
                objView = m_view1
            Case 2
                objView = m_view2
            Case Else
                objView = m_view3
        End Select
        strMessage = "View : " & ViewIndex
        ' The header compares the viewer's own theme count with the project count from
        ' MainForm.ShArcMF, while the loop below queries this class's control.
        strMessage = strMessage & vbCr & "Number of themes : " & objView.Themes.Count & "(" & MainForm.ShArcMF.TNLrequest("PROJECT_NUMTHEMES") & ")" & vbCr
        Dim numThemes As String = ShArc.TNLrequest("PROJECT_NUMTHEMES")
        Dim flageTest As Boolean
        Dim prova As Integer
        flageTest = Integer.TryParse(numThemes, prova)
        If flageTest = True Then
            For i = 1 To prova
                ThmName = ShArc.TNLrequest(Utility.TNLFormat("THEME_NAME {0}", i))

                If ThmName.Length > 0 Then
                    ThmObj = objView.Themes(ThmName)
                    strMessage = strMessage + vbCr + "Theme : " & ThmName & " PRS:" & ThmObj.InternalObjects.PointsVisible _
                & " ARC:" & ThmObj.InternalObjects.ArcsVisible & " POL:" & ThmObj.InternalObjects.PolygonsVisible & " RASTER:" & ThmObj.InternalObjects.RasterVisible
                End If
            Next
        End If
        strShow = strMessage
        If FlagShow = True Then
            MsgBox(strShow)
        End If
        ShowMultiViewerThemes_Service = strShow
    End Function

    ''' <summary>
    ''' Each viewer gets its own ViewerTheme instance under the same name, so visibility can differ
    ''' per pane; the result is True whenever no exception occurs.
    ''' </summary>
    Public Function ThemeNew(ByVal NewThmName As String) As Boolean
        Dim ThmObj0, ThmObj1, ThmObj2, ThmObj3 As ViewerTheme
        Dim AddFund As Boolean = False
        ThmObj0 = New ViewerTheme(ShArc, NewThmName)
        Views(0).Themes.Add(ThmObj0.Name, ThmObj0)
        ThmObj1 = New ViewerTheme(ShArc, NewThmName)
        Views(1).Themes.Add(ThmObj1.Name, ThmObj1)
        ThmObj2 = New ViewerTheme(ShArc, NewThmName)
        Views(2).Themes.Add(ThmObj2.Name, ThmObj2)
        ThmObj3 = New ViewerTheme(ShArc, NewThmName)
        Views(3).Themes.Add(ThmObj3.Name, ThmObj3)
        AddFund = True
        ThemeNew = AddFund
    End Function

    ''' <summary>
    ''' In each viewer, a new theme carrying the old theme's four visibility flags is added under
    ''' the new name and the old entry removed; the active theme name follows a case-insensitive
    ''' match, and True is returned once all four viewers are processed.
    ''' </summary>
    Public Function ThemeRename(ByVal OldThmName As String, ByVal NewThmName As String) As Boolean
        Dim ThmObj0, ThmObj1, ThmObj2, ThmObj3 As ViewerTheme
        Dim RenameFund As Boolean = False

        Dim ThmObjX As ViewerTheme = Views(0)(OldThmName)
        If Not ThmObjX Is Nothing Then
            ThmObj0 = New ViewerTheme(ShArc, NewThmName)
            With ThmObj0.InternalObjects
                .ArcsVisible = ThmObjX.InternalObjects.ArcsVisible
                .PointsVisible = ThmObjX.InternalObjects.PointsVisible
                .PolygonsVisible = ThmObjX.InternalObjects.PolygonsVisible
                .RasterVisible = ThmObjX.InternalObjects.RasterVisible
            End With
            Views(0).Themes.Add(ThmObj0.Name, ThmObj0)
            Views(0).Themes.Remove(OldThmName)
        End If
        If OldThmName.Equals(Views(0).ActiveThemeName, StringComparison.InvariantCultureIgnoreCase) Then
            Views(0).ActiveThemeName = NewThmName
        End If

        ThmObjX = Views(1)(OldThmName)
        If Not ThmObjX Is Nothing Then
            ThmObj1 = New ViewerTheme(ShArc, NewThmName)
            With ThmObj1.InternalObjects
                .ArcsVisible = ThmObjX.InternalObjects.ArcsVisible
                .PointsVisible = ThmObjX.InternalObjects.PointsVisible
                .PolygonsVisible = ThmObjX.InternalObjects.PolygonsVisible
                .RasterVisible = ThmObjX.InternalObjects.RasterVisible
            End With
            Views(1).Themes.Add(ThmObj1.Name, ThmObj1)
            Views(1).Themes.Remove(OldThmName)
        End If
        If OldThmName.Equals(Views(1).ActiveThemeName, StringComparison.InvariantCultureIgnoreCase) Then
            Views(1).ActiveThemeName = NewThmName
        End If

        ThmObjX = Views(2)(OldThmName)
        If Not ThmObjX Is Nothing Then
            ThmObj2 = New ViewerTheme(ShArc, NewThmName)
            With ThmObj2.InternalObjects
                .ArcsVisible = ThmObjX.InternalObjects.ArcsVisible
                .PointsVisible = ThmObjX.InternalObjects.PointsVisible
                .PolygonsVisible = ThmObjX.InternalObjects.PolygonsVisible
                .RasterVisible = ThmObjX.InternalObjects.RasterVisible
            End With
            Views(2).Themes.Add(ThmObj2.Name, ThmObj2)
            Views(2).Themes.Remove(OldThmName)
        End If
        If OldThmName.Equals(Views(2).ActiveThemeName, StringComparison.InvariantCultureIgnoreCase) Then
            Views(2).ActiveThemeName = NewThmName
        End If

        ThmObjX = Views(3)(OldThmName)
        If Not ThmObjX Is Nothing Then
            ThmObj3 = New ViewerTheme(ShArc, NewThmName)
            With ThmObj3.InternalObjects
                .ArcsVisible = ThmObjX.InternalObjects.ArcsVisible
                .PointsVisible = ThmObjX.InternalObjects.PointsVisible
                .PolygonsVisible = ThmObjX.InternalObjects.PolygonsVisible
                .RasterVisible = ThmObjX.InternalObjects.RasterVisible
            End With
            Views(3).Themes.Add(ThmObj3.Name, ThmObj3)
            Views(3).Themes.Remove(OldThmName)
        End If
        If OldThmName.Equals(Views(3).ActiveThemeName, StringComparison.InvariantCultureIgnoreCase) Then
            Views(3).ActiveThemeName = NewThmName
        End If
        RenameFund = True
        ThemeRename = RenameFund
    End Function

    ''' <summary>
    ''' Removes the named theme from the theme collection of each of the four viewers and returns
    ''' True once all four are processed.
    ''' </summary>
    Public Function ThemeDelete(ByVal ThmName As String) As Boolean

        Dim ThmObj0, ThmObj1, ThmObj2, ThmObj3 As ViewerTheme
        Dim DeletedFund As Boolean = False

        ThmObj0 = New ViewerTheme(ShArc, ThmName)
        If Not ThmObj0 Is Nothing Then Views(0).Themes.Remove(ThmName)

        ThmObj1 = New ViewerTheme(ShArc, ThmName)
        If Not ThmObj1 Is Nothing Then Views(1).Themes.Remove(ThmName)

        ThmObj2 = New ViewerTheme(ShArc, ThmName)
        If Not ThmObj2 Is Nothing Then Views(2).Themes.Remove(ThmName)

        ThmObj3 = New ViewerTheme(ShArc, ThmName)
        If Not ThmObj3 Is Nothing Then Views(3).Themes.Remove(ThmName)
        DeletedFund = True
        ThemeDelete = DeletedFund
    End Function

    ''' <summary>
    ''' One-shot: the timer turns itself off, then redraws the passive panes unless linked refresh
    ''' is suppressed, an unknown-state interaction is running or redraw is suspended.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerMultiViewer.Tick
        TimerMultiViewer.Enabled = False

        m_drawingFinished = True

        If LinkedViewers.SkipRefreshLinked = False And m_drawingFinished And Not m_unknownState And Not SuspendRedraw Then
            viewsRedraw()
        End If

    End Sub

#End Region

#Region "PROVA GESTIONE LEGENDA DEFAULT"

    ''' <summary>
    ''' Default legends live in DrawingSettings, shared by all viewers rather than held per pane;
    ''' these methods only delegate to it.
    ''' </summary>
    Public Sub LegendDefaultClear()
        DrawingSettings.DefaultLegendPointClear()
        DrawingSettings.DefaultLegendArcClear()
        DrawingSettings.DefaultLegendPolygonClear()
    End Sub

    Public Sub LegendDefaultPointChange(ByVal themeName As String, ByVal path As String)
        DrawingSettings.DefaultLegendPointChange(themeName, path)

    End Sub

    Public Sub LegendDefaultArcChange(ByVal themeName As String, ByVal path As String)
        DrawingSettings.DefaultLegendArcChange(themeName, path)

    End Sub

    Public Sub LegendDefaultPolygonChange(ByVal themeName As String, ByVal path As String)
        DrawingSettings.DefaultLegendPolygonChange(themeName, path)

    End Sub

#End Region

#Region "PROVA GESTIONE LEGENDA SPECIFICA"

    ''' <summary>
    ''' A blank or whitespace name is ignored; the three legend paths are cleared in all four
    ''' viewers, so the Activate swap no longer reloads legends for this theme.
    ''' </summary>
    Public Sub LegendSpecificClearTheme(ByVal ThemeName As String)
        'Verifica se il tematismo è vuoto
        If Trim(ThemeName) = String.Empty Then Exit Sub
        For i As Integer = 0 To 3
            Views(i)(ThemeName).LegendPointPath = String.Empty
            Views(i)(ThemeName).LegendArcPath = String.Empty
            Views(i)(ThemeName).LegendPolygonPath = String.Empty
        Next
    End Sub

#End Region

End Class
