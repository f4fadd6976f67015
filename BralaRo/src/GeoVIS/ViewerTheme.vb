' Wraps one named theme of the editor control. Each visibility query and change is sent as a
' command built by TNLFormat with the theme name, so the only display state kept here is the
' legend file overrides. Legend paths fall back to defaults from DrawingSettings keyed by theme
' name. The save methods temporarily swap legends on the control to write a chosen legend to disk.
' ObjectsVisibility keeps a separate cached set of visibility flags, seeded once from the control
' when the theme is built, and raises an event when one of them changes.
Imports BralaRo.GeoVIS.Utility

Namespace GeoVIS
    Public Class ViewerTheme
        ''' <summary>
        ''' The control that every command goes to. It has to be assigned before ObjectsVisibility
        ''' is created, because that constructor queries it.
        ''' </summary>
        Private m_sharc As AxTNXEDITORLib.AxTNxeditor
        Private m_objects As ObjectsVisibility
        Private m_name As String

        ''' <summary>
        ''' Per-type legend overrides. An empty string means the DrawingSettings default for the
        ''' theme name is used, both for path lookup and for the IsDefault checks.
        ''' </summary>
        Private m_legendPointPath As String = String.Empty
        Private m_legendArcPath As String = String.Empty
        Private m_legendPolygonPath As String = String.Empty

        Sub New(ByVal sharc As AxTNXEDITORLib.AxTNxeditor, ByVal name As String)
            Init(sharc, name)
        End Sub

        Sub New(ByVal sharc As AxTNXEDITORLib.AxTNxeditor)
            ' Builds a theme with an empty name, so every command below is formatted with an empty
            ' name argument.
            Init(sharc, String.Empty)
        End Sub

        Private Sub Init(ByVal sharc As AxTNXEDITORLib.AxTNxeditor, ByVal name As String)
            m_sharc = sharc
            m_name = name
            ' This must come last. ObjectsVisibility's constructor reads the four ShArc*Visible
            ' properties, which send requests using m_sharc and m_name, so both must already be
            ' set.
            m_objects = New ObjectsVisibility(Me)
        End Sub

        ''' <summary>
        ''' The name that addresses the theme in every command. TNLFormat wraps it in pipes when it
        ''' contains a space.
        ''' </summary>
        Public Property Name() As String
            Get
                Return m_name
            End Get
            Set(ByVal Value As String)
            End Set
        End Property

        Public ReadOnly Property InternalObjects() As ObjectsVisibility
            Get
                Return m_objects
            End Get
        End Property

        ''' <summary>
        ''' Asks the control for this theme's number. A reply that does not parse yields 0, because
        ''' TryParse sets its output to 0 on failure, so a caller cannot tell a failed reply from a
        ''' reply of 0.
        ''' </summary>
        Public Function GetIndex() As Integer
            Dim TNL As String = "THEME_NUMBER {0}"
            TNL = Utility.TNLFormat(TNL, Name)
            Dim risp As String = m_sharc.TNLrequest(TNL)
            Dim number As Integer
            If Integer.TryParse(risp, number) Then
                Return number
            Else
                Return number
            End If
        End Function

        ''' <summary>
        ''' Reads the arc visibility from the control on every access. The reply is parsed as an
        ''' integer and any nonzero value counts as visible: "1" gives True, while "0", an empty
        ''' reply or a non-numeric reply gives False. The query and the change use different
        ''' commands, THEME_ARCSVISIBLE and THEME_SHOWARC.
        ''' </summary>
        Public Property ShArcArcsVisible() As Boolean
            Get
                Dim TNL As String = "THEME_ARCSVISIBLE {0}"
                TNL = Utility.TNLFormat(TNL, Name)
                Dim risp As String = m_sharc.TNLrequest(TNL)
                Dim visibleInt32 As Integer
                Dim visibleBool As Boolean
                If Integer.TryParse(risp, visibleInt32) Then
                    visibleBool = Convert.ToBoolean(visibleInt32)
                End If
                Return visibleBool
            End Get
            Set(ByVal Value As Boolean)
                ' The string form of the OnOff value becomes the second argument. This only writes
                ' to the control and leaves InternalObjects unchanged.
                Dim visibleOnOff As New OnOff(Value)
                Dim TNL As String = "THEME_SHOWARC {0} {1}"
                TNL = Utility.TNLFormat(TNL, Name, visibleOnOff)
                m_sharc.TNLexecute(TNL)
            End Set
        End Property

        ''' <summary>
        ''' Uses the same parse rule as ShArcArcsVisible, here for points; the change is sent as
        ''' THEME_SHOWPTS.
        ''' </summary>
        Public Property ShArcPointsVisible() As Boolean
            Get
                Dim TNL As String = "THEME_POINTSVISIBLE {0}"
                TNL = Utility.TNLFormat(TNL, Name)
                Dim risp As String = m_sharc.TNLrequest(TNL)
                Dim visibleInt32 As Integer
                Dim visibleBool As Boolean
                If Integer.TryParse(risp, visibleInt32) Then
                    visibleBool = Convert.ToBoolean(visibleInt32)
                End If
                Return visibleBool
            End Get
            Set(ByVal Value As Boolean)
                Dim visibleOnOff As New OnOff(Value)
                Dim TNL As String = "THEME_SHOWPTS {0} {1}"
                TNL = Utility.TNLFormat(TNL, Name, visibleOnOff)
                m_sharc.TNLexecute(TNL)
            End Set
        End Property

        ''' <summary>
        ''' Uses the same parse rule as ShArcArcsVisible, here for polygons; the change is sent as
        ''' THEME_SHOWPOL.
        ''' </summary>
        Public Property ShArcPolygonsVisible() As Boolean
            Get
                Dim TNL As String = "THEME_POLYGONSVISIBLE {0}"
                TNL = Utility.TNLFormat(TNL, Name)
                Dim risp As String = m_sharc.TNLrequest(TNL)
                Dim visibleInt32 As Integer
                Dim visibleBool As Boolean
                If Integer.TryParse(risp, visibleInt32) Then
                    visibleBool = Convert.ToBoolean(visibleInt32)
                End If
                Return visibleBool
            End Get
            Set(ByVal Value As Boolean)
                Dim visibleOnOff As New OnOff(Value)
                Dim TNL As String = "THEME_SHOWPOL {0} {1}"
                TNL = Utility.TNLFormat(TNL, Name, visibleOnOff)
                m_sharc.TNLexecute(TNL)
            End Set
        End Property

        ''' <summary>
        ''' Uses the same parse rule as ShArcArcsVisible, here for raster; the change is sent as
        ''' THEME_SHOWRASTER.
        ''' </summary>
        Public Property ShArcRasterVisible() As Boolean
            Get
                Dim TNL As String = "THEME_RASTERVISIBLE {0}"
                TNL = Utility.TNLFormat(TNL, Name)
                Dim risp As String = m_sharc.TNLrequest(TNL)
                Dim visibleInt32 As Integer
                Dim visibleBool As Boolean
                If Integer.TryParse(risp, visibleInt32) Then
                    visibleBool = Convert.ToBoolean(visibleInt32)
                End If
                Return visibleBool
            End Get
            Set(ByVal Value As Boolean)
                Dim visibleOnOff As New OnOff(Value)
                Dim TNL As String = "THEME_SHOWRASTER {0} {1}"
                TNL = Utility.TNLFormat(TNL, Name, visibleOnOff)
                m_sharc.TNLexecute(TNL)
            End Set
        End Property

        ''' <summary>
        ''' Compares the control's active theme name with Name, ignoring case, so "Roads" and
        ''' "ROADS" match. The reply is compared exactly as returned, with no pipes added.
        ''' </summary>
        Public ReadOnly Property IsCurrent() As Boolean
            Get
                Dim risp As String = m_sharc.TNLrequest("THEME_ACTIVE")
                Dim currentName As String = risp
                Dim thisIsCurrent As Boolean = currentName.Equals(Name, StringComparison.InvariantCultureIgnoreCase)
                Return thisIsCurrent
            End Get
        End Property

        ''' <summary>
        ''' Default property indexed by feature type: 0 is points, 1 is arcs, 2 is polygons. A
        ''' stored override wins; otherwise the DrawingSettings default for the theme name is used.
        ''' Either way the path is returned only if the file exists, and an empty string otherwise.
        ''' Any other index leaves value empty, so File.Exists fails and an empty string comes back.
        ''' </summary>
        Default Public Property LegendPath(ByVal FeatureType) As String
            Get
                Dim value As String = String.Empty
                Select Case FeatureType
                    Case 0
                        If m_legendPointPath.Length > 0 Then
                            value = m_legendPointPath
                        Else
                            value = DrawingSettings.DefaultLegendPointPath(m_name)
                        End If
                    Case 1
                        If m_legendArcPath.Length > 0 Then
                            value = m_legendArcPath
                        Else
                            value = DrawingSettings.DefaultLegendArcPath(m_name)
                        End If
                    Case 2
                        If m_legendPolygonPath.Length > 0 Then
                            value = m_legendPolygonPath
                        Else
                            value = DrawingSettings.DefaultLegendPolygonPath(m_name)
                        End If
                End Select
                If System.IO.File.Exists(value) Then
                    Return value
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal Value As String)
                ' Indices other than 0, 1 and 2 are ignored. Assigning an empty string brings back
                ' the default lookup.
                Select Case FeatureType
                    Case 0
                        m_legendPointPath = Value
                    Case 1
                        m_legendArcPath = Value
                    Case 2
                        m_legendPolygonPath = Value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' True when no override is stored, or when the override equals the default path ignoring
        ''' case. An index outside 0 to 2 reaches no Return, so the getter yields False.
        ''' </summary>
        Public ReadOnly Property LegendIsDefault(ByVal FeatureType) As Boolean
            Get
                Select Case FeatureType
                    Case 0
                        If m_legendPointPath.Length = 0 Then Return True
                        If String.Compare(m_legendPointPath, DrawingSettings.DefaultLegendPointPath(m_name), True) = 0 Then Return True
                        Return False
                    Case 1
                        If m_legendArcPath.Length = 0 Then Return True
                        If String.Compare(m_legendArcPath, DrawingSettings.DefaultLegendArcPath(m_name), True) = 0 Then Return True
                        Return False
                    Case 2
                        If m_legendPolygonPath.Length = 0 Then Return True
                        If String.Compare(m_legendPolygonPath, DrawingSettings.DefaultLegendPolygonPath(m_name), True) = 0 Then Return True
                        Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Writes a legend for one feature type to FilePath and leaves the theme's displayed legend
        ''' as it was. If FilePath already exists, nothing is written and Exit Function returns
        ''' False. Otherwise the result is True, including for a feature type outside 0 to 2, where
        ''' no command is sent at all.
        ''' </summary>
        Public Function LegendSave(ByVal FeatureType As Integer, ByVal FilePath As String, ByVal UseDefaultLegend As Boolean) As Boolean
            Dim risp As Boolean = False
            If System.IO.File.Exists(FilePath) Then
                Exit Function
            End If
            Dim DirTMP As String
            Dim oldLegendPath As String
            ' Each case follows the same steps with its own type keyword and temp extension.
            Select Case FeatureType
                Case 0
                    If UseDefaultLegend Then
                        oldLegendPath = DrawingSettings.DefaultLegendPointPath(m_name)
                    Else
                        oldLegendPath = LegendPointPath
                    End If

                    ' The current legend is first saved to a fresh temp file so it can be restored
                    ' at the end. GetRandomFileName already carries its own extension, so the type
                    ' extension is added after it. DirTemp is joined by plain concatenation.
                    DirTMP = Settings.DirTemp & "tmp" & System.IO.Path.GetRandomFileName & ".shu"
                    m_sharc.TNLexecute(TNLFormat("THEME_SAVELEGEND {0} {1} POINT", m_name, DirTMP))

                    ' When the old path is blank, nothing is loaded and the legend already on the
                    ' theme is what gets written. With UseDefaultLegend False this happens
                    ' whenever LegendPointPath finds no existing file.
                    If Trim(oldLegendPath) <> String.Empty Then
                        m_sharc.TNLexecute(TNLFormat("THEME_LOADLEGEND {0} {1} POINT", m_name, oldLegendPath))
                    End If

                    ' The order matters. Saving after the load writes the chosen legend, and
                    ' reloading the temp file afterwards puts the original legend back.
                    m_sharc.TNLexecute(TNLFormat("THEME_SAVELEGEND {0} {1} POINT", m_name, FilePath))
                    m_sharc.TNLexecute(TNLFormat("THEME_LOADLEGEND {0} {1} POINT", m_name, DirTMP))

                Case 1
                    If UseDefaultLegend Then
                        oldLegendPath = DrawingSettings.DefaultLegendArcPath(m_name)
                    Else
                        oldLegendPath = LegendArcPath
                    End If

                    ' Same swap as the point case, with the arc legend and a .sha temp file.
                    DirTMP = Settings.DirTemp & "tmp" & System.IO.Path.GetRandomFileName & ".sha"
                    m_sharc.TNLexecute(TNLFormat("THEME_SAVELEGEND {0} {1} ARC", m_name, DirTMP))

                    If Trim(oldLegendPath) <> String.Empty Then
                        m_sharc.TNLexecute(TNLFormat("THEME_LOADLEGEND {0} {1} ARC", m_name, oldLegendPath))
                    End If

                    m_sharc.TNLexecute(TNLFormat("THEME_SAVELEGEND {0} {1} ARC", m_name, FilePath))
                    m_sharc.TNLexecute(TNLFormat("THEME_LOADLEGEND {0} {1} ARC", m_name, DirTMP))

                Case 2
                    If UseDefaultLegend Then
                        oldLegendPath = DrawingSettings.DefaultLegendPolygonPath(m_name)
                    Else
                        oldLegendPath = LegendPolygonPath
                    End If

                    ' Same swap as the point case, with the polygon legend and a .sho temp file.
                    DirTMP = Settings.DirTemp & "tmp" & System.IO.Path.GetRandomFileName & ".sho"
                    m_sharc.TNLexecute(TNLFormat("THEME_SAVELEGEND {0} {1} POLYGON", m_name, DirTMP))

                    If Trim(oldLegendPath) <> String.Empty Then
                        m_sharc.TNLexecute(TNLFormat("THEME_LOADLEGEND {0} {1} POLYGON", m_name, oldLegendPath))
                    End If

                    m_sharc.TNLexecute(TNLFormat("THEME_SAVELEGEND {0} {1} POLYGON", m_name, FilePath))
                    m_sharc.TNLexecute(TNLFormat("THEME_LOADLEGEND {0} {1} POLYGON", m_name, DirTMP))
            End Select

            Return True
        End Function

#Region "Obsoleti"
        ''' <summary>
        ''' Same lookup as LegendPath(0): the override, otherwise the default, and returned only if
        ''' that file exists.
        ''' </summary>
        Public Property LegendPointPath() As String
            Get
                Dim value As String
                If m_legendPointPath.Length > 0 Then
                    value = m_legendPointPath
                Else
                    value = DrawingSettings.DefaultLegendPointPath(m_name)
                End If
                If System.IO.File.Exists(value) Then
                    Return value
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal Value As String)
                m_legendPointPath = Value
            End Set
        End Property

        ''' <summary>
        ''' Same lookup as LegendPath(1), for arcs.
        ''' </summary>
        Public Property LegendArcPath() As String
            Get
                Dim value As String
                If m_legendArcPath.Length > 0 Then
                    value = m_legendArcPath
                Else
                    value = DrawingSettings.DefaultLegendArcPath(m_name)
                End If
                If System.IO.File.Exists(value) Then
                    Return value
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal Value As String)
                m_legendArcPath = Value
            End Set
        End Property

        ''' <summary>
        ''' Same lookup as LegendPath(2), for polygons.
        ''' </summary>
        Public Property LegendPolygonPath() As String
            Get
                Dim value As String
                If m_legendPolygonPath.Length > 0 Then
                    value = m_legendPolygonPath
                Else
                    value = DrawingSettings.DefaultLegendPolygonPath(m_name)
                End If
                If System.IO.File.Exists(value) Then
                    Return value
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal Value As String)
                m_legendPolygonPath = Value
            End Set
        End Property

        ''' <summary>
        ''' Same test as LegendIsDefault(0).
        ''' </summary>
        Public ReadOnly Property LegendPointIsDefault() As Boolean
            Get
                If m_legendPointPath.Length = 0 Then Return True
                If String.Compare(m_legendPointPath, DrawingSettings.DefaultLegendPointPath(m_name), True) = 0 Then Return True
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Same test as LegendIsDefault(1).
        ''' </summary>
        Public ReadOnly Property LegendArcIsDefault() As Boolean
            Get
                If m_legendArcPath.Length = 0 Then Return True
                If String.Compare(m_legendArcPath, DrawingSettings.DefaultLegendArcPath(m_name), True) = 0 Then Return True
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Same test as LegendIsDefault(2).
        ''' </summary>
        Public ReadOnly Property LegendPolygonIsDefault() As Boolean
            Get
                If m_legendPolygonPath.Length = 0 Then Return True
                If String.Compare(m_legendPolygonPath, DrawingSettings.DefaultLegendPolygonPath(m_name), True) = 0 Then Return True
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Same sequence as LegendSave with feature type 0. If FilePath exists, it returns False
        ''' without writing. Otherwise it saves the current legend to temp, loads the chosen legend,
        ''' writes FilePath, then restores the temp copy.
        ''' </summary>
        Public Function LegendPointSave(ByVal FilePath As String, ByVal UseDefaultLegend As Boolean) As Boolean
            Dim risp As Boolean = False
            If System.IO.File.Exists(FilePath) Then
                Exit Function
            End If
            Dim oldLegendPath As String
            If UseDefaultLegend Then
                oldLegendPath = DrawingSettings.DefaultLegendPointPath(m_name)
            Else
                oldLegendPath = LegendPointPath
            End If

            Dim DIR_TMP As String = Settings.DirTemp & "tmp" & System.IO.Path.GetRandomFileName & ".shu"
            m_sharc.TNLexecute(TNLFormat("THEME_SAVELEGEND {0} {1} POINT", m_name, DIR_TMP))

            If Trim(oldLegendPath) <> String.Empty Then
                m_sharc.TNLexecute(TNLFormat("THEME_LOADLEGEND {0} {1} POINT", m_name, oldLegendPath))
            End If

            m_sharc.TNLexecute(TNLFormat("THEME_SAVELEGEND {0} {1} POINT", m_name, FilePath))
            m_sharc.TNLexecute(TNLFormat("THEME_LOADLEGEND {0} {1} POINT", m_name, DIR_TMP))

            Return True
        End Function

        ''' <summary>
        ''' Same sequence as LegendSave with feature type 1, using the arc legend.
        ''' </summary>
        Public Function LegendArcSave(ByVal FilePath As String, ByVal UseDefaultLegend As Boolean) As Boolean
            Dim risp As Boolean = False
            If System.IO.File.Exists(FilePath) Then
                Exit Function
            End If

            Dim oldLegendPath As String
            If UseDefaultLegend Then
                oldLegendPath = DrawingSettings.DefaultLegendArcPath(m_name)
            Else
                oldLegendPath = LegendArcPath
            End If

            Dim DIR_TMP As String = Settings.DirTemp & "tmp" & System.IO.Path.GetRandomFileName & ".sha"
            m_sharc.TNLexecute(TNLFormat("THEME_SAVELEGEND {0} {1} ARC", m_name, DIR_TMP))

            If Trim(oldLegendPath) <> String.Empty Then
                m_sharc.TNLexecute(TNLFormat("THEME_LOADLEGEND {0} {1} ARC", m_name, oldLegendPath))
            End If

            m_sharc.TNLexecute(TNLFormat("THEME_SAVELEGEND {0} {1} ARC", m_name, FilePath))
            m_sharc.TNLexecute(TNLFormat("THEME_LOADLEGEND {0} {1} ARC", m_name, DIR_TMP))

            Return True
        End Function

        ''' <summary>
        ''' Same sequence as LegendSave with feature type 2, using the polygon legend.
        ''' </summary>
        Public Function LegendPolygonSave(ByVal FilePath As String, ByVal UseDefaultLegend As Boolean) As Boolean
            Dim risp As Boolean = False
            If System.IO.File.Exists(FilePath) Then
                Exit Function
            End If

            Dim oldLegendPath As String
            If UseDefaultLegend Then
                oldLegendPath = DrawingSettings.DefaultLegendPolygonPath(m_name)
            Else
                oldLegendPath = LegendPolygonPath
            End If

            Dim DIR_TMP As String = Settings.DirTemp & "tmp" & System.IO.Path.GetRandomFileName & ".sho"
            m_sharc.TNLexecute(TNLFormat("THEME_SAVELEGEND {0} {1} POLYGON", m_name, DIR_TMP))

            If Trim(oldLegendPath) <> String.Empty Then
                m_sharc.TNLexecute(TNLFormat("THEME_LOADLEGEND {0} {1} POLYGON", m_name, oldLegendPath))
            End If

            m_sharc.TNLexecute(TNLFormat("THEME_SAVELEGEND {0} {1} POLYGON", m_name, FilePath))
            m_sharc.TNLexecute(TNLFormat("THEME_LOADLEGEND {0} {1} POLYGON", m_name, DIR_TMP))

            Return True
        End Function
#End Region

    End Class

    ''' <summary>
    ''' Cached visibility flags for a theme, kept apart from the control. Setting them sends no
    ''' command; it only changes the stored value and notifies listeners.
    ''' </summary>
    Public Class ObjectsVisibility
        Public Event ObjectVisibilityChanged(ByVal theme As ViewerTheme, ByVal objectType As ViewObjectsVisibilityType)

        Private m_theme As ViewerTheme
        ''' <summary>
        ''' Flags start True, so the constructor's copy from the control raises a change for each
        ''' flag that reads False. No handler can be attached yet at that point, so those raises
        ''' reach no one.
        ''' </summary>
        Private m_arcsVisible As Boolean = True
        Private m_pointsVisible As Boolean = True
        Private m_polygonsVisible As Boolean = True
        Private m_rasterVisible As Boolean = True

        Friend Sub New(ByVal theme As ViewerTheme)
            m_theme = theme
            With m_theme
                ' Each of these reads sends a request to the control through the theme.
                Me.ArcsVisible = .ShArcArcsVisible
                Me.PointsVisible = .ShArcPointsVisible
                Me.PolygonsVisible = .ShArcPolygonsVisible
                Me.RasterVisible = .ShArcRasterVisible
            End With
        End Sub

        Public Property ArcsVisible() As Boolean
            Get
                Return m_arcsVisible
            End Get
            Set(ByVal Value As Boolean)
                ' The event fires only when the value actually changes, so assigning the same
                ' value again raises nothing.
                Dim isChange As Boolean = (m_arcsVisible <> Value)
                m_arcsVisible = Value
                If isChange Then
                    RaiseEvent ObjectVisibilityChanged(m_theme, ViewObjectsVisibilityType.Arcs)
                End If
            End Set
        End Property

        Public Property PointsVisible() As Boolean
            Get
                Return m_pointsVisible
            End Get
            Set(ByVal Value As Boolean)
                Dim isChange As Boolean = (m_pointsVisible <> Value)
                m_pointsVisible = Value
                If isChange Then
                    RaiseEvent ObjectVisibilityChanged(m_theme, ViewObjectsVisibilityType.Points)
                End If
            End Set
        End Property

        Public Property PolygonsVisible() As Boolean
            Get
                Return m_polygonsVisible
            End Get
            Set(ByVal Value As Boolean)
                Dim isChange As Boolean = (m_polygonsVisible <> Value)
                m_polygonsVisible = Value
                If isChange Then
                    RaiseEvent ObjectVisibilityChanged(m_theme, ViewObjectsVisibilityType.Polygons)
                End If
            End Set
        End Property

        Public Property RasterVisible() As Boolean
            Get
                Return m_rasterVisible
            End Get
            Set(ByVal Value As Boolean)
                Dim isChange As Boolean = (m_rasterVisible <> Value)
                m_rasterVisible = Value
                If isChange Then
                    RaiseEvent ObjectVisibilityChanged(m_theme, ViewObjectsVisibilityType.Raster)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Public counters with no logic here; their values are whatever callers assign.
        ''' </summary>
        Public ArcsCount As Integer
        Public PointsCount As Integer
        Public PolygonsCount As Integer
        Public RasterCount As Integer
        Public GcpCount As Integer
        Public LinksCount As Integer
        Public LabelsCount As Integer
        Public AltitudesCount As Integer

    End Class

End Namespace
