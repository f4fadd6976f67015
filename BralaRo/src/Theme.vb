' Holds the per-theme state that ThemesGeneral keeps for each theme loaded in the editor control:
' a trimmed name, a type, a 1-based position, a source path and raster load options. Setting
' ThemeType also derives the tag that ThemeTypeAsString returns. The Portion and ChosenBands
' setters turn user or control text into space-prefixed " -PORTION ..." and " -TRANSLATE ..."
' fragments that can be appended to a command. LoadRaster sends THEME_LOADRASTER to the control,
' then reads back the portion and band translation the control applied and stores them through
' those same setters.
Option Compare Text
Imports GeoVISpro

Partial Public Class ThemesPRO
      ''' <summary>
      ''' This class manages all the theme information.
      ''' </summary>
      ''' <remarks>Every ThemesPRO class will contain its own Theme</remarks>
      Public Class Theme
            Private tName As String
            Private tShortName As String
            Private tDate As String
            ''' <summary>
            ''' Set only through the ThemeType property, which keeps tThemeTypeStr in step with it.
            ''' </summary>
            Private tThemeType As ThemeType
            Private tThemeTypeStr As String
            Private tFillType As FillType
            ''' <summary>
            ''' Position of the theme in ThemesGeneral's list, counted from 1. The constructor's
            ''' default of -1 leaves it outside that range until a position is given.
            ''' </summary>
            Private tIndex As Integer
            Private tPath As String
            ''' <summary>
            ''' Either empty or a fragment starting with a space, as produced by the Portion setter.
            ''' </summary>
            Private tPortion As String
            ''' <summary>
            ''' Either empty or a fragment starting with a space, as produced by the ChosenBands
            ''' setter.
            ''' </summary>
            Private tChosenBands As String
            Private tIsFromProject As Boolean
            Private tExtents As String

            Public Property InternalName() As String
                  Get
                        Return tName
                  End Get
                  Set(ByVal value As String)
                        ' Trimmed, matching what the constructor does with its name argument.
                        tName = Trim(value)
                  End Set
            End Property

            Public Property ShortName As String
                  Get
                        Return tShortName
                  End Get
                  Set(ByVal value As String)
                        tShortName = value
                  End Set
            End Property

            Public Property DateReference As String
                  Get
                        Return tDate
                  End Get
                  Set(ByVal value As String)
                        tDate = value
                  End Set
            End Property

            Public Property ThemeType As ThemeType
                  Get
                        Return tThemeType
                  End Get
                  Set(ByVal value As ThemeType)
                        tThemeType = value
                        ' Vector, Unknown and any unlisted value all give an empty tag; only
                        ' Raster, RDE and Reference give a non-empty one.
                        Select Case tThemeType
                              Case GeoVISpro.ThemeType.Unknown
                                    tThemeTypeStr = String.Empty
                              Case GeoVISpro.ThemeType.Vector
                                    tThemeTypeStr = String.Empty
                              Case GeoVISpro.ThemeType.Raster
                                    tThemeTypeStr = "RASTER"
                              Case GeoVISpro.ThemeType.RDE
                                    tThemeTypeStr = "RDE"
                              Case GeoVISpro.ThemeType.Reference
                                    tThemeTypeStr = "Readonly"
                              Case Else
                                    tThemeTypeStr = String.Empty
                        End Select
                  End Set
            End Property

            Public Property Index As Integer
                  Get
                        Return tIndex
                  End Get
                  Set(ByVal value As Integer)
                        tIndex = value
                  End Set
            End Property

            Public Property Path As String
                  Get
                        Return tPath
                  End Get
                  Set(ByVal value As String)
                        tPath = value
                  End Set
            End Property

            Public Property Portion As String
                  Get
                        Return tPortion
                  End Get
                  Set(ByVal value As String)
                        ' Examples: "  " and "0 0 0 0" give an empty portion, and "10 20 300 400"
                        ' gives " -PORTION 10 20 300 400". " -portion 10 20 300 400" already
                        ' contains the keyword, because InStr compares as text here, so it is kept
                        ' as " -portion 10 20 300 400" with one leading space.
                        If Trim(value) = String.Empty Then
                              tPortion = String.Empty
                        ElseIf Trim(value) = "0 0 0 0" Then
                              tPortion = String.Empty
                        ElseIf InStr(value, "-PORTION", CompareMethod.Text) > 0 Then
                              tPortion = " " & Trim(value)
                        Else
                              tPortion = " -PORTION " & Trim(value)
                        End If
                  End Set
            End Property

            Public Property ChosenBands As String
                  Get
                        Return tChosenBands
                  End Get
                  Set(ByVal value As String)
                        ' Same normalisation as Portion, but with the -TRANSLATE keyword and no
                        ' all-zero special case; for example "3 2 1" becomes " -TRANSLATE 3 2 1".
                        If Trim(value) = String.Empty Then
                              tChosenBands = String.Empty
                        ElseIf InStr(value, "-TRANSLATE", CompareMethod.Text) > 0 Then
                              tChosenBands = " " & Trim(value)
                        Else
                              tChosenBands = " -TRANSLATE " & Trim(value)
                        End If
                  End Set
            End Property

            Public Property Extents As String
                  Get
                        Return tExtents
                  End Get
                  Set(ByVal value As String)
                        tExtents = value
                  End Set
            End Property

            Public Property IsFromProject As Boolean
                  Get
                        Return tIsFromProject
                  End Get
                  Set(ByVal value As Boolean)
                        tIsFromProject = value
                  End Set
            End Property

            Public ReadOnly Property ThemeTypeAsString As String
                  Get
                        Return tThemeTypeStr
                  End Get
            End Property

            Public Property FillType() As FillType
                  Get
                        ' The stored value is kept, but readers see FillSymbolDependent as
                        ' FillSolid. Copying through this getter, as RenameTheme does, therefore
                        ' turns it into FillSolid.
                        If tFillType = GeoVISpro.FillType.FillSymbolDependent Then
                              Return GeoVISpro.FillType.FillSolid
                        Else
                              Return tFillType
                        End If
                  End Get
                  Set(ByVal value As FillType)
                        tFillType = value
                  End Set
            End Property

            ''' <summary>
            ''' aIndex defaults to -1 when no position is supplied. tFillType and tIsFromProject
            ''' keep their type defaults.
            ''' </summary>
            Public Sub New(ByVal aName As String, ByVal aThemeType As ThemeType, Optional ByVal aIndex As Integer = -1)
                  tName = Trim(aName)
                  tShortName = String.Empty
                  tDate = String.Empty
                  tIndex = aIndex
                  tPath = String.Empty
                  tPortion = String.Empty
                  tChosenBands = String.Empty
                  tExtents = String.Empty
                  tThemeTypeStr = String.Empty
                  ' Assigned through the property rather than the field, so the type tag is
                  ' derived here too.
                  ThemeType = aThemeType
            End Sub

            ''' <summary>
            ''' Returns False without contacting the control when RasterPath is not an existing
            ''' file. Otherwise it sends the load command and returns True without checking the
            ''' outcome. Portion and Translate are appended as given, so they need to carry their
            ''' keywords already, as the values held by this class do.
            ''' </summary>
            Public Function LoadRaster(ByRef aShArc As AxTNXEDITORLib.AxTNxeditor, ByVal RasterPath As String, Optional ByVal FlagFit As Boolean = False, Optional ByVal Portion As String = "", Optional ByVal Translate As String = "", Optional ByVal AskBandsIf48bits As Boolean = False) As Boolean
                  Dim FitParameters As String = " NOFIT"
                  LoadRaster = False
                  If Not IO.File.Exists(RasterPath) Then Exit Function

                  ' FlagFit selects the FIT keyword in place of the default NOFIT.
                  If FlagFit Then FitParameters = " FIT"
                  '------------GET INFO RASTER
                  Dim sInfoRasters() As String = Split(aShArc.TNLrequest("RASTER_INFO |" & RasterPath & "|"), " ")
                  '------------CHECK NUMBER OF BANDS
                  If Val(sInfoRasters(2)) > 24 And Trim(Translate) = String.Empty Then
                        '------------DEFAULT TRANSLATE
                        If AskBandsIf48bits Then
                              ' Reached only when the third space-separated token of the
                              ' RASTER_INFO reply is numerically above 24 and no Translate was
                              ' passed; a non-numeric token reads as 0 through Val and skips this
                              ' branch. With AskBandsIf48bits the keyword is sent with no band
                              ' list; otherwise bands 3 2 1 are requested.
                              Translate = " -TRANSLATE"
                        Else
                              Translate = " -TRANSLATE 3 2 1"
                        End If
                  End If
                  ' The theme name and raster path are wrapped in pipes; the fit keyword, portion
                  ' and translate fragments follow, separated by spaces.
                  aShArc.TNLexecute("THEME_LOADRASTER |" & tName & "| |" & RasterPath & "| " & FitParameters & " " & Portion & " " & Translate)
                  ' Read back through the setters. A reply of "0 0 0 0" is stored as an empty
                  ' portion, and a bare band list gains the -TRANSLATE keyword.
                  Me.Portion = aShArc.TNLrequest("RASTER_PORTION")
                  Me.ChosenBands = aShArc.TNLrequest("LOADRASTER_TRANSLATE")
                  Return True
            End Function

      End Class
End Class
