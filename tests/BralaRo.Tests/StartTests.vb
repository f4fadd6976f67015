Imports BralaRo.GeoVIS

''' <summary>
''' These tests check the main window after start and the dispatch of commands through
''' ExecuteFunction.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowLoadsWithFunctionsMenusAndANewProject()
        ProgramHost.Run(Sub()
                            Dim main = ProgramHost.Main
                            Assert.True(FuncsAll.Contains("PROJSAVE"))
                            Dim menus = main.MenuStripMain.Items.Cast(Of ToolStripMenuItem)().Select(Function(m) m.Name).ToList()
                            Assert.Contains("Menu_File", menus)
                            Assert.StartsWith(Settings.AppNameInterface & " - " & Settings.AppTitle, main.Text)
                            ' Start opens a new project whose main layer is the active theme in
                            ' the map editor.
                            Assert.Equal(Settings.LayerMain, main.ShArcMF.TNLrequest("THEME_ACTIVE"))
                            ' the splash shown during the load is hidden again, and the panels shown
                            Assert.False(BralaRo.My.MyProject.Forms.appSplash.Visible)
                            Assert.True(main.SplitContainer1.Visible)
                        End Sub)
    End Sub

    <Fact>
    Public Sub ExecuteFunctionRunsTheHandlerThatKnowsTheCommand()
        Dim before = ProgramHost.Run(Function() Settings.InterfaceType)
        ProgramHost.Execute("APPLFRAtools")
        ' Each command switches Settings.InterfaceType to its own value, FRA and then MadCat,
        ' which shows that the handler for each command ran.
        Assert.Equal(DichiarazioniGeoVIS.InterfaceType.FRA, ProgramHost.Run(Function() Settings.InterfaceType))
        ProgramHost.Execute("APPLMADtools")
        Assert.Equal(DichiarazioniGeoVIS.InterfaceType.MadCat, ProgramHost.Run(Function() Settings.InterfaceType))
    End Sub

End Class
