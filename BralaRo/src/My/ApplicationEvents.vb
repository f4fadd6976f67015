Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            CreateServices()
            ' Under Mono, a closed dialog stays owned by the main window, and at exit it fails in
            ' its finalizer once the window system is gone (exit code 255): it is disposed before.
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                                For Each Owned As Form In MainForm.OwnedForms
                                                                    Owned.Dispose()
                                                                Next
                                                            End Sub
        End Sub

        ''' <summary>
        ''' Before the main window loads: the settings (which hold the theme list of the map
        ''' editor), Pro with the program's own VELMELIN settings, projects and macros, and the
        ''' lists of functions, toolbars and hidden tools that MainForm_Load fills.
        ''' </summary>
        Friend Shared Sub CreateServices()
            GeoVIS.Settings = New GeoVIS.DichiarazioniGeoVIS.SettingsClass
            GeoVIS.Pro = New GeoVISpro(Global.BralaRo.MainForm.ShArcMF, GeoVIS.Settings.DirSupport, My.Resources.ThemeMadCatMainLayer, _
                                       My.Resources.ThemeMadCatSamplesLayer, My.Resources.ThemeMadCatExtraLayer, GeoVIS.Settings.GeneralThemes)
            GeoVIS.FuncsAll = New Collection
            GeoVIS.ToolbarAll = New Collection
            GeoVIS.ToolbarUsed = New Collection
            GeoVIS.AppToolsHide = New Collection
            GeoVIS.AppToolsFRAhide = New Collection
        End Sub

    End Class

End Namespace
