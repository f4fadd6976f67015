Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Advanced tooltip that clears the Win32 drop shadow and
''' builds a Tooltip from labels and values given by a project tooltip text.
''' </summary>
''' <remarks></remarks>
Partial Friend Class AdvancedTooltip
    Inherits ToolTip

    ''' <summary>used to create a tooltip with drop shadow
    ''' implement a shadow to the tooltip</summary>
    ''' <remarks></remarks>
    Private Const CS_DROPSHADOW As Integer = &H20000

    ''' <summary>The owner draw Gets a value indicating that
    ''' this will be handled during the ToolTip.Draw event. </summary>
    ''' <remarks></remarks>
    <Browsable(False)>
    Public Overloads ReadOnly Property OwnerDraw() As Boolean
        Get
            ' Overloads hides the base setter only for callers typed as AdvancedTooltip. Through a
            ' ToolTip reference it can still be changed.
            Return MyBase.OwnerDraw
        End Get
    End Property

    ''' <summary>Gets a value indicating whether
    ''' the ToolTip is displayed when its associated
    ''' control is inactive.</summary>
    ''' <remarks></remarks>
    <Browsable(False)>
    Public Overloads ReadOnly Property ShowAlways() As Boolean
        Get
            Return MyBase.ShowAlways
        End Get
    End Property

    ''' <summary>True is formated labels and values are empty</summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            Return m_info.IsEmpty
        End Get
    End Property

    ''' <summary>tooltip font, by default is {SystemFonts.DefaultFont}</summary>
    ''' <remarks></remarks>
    Private m_font As Font

    ''' <summary>current tooltip info</summary>
    ''' <remarks></remarks>
    Private m_info As TooltipIdentifyInfo

    ''' <summary>tooltip timer. It's used to show and hide tooltip</summary>
    ''' <remarks></remarks>
    Private m_timer As Timer

    ''' <summary>bitmap of size 10x10</summary>
    ''' <remarks></remarks>
    Private m_bmp As New Bitmap(10, 10)

#Region "c'tor and distructor"

    ''' <summary>Initializes a new instance of the {ToolTip} class. </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        ' Must run after the base constructor, because it sets base properties.
        initialize()
    End Sub

    ''' <summary>Initializes a new instance of the {ToolTip} class while associating it with the container indicated. </summary>
    ''' <param name="cont">Specified container object reference.</param>
    ''' <remarks></remarks>
    Public Sub New(cont As System.ComponentModel.IContainer)
        MyBase.New(cont)
        initialize()
    End Sub

#End Region

#Region "private functions"

    ''' <summary>default constructor code. It is call by every constructor</summary>
    ''' <remarks></remarks>
    Private Sub initialize()

        'we have to make the tooltip ownerdrawn for our customization
        MyBase.OwnerDraw = True
        ' Shows the tooltip even when the owning form is not active. SetTooltip switches this to
        ' False for the out-of-bounds path.
        MyBase.ShowAlways = True

        'initialize structure
        m_info = New TooltipIdentifyInfo()
        ' Used both to measure text and to draw it, so sizes match the drawn output.
        m_font = SystemFonts.DefaultFont

        m_timer = New Timer()
        AddHandler m_timer.Tick, AddressOf TimerTick

        'stop timer
        stopTooltipTimer()
    End Sub

#End Region

#Region "protected and internal members"

    ''' <summary>Gets or sets a value containing the information required
    ''' to create the control handle. </summary>
    ''' <value></value>
    ''' <returns>A {CreateParams} containing the information
    ''' required to create the handle for the control.</returns>
    ''' <remarks>We override this property to disable the shadow on WinXP and above. </remarks>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim baseParams As CreateParams = MyBase.CreateParams

            ' CS_DROPSHADOW is honoured from NT 5.1 onward. Clearing it stops a system shadow from
            ' being drawn around the owner-drawn window.
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Dim v As Version = Environment.OSVersion.Version
                'Accordingly to MSDN 5.1 is (major=5 and minor=1) or a higher version
                If v.Major > 5 Or (v.Major = 5 And v.Minor >= 1) Then
                    ' Ensures that the drop shadow is not enabled
                    ' when the tooltip is ownerdrawing.
                    baseParams.ClassStyle = (baseParams.ClassStyle And (Not CS_DROPSHADOW))
                End If
            End If

            Return baseParams
        End Get
    End Property

#End Region

    ''' <summary>
    ''' basic behaviour is to modify the appearance of ToolTips
    ''' display.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tooltipDraw(sender As Object, e As DrawToolTipEventArgs) Handles MyBase.Draw
        'drawing background
        e.DrawBackground()
        'drawing border
        e.DrawBorder()

        ' With nothing parsed, the caption is drawn as plain text, as a standard tooltip would.
        If m_info Is Nothing Or m_info.IsEmpty Then
            e.DrawText()
            Return
        End If

        Dim graph As Graphics = e.Graphics

        'draw labels
        graph.DrawString(m_info.Labels, m_font, SystemBrushes.InfoText, 2, 2)
        'draw values
        graph.DrawString(m_info.Values, m_font, New SolidBrush(System.Drawing.Color.Blue), 2 + m_info.ValuesOffset, 2)
    End Sub

    ''' <summary>
    ''' controls the auto-resizing of the ToolTip. Becasue we own
    ''' the draw event we have to set the size of the tooltip
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tooltipPopup(sender As Object, e As PopupEventArgs) Handles MyBase.Popup
        If m_info IsNot Nothing And Not m_info.IsEmpty Then
            ' Because the tooltip is owner drawn, the window takes the computed two-column size.
            ' An empty info keeps the size the base ToolTip works out from the caption text.
            e.ToolTipSize = m_info.Size
        End If
    End Sub

    ''' <summary>Class that is host indentify info</summary>
    ''' <remarks></remarks>
    Private Class TooltipIdentifyInfo
        ''' <summary>Last tooltip Caption build from {ShArcProject}</summary>
        ''' <remarks></remarks>
        Public Caption As String = String.Empty
        ''' <summary>Formated labels</summary>
        Public Labels As String = Nothing
        ''' <summary>Formated values</summary>
        Public Values As String = Nothing
        ''' <summary>Values offset</summary>
        Public ValuesOffset As Integer = 0
        ''' <summary>Tooltip size</summary>
        ''' <remarks></remarks>
        Public Size As Size = Size.Empty
        ''' <summary>Last control that requested the tooltip</summary>
        Public control As IWin32Window
        ''' <summary>Relative location of the control where to popup</summary>
        Public TooltipPoint As Point = Point.Empty

        ''' <summary>True is formated labels and values are empty</summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public ReadOnly Property IsEmpty()
            Get
                ' Empty only when both lists are empty. A labels-only tooltip, such as the
                ' single-label fallback, counts as not empty.
                Return String.IsNullOrEmpty(Labels) And String.IsNullOrEmpty(Values)
            End Get
        End Property


        ''' <summary>Set to zero all fields</summary>
        ''' <remarks></remarks>
        Public Sub Reset()
            Me.Caption = String.Empty
            Me.Labels = Nothing
            Me.Values = Nothing
            Me.ValuesOffset = 0
            Me.Size = Size.Empty
            Me.TooltipPoint = Point.Empty
        End Sub
    End Class

#Region "win32 and static variables"

    ''' <summary>
    ''' Helper that build a IWindowWin32 object representing the desktop
    ''' </summary>
    ''' <remarks></remarks>
    Private Class DesktopWindow
        Implements IWin32Window

        ''' <summary>Desktop window handle</summary>
        ''' <remarks></remarks>
        Private m_hWnd As IntPtr = IntPtr.Zero

        ''' <summary>Returns the handle of the desktop window.</summary>
        ''' <returns>The handle of the desktop window.</returns>
        <DllImport("user32.dll")>
        Private Shared Function GetDesktopWindow() As IntPtr
        End Function

        ''' <summary>Desktop window instance</summary>
        ''' <remarks></remarks>
        Private Shared m_instance As DesktopWindow = Nothing

        ''' <summary>hide default c'tor</summary>
        ''' <remarks></remarks>
        Private Sub New()
            m_hWnd = GetDesktopWindow()
        End Sub

        ''' <summary>Gets a {IWindowWin32} that represent desktop window.</summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetInstance() As IWin32Window
            If (m_instance Is Nothing) Then
                m_instance = New DesktopWindow()
            End If

            Return m_instance
        End Function

        ''' <summary>Gets the handle of the window represented by the implementer.</summary>
        ''' <returns>An {IntPtr} that represents the handle of the window represented by the implementer.</returns>
        Public ReadOnly Property Handle() As IntPtr Implements IWin32Window.Handle
            Get
                Return GetDesktopWindow()
            End Get
        End Property
    End Class

    ''' <summary>
    ''' converts the screen coordinates of a point to client coordinates
    ''' </summary>
    ''' <param name="hWnd">Handle to the window</param>
    ''' <param name="lpPoint">{Point} structure that holds the screen coordinates and receives the client coordinates.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function ScreenToClient(hWnd As IntPtr, ByRef lpPoint As Point) As Boolean
    End Function

    ''' <summary>
    ''' depending on the platform idiom that one is compiling an app can change the calling convetions
    ''' </summary>
    ''' <param name="hWnd"></param>
    ''' <param name="nIndex"></param>
    ''' <param name="dwNewLong"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DllImport("user32.dll")>
    Private Shared Function SetWindowLong(hWnd As IntPtr, nIndex As Integer, dwNewLong As Integer) As Integer
    End Function

#End Region

#Region "win32 and static variables"

    ''' <summary>The control identifier.
    ''' <example>ID of this control, unique in this parent window</example></summary>
    ''' <remarks></remarks>
    Private Const GWL_ID As Integer = -12

    ''' <summary>The window style.</summary>
    ''' <remarks></remarks>
    Private Const GWL_STYLE As Integer = -16

    ''' <summary>The extended window style</summary>
    ''' <remarks></remarks>
    Private Const GWL_EXSTYLE As Integer = -20

    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function GetWindowLong(hWnd As IntPtr, nIndex As Integer) As Integer
    End Function

#End Region

#Region "public methods"

    ''' <summary>
    ''' Retrieves the tooltip window.
    ''' </summary>
    ''' <returns>Instance of a Windows Forms window-type object.</returns>
    ''' <remarks></remarks>
    Private Function GetWindow() As NativeWindow
        Dim window As NativeWindow = Nothing

        Try
            Dim t As Type = GetType(ToolTip)

            ' Reads the non-public "window" field of ToolTip. Any failure, including the field not
            ' being found, leaves the result Nothing.
            window = CType(t.GetField("window", Reflection.BindingFlags.NonPublic Or _
                                                        Reflection.BindingFlags.Instance).GetValue(Me),  _
                                           System.Windows.Forms.NativeWindow)
        Catch
        End Try

        Return window
    End Function

    ''' <summary>Location where the tooltip is shown</summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property Location() As Point
        Get
            Return m_info.TooltipPoint
        End Get
    End Property

    ''' <summary>Size of the tooltip</summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property Size() As Size
        Get
            Return m_info.Size
        End Get
    End Property

    ''' <summary>Gets the formated labels</summary>
    ''' <returns>the labels, or an empty string if the tooltip is empty</returns>
    ''' <remarks></remarks>
    Public Function GetLabels() As String
        If Not m_info.IsEmpty Then
            Return m_info.Labels
        End If
        Return String.Empty
    End Function

    ''' <summary>Gets the formated values</summary>
    ''' <returns>the values, or an empty string if the tooltip is empty</returns>
    ''' <remarks></remarks>
    Public Function GetValues() As String
        If Not m_info.IsEmpty Then
            Return m_info.Values
        End If
        Return String.Empty
    End Function

#End Region

#Region "IIdentify related functions and properties"

    ''' <summary>
    ''' parses the project tooltip text (one entry per line, the fourth line
    ''' holding the number of labels, followed by the labels and the values)
    ''' and builds the tooltip
    ''' </summary>
    ''' <param name="projectTooltip">project tooltip</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BuildFromShArcProjectTooltip(ByVal projectTooltip As String) As Boolean
        Dim result As Boolean = False
        If Not String.IsNullOrEmpty(projectTooltip) Then
            Dim s As String = projectTooltip
            ' Only LF splits lines, so CRLF text leaves a trailing CR on each entry.
            ' Integer.TryParse still accepts the count line because trailing white space is
            ' allowed.
            Dim stringSeparators() As Char = {ControlChars.Lf}
            Dim stringArray() As String = s.Split(stringSeparators)
            ' Without a fourth line there is no count. The method returns False and m_info is left
            ' unchanged.
            If stringArray.Length <= 3 Then
                Return False
            End If
            Dim lastCaption As String = m_info.Caption
            ' Returns True only when the text differs from the last caption. The same text again
            ' returns False and nothing is rebuilt.
            result = Not lastCaption.Equals(projectTooltip)
            If result Then
                ' The caption is stored before the count is checked. A text whose fourth line is
                ' not a positive number, or whose count is more than the lines after it hold,
                ' returns False and leaves the labels and values unchanged.
                m_info.Caption = projectTooltip
                Dim count As Integer
                If Integer.TryParse(stringArray(3), count) AndAlso count > 0 AndAlso stringArray.Length >= 4 + 2 * count Then
                    Dim EntityLabels As New List(Of String)(count)
                    Dim EntityValues As New List(Of String)(count)
                    Dim i As Integer
                    For i = 4 To 4 + count - 1 'skiping the first lines
                        Dim label_i As String = stringArray(i)
                        Dim value_i As String = stringArray(i + count)
                        EntityLabels.Add(label_i)
                        EntityValues.Add(value_i)
                    Next
                    BuildTooltip(projectTooltip, EntityLabels.ToArray(), EntityValues.ToArray())
                Else
                    result = False
                End If
            End If
        Else
            ' Empty text clears the labels and values, so IsEmpty becomes True. The caption is
            ' kept and the result stays False.
            m_info.Labels = String.Empty
            m_info.Labels = String.Empty
            m_info.Values = String.Empty
        End If
        Return result
    End Function

    ''' <summary>
    ''' recives a list of labels and a list of values and build the
    ''' tooltip
    ''' </summary>
    ''' <param name="labels">list of labels</param>
    ''' <param name="values">list of values</param>
    ''' <returns>True is specified list can be used to create ToolTip. otherwise
    ''' false is returned without changing the current state</returns>
    ''' <remarks></remarks>
    Public Function BuildTooltip(ByVal labels() As String, ByVal values() As String) As Boolean
        Return BuildTooltip(String.Empty, labels, values)
    End Function

    ''' <summary>
    ''' builds the tooltip from the title (kept as caption when not empty), the labels and the
    ''' values shown beside them
    ''' </summary>
    ''' <returns>False, with the current state unchanged, when there is no label</returns>
    Public Function BuildTooltip(ByVal title As String, ByVal labels() As String, ByVal values() As String) As Boolean
        If labels Is Nothing OrElse labels.Length = 0 Then Return False
        Dim labelsSize As Size = CalculateSimpleSize(String.Join(vbCrLf, labels))
        Dim valuesSize As Size = Size.Empty
        If title <> String.Empty Then m_info.Caption = title
        m_info.Labels = String.Join(vbCrLf, labels)
        m_info.Values = Nothing
        m_info.ValuesOffset = labelsSize.Width
        If values IsNot Nothing AndAlso values.Length > 0 Then
            m_info.Values = String.Join(vbCrLf, values)
            valuesSize = CalculateSimpleSize(m_info.Values)
        End If
        m_info.Size = New Size(labelsSize.Width + valuesSize.Width, Math.Max(labelsSize.Height, valuesSize.Height))
        Return True
    End Function

#End Region

#Region "tooltip related functions and properties"

    ''' <summary>
    ''' retraives the current cursor position in screen coordinates, moved to the cursor hot spot
    ''' </summary>
    ''' <returns>{System.Drawing.Point} representing the current cursor position</returns>
    ''' <remarks></remarks>
    Private Function GetCursorPosition() As Point
        Dim hotSpot As Point = Cursor.Position

        ' The point moves up by the cursor hot spot Y and 2 pixels right. For example, (100, 200)
        ' with hot spot Y 5 becomes (102, 195).
        hotSpot.Y = hotSpot.Y - Cursor.Current.HotSpot.Y
        hotSpot.X = hotSpot.X + 2
        Return hotSpot
    End Function

    ''' <summary>
    ''' Calculate size of the specified string
    ''' </summary>
    ''' <param name="value">string of </param>
    ''' <returns>size</returns>
    ''' <remarks></remarks>
    Private Function CalculateSimpleSize(ByVal value As String) As Size
        Dim SimpleSize As Size
        Using g As Graphics = Graphics.FromImage(m_bmp)
            ' SizeF.ToSize truncates fractions. The 4 extra pixels on each axis match the 2-pixel
            ' offset used when drawing. For example, a measured 50.7 x 13.2 becomes 54 x 17.
            SimpleSize = g.MeasureString(value, m_font).ToSize()
            SimpleSize.Width = SimpleSize.Width + 4
            SimpleSize.Height = SimpleSize.Height + 4
        End Using

        Return SimpleSize
    End Function

    ''' <summary>
    ''' Removes all association between a control and the tooltip text
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub RemoveAll()
        ' Reset keeps m_info.control, so SetTooltip can still compare against the last control.
        MyBase.RemoveAll()

        'it makes sure to remove all saved tooltips
        Me.m_info.Reset()
    End Sub

    ''' <summary>
    ''' Remove location of current tooltip making it invisible
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ResetLocation()
        ' Only the base associations are cleared here; labels and values stay, so the next hover
        ' can show the same content again.
        MyBase.RemoveAll()

        'makes sure that mouse dwelling will be avoided
        Me.m_info.TooltipPoint = Point.Empty
    End Sub

    ''' <summary>Displays the tooltip.</summary>
    ''' <remarks>Require show tooltip with position</remarks>
    Public Overloads Sub Show()
        Show(Nothing)
    End Sub

    ''' <summary>
    ''' Displays a tooltip in the specified window at the
    ''' saved location. If no location is saved yet
    ''' then the mouse cursor coordinate is used.
    ''' </summary>
    ''' <param name="window">Instance of a Windows Forms window-type object.</param>
    Public Overloads Sub Show(ByVal window As IWin32Window)
        If m_info IsNot Nothing And Not m_info.IsEmpty Then
            If window Is Nothing Then
                window = DesktopWindow.GetInstance()
            End If
            'saves the associated control
            m_info.control = window
            Dim point As New Point()
            ' The point is taken from the cursor only when none is saved; otherwise the saved
            ' point is reused.
            If m_info.TooltipPoint.IsEmpty Then
                point = Me.GetCursorPosition()
                ' The desktop stands in for no window. Its coordinates are already screen
                ' coordinates, so only a real window needs ScreenToClient. GetInstance always
                ' returns the same object, so this identity test holds.
                If window IsNot DesktopWindow.GetInstance() Then
                    ScreenToClient(window.Handle, point)
                End If
                ' The point is saved so that later shows reuse it and ControlMouseMove can measure
                ' how far the mouse has moved from it.
                m_info.TooltipPoint = point
            Else
                point = m_info.TooltipPoint
            End If
            ' Subtracting the height puts the bottom edge at the saved point, so the tooltip opens
            ' above the cursor. For example, Y = 300 and height 40 put the top at 260.
            MyBase.Show(m_info.Caption, window, point.X, point.Y - m_info.Size.Height)
        End If
    End Sub

    ''' <summary>
    ''' Associates ToolTip text with the specified control.
    ''' </summary>
    ''' <param name="control">The control to associate this ToolTip with.</param>
    ''' <param name="caption">The ToolTip text to display. If the value is NULL, VB.NET or
    ''' empty string, the existing ToolTip is removed.</param>
    Public Sub [SetTooltip](ByVal control As Control, ByVal caption As String)
        If control Is Nothing Then Return

        ' Handlers are removed from the stored control first when another control asks, so they
        ' stay on one control only.
        If control IsNot m_info.control AndAlso TypeOf m_info.control Is Control Then
            RemoveHandler CType(m_info.control, Control).MouseMove, AddressOf ControlMouseMove
            RemoveHandler CType(m_info.control, Control).MouseLeave, AddressOf ControlMouseLeave
        End If

        ' A Nothing or empty caption stops any pending show and clears all saved tooltip state.
        ' Handlers on the stored control stay attached when that control asks.
        If [String].IsNullOrEmpty(caption) Then
            If m_timer IsNot Nothing Then
                stopTooltipTimer()
            End If
            Me.RemoveAll()
            Return
        End If

        Dim actualToolTip As String = GetToolTip(control)
        ' The base ToolTip holds this caption only after the out-of-bounds branch below, so the
        ' timer branch rebuilds on every call, even with the same caption.
        If [String].IsNullOrEmpty(actualToolTip) Or Not actualToolTip.Equals(caption) Then
            ' RemoveAll resets the saved caption, so the parse below always sees the caption as
            ' new text.
            Me.RemoveAll()
            If m_timer IsNot Nothing Then
                stopTooltipTimer()
            End If

            ' Removed before they are added, so a control asking again gets each handler once.
            RemoveHandler control.MouseMove, AddressOf ControlMouseMove
            RemoveHandler control.MouseLeave, AddressOf ControlMouseLeave
            AddHandler control.MouseMove, AddressOf ControlMouseMove
            AddHandler control.MouseLeave, AddressOf ControlMouseLeave
            'store control
            m_info.control = control
            'if function fail
            If Not BuildFromShArcProjectTooltip(caption) Then
                ' Falls back to a single-label tooltip. If that also fails, the raw caption
                ' becomes the only label and is sized by measuring it.
                If Not BuildTooltip(caption, New String() {caption}, Nothing) Then
                    m_info.Reset()
                    m_info.Caption = caption
                    m_info.Labels = caption
                    m_info.Size = CalculateSimpleSize(caption)
                End If
            End If

            'Retrieve the mouse position
            Dim point As Point = GetCursorPosition()
            point = control.PointToClient(point)
            ' Inside the client area, the tooltip is shown by the timer after AutomaticDelay.
            ' Outside, the base ToolTip association handles the popup.
            If (point.X >= 0 And point.X < control.ClientRectangle.Width And point.Y >= 0 And
                point.Y < control.ClientRectangle.Height) Then
                MyBase.ShowAlways = True
                If m_timer IsNot Nothing Then
                    m_timer.Interval = AutomaticDelay
                    startTooltipTimer()
                End If
            Else
                MyBase.ShowAlways = False
                'autoPopup is disabled
                MyBase.SetToolTip(control, caption)
            End If
        End If
    End Sub

#End Region

#Region "events"

    ''' <summary>
    ''' initializes and starts tooltip timer
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub startTooltipTimer()
        If m_timer IsNot Nothing Then
            ' Stopping first restarts the interval from zero. Enabling an already running timer
            ' would not reset it.
            stopTooltipTimer()
            m_timer.Enabled = True
            m_timer.Start()
        End If
    End Sub

    ''' <summary>
    ''' stop tooltip timer
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub stopTooltipTimer()
        If m_timer IsNot Nothing Then
            m_timer.Stop()
            m_timer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' changes the last point where to show the tooltip
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ControlMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Moves with any mouse button held neither hide the tooltip nor restart the timer.
        If e.Button = MouseButtons.None Then
            If Not m_info.TooltipPoint.IsEmpty Then
                Dim control As Control = DirectCast(sender, Control)
                Dim point As Point = control.PointToClient(GetCursorPosition())
                If Not point.Equals(m_info.TooltipPoint) Then
                    Dim sz As Size = SystemInformation.MouseHoverSize
                    ' Moving farther than the system hover rectangle in either axis hides the
                    ' tooltip and clears the point. Smaller moves keep it in place.
                    If (Math.Abs((point.X - m_info.TooltipPoint.X)) > sz.Width Or
                        Math.Abs((point.Y - m_info.TooltipPoint.Y)) > sz.Height) Then
                        ResetLocation()
                    End If
                End If
            Else
                ' Each move while no point is saved restarts the countdown, so the tooltip appears
                ' only after the mouse has rested for the whole interval.
                startTooltipTimer()
            End If
        End If
    End Sub

    ''' <summary>
    ''' reset location of the tooltip
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ControlMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        RemoveAll()
    End Sub

    ''' <summary>
    ''' Timer that shows the tooltip
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TimerTick(ByVal sender As Object, ByVal e As EventArgs)
        ' The timer is stopped first, so each start produces at most one show.
        stopTooltipTimer()
        ' If no control is stored, Show falls back to the desktop and screen coordinates.
        Show(m_info.control)
    End Sub

#End Region

End Class
