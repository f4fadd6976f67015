Option Compare Text
Imports System.IO
Imports System.Net

''' <summary>
''' The program's services in one object (Pro): the VELMELIN coding settings, the project files,
''' the macros, and the checks that reach the internet.
''' </summary>
Public Class GeoVISpro

    ''' <summary>
    ''' Kind of a theme in the list of ThemesPRO.ThemesGeneral. The numbering follows
    ''' DichiarazioniGeoVIS.ThemeType (1 main vector layer, 2 raster, 3 RDE, 4 reference layer),
    ''' and the other names are the same kinds under the names that callers use.
    ''' </summary>
    Public Enum ThemeType
        Unknown = 0
        Vector = 1
        Raster = 2
        RDE = 3
        Reference = 4
        AttributeLayer = Vector
        TargetAreaTheme = Vector
        PhotoInterpretationTheme = Vector
        SamplesLayer = Raster
        RasterLayer = Raster
        RasterDEMLayer = Raster
        Image = Raster
        ImgGrid = Raster
        GRID = Raster
        Image_rgb_32bit = Raster
        ImmaginiPiramidi = Raster
        IMAGE_SINGLE_DEPTH_THEME = Raster
        IMAGE_MULTI_DEPTH_THEME = Raster
        ExtraLayer = RDE
        ReferenceLayer = Reference
    End Enum

    ''' <summary>
    ''' Fill of the polygons of a theme; the values are those of the FILLTYPE line of a project
    ''' (0 from the symbols, 1 solid, 2 transparent, 11 outline).
    ''' </summary>
    Public Enum FillType
        FillSymbolDependent = 0
        FillSolid = 1
        FillTranspOutline = 2
        VelmelinLayer = 3
        ColoredOutline = 11
        FilledNoOutline = FillSolid
        SOLIDFILL = FillSolid
        pastello = FillSolid
        Translucent = FillTranspOutline
        standard = FillTranspOutline
        outlined = ColoredOutline
    End Enum

    Public VELMELIN As LCCSsettings
    Public Projects As Projects
    Public Macro As Macro
    Public AppName As String

    Public Sub New(ByRef ShArc As AxTNXEDITORLib.AxTNxeditor, ByVal SupportPath As String, _
                   ByVal MainLayerName As String, ByVal SamplesLayerName As String, ByVal ExtraLayerName As String, _
                   ByRef GeneralThemes As ThemesPRO.ThemesGeneral)
        VELMELIN = New LCCSsettings
        Projects = New Projects(ShArc, VELMELIN, SupportPath, MainLayerName, SamplesLayerName, ExtraLayerName, GeneralThemes)
        Macro = New Macro(ShArc)
    End Sub

    ''' <summary>
    ''' The address that answers the upgrade check (registry Interface\UpgradeAddress); the
    ''' current version is added as ?version=. Its answer is the latest version on the first
    ''' line and the page of the upgrade on the second.
    ''' </summary>
    Public ReadOnly Property UpgradeAddress() As String
        Get
            Return MainInterface.LoadSetting("Interface", "UpgradeAddress", String.Empty)
        End Get
    End Property

    ''' <summary>
    ''' True when the address answers, or, with no address, when a network is up.
    ''' </summary>
    Public Function IsInternetEnabled(ByVal Address As String) As Boolean
        If Address = String.Empty Then Return NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
        Try
            Dim Request As WebRequest = WebRequest.Create(Address)
            Request.Timeout = 5000
            Request.GetResponse().Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks the upgrade address for the latest version and tells the user. Verbose is False for
    ''' the check at start, which says only that an upgrade is available.
    ''' </summary>
    Public Sub CheckForUpgrade(ByVal Verbose As Boolean)
        Dim Answer() As String
        Dim Latest As Version
        Try
            If UpgradeAddress = String.Empty Then Throw New WebException(My.Resources.RemoteNoConnectionAvailable)
            Using Client As New WebClient
                Answer = Split(Client.DownloadString(UpgradeAddress & "?version=" & My.Application.Info.Version.ToString), vbLf)
            End Using
            Latest = New Version(Trim(Replace(Answer(0), vbCr, "")))
        Catch ex As Exception
            If Verbose Then MsgBox(My.Resources.RemoteImpossibleToCheckUpgrade & vbCr & ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        If Latest > My.Application.Info.Version Then
            If MsgBox(My.Resources.RemoteUpgradeAvailable & " " & Latest.ToString & vbCr & My.Resources.RemoteNeedToUpgrade & vbCr & _
                      My.Resources.RemotePressOKtoOpenLink, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information) = MsgBoxResult.Ok _
                      AndAlso Answer.Length > 1 AndAlso Trim(Answer(1)) <> String.Empty Then
                genBrowser.WebBrowser1.Navigate(Trim(Answer(1)))
                genBrowser.Show()
            End If
        ElseIf Verbose Then
            MsgBox(My.Resources.RemoteSoftwareUpToDate, MsgBoxStyle.Information)
        End If
    End Sub

End Class
