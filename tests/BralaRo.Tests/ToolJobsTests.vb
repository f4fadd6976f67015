Imports System.Net.Sockets
Imports BralaRo.GeoVIS

''' <summary>
''' Google overlay, macros, printing, help, about and the upgrade check, the DEBUG utilities.
''' </summary>
Public Class ToolJobsTests

    <Fact>
    Public Sub GoogleOverlayOpensWithItsToolsAndChangesTransparency()
        JobSteps.NewMainLayer({"CODE"}, {"A"})
        ' Opening the overlay turns it on, sets its transparency value to 220 and sets the
        ' interaction status to DEFAULT, in that order.
        Dim sent() As String = JobSteps.Recorded("GOGLshow")
        JobSteps.AssertSent(sent, "GOOGLE_INTERFACE ON", "GOOGLE_ALPHA 220", "GOOGLE_INTERACT_STATUS DEFAULT")
        ' And evaluates both sides, so both the find tool must be enabled and the overlay flag
        ' must be set.
        Assert.True(ProgramHost.Run(Function() MainInterface.ToolMenuEnabled("GOGLfind") And MainInterface.GoogleInterface))
        ' Light lowers the value by 10 to 210; heavy used twice then raises it by 20 to 230.
        ProgramHost.Execute("GOGLlight")
        Assert.Equal("210", ProgramHost.Request("GOOGLE_ALPHA"))
        ProgramHost.Execute("GOGLheavy")
        ProgramHost.Execute("GOGLheavy")
        Assert.Equal("230", ProgramHost.Request("GOOGLE_ALPHA"))

        JobSteps.AnswerMessage(DialogResult.OK)
        ' The segmentation dialog is confirmed with Apply after one message.
        ProgramHost.Answer(Sub(f) CType(f, madGoogleSegmentation).btApply.PerformClick())
        sent = JobSteps.Recorded("GOGLsegment")
        ' The capture goes into the main layer with the parameters the dialog holds when it opens.
        JobSteps.AssertSent(sent, "GOOGLE_CAPTURE2POLYGON |" & JobSteps.MainLayer & "| 0.0 300 0.0 1.0 10.0 POLYUNDER")

        ' A second GOGLshow closes the overlay.
        ProgramHost.Execute("GOGLshow")
        Assert.Equal("0", ProgramHost.Request("GOOGLE_INTERFACE_ISOPEN"))
        ' Or is false only when both the find tool and the overlay flag are off.
        Assert.False(ProgramHost.Run(Function() MainInterface.ToolMenuEnabled("GOGLfind") Or MainInterface.GoogleInterface))
    End Sub

    <Fact>
    Public Sub GoogleCaptureNeedsTheOverlayOpen()
        JobSteps.NewMainLayer({"CODE"}, {"A"})
        JobSteps.AnswerMessage(DialogResult.OK)
        ' With the overlay closed, exporting the view gives exactly one message and sends no
        ' capture command.
        Dim sent() As String = JobSteps.Recorded("GOGLexportView")
        Assert.Equal(BralaRo.My.Resources.ErrorStartGoogleBeforeContinue, JobSteps.Said.Single())
        Assert.DoesNotContain(sent, Function(c) c.StartsWith("GOOGLE_CAPTURE2RASTER"))
    End Sub

    <Fact>
    Public Sub MacroRecordsTheEditorCommandsSentBetweenStartAndStop()
        Dim dir As String = JobSteps.NewMainLayer({"CODE"}, {"A"})
        ' The recorded macro file is written into the project folder.
        ProgramHost.Run(Sub() Settings.ProjectFolder = dir)
        ProgramHost.Execute("MACROstart")
        ' While recording, the start entry stays disabled.
        Assert.False(ProgramHost.Run(Function() MainInterface.ToolMenuEnabled("MACROstart")))
        ' This command sends PRINT_SETUP, which goes into the macro.
        ProgramHost.Execute("GENEprinterSetup")
        Dim shown As String = Nothing
        ' Stopping shows the macro editor, and its text is kept before the editor closes.
        ProgramHost.Answer(Sub(f)
                               shown = CType(f, genEditMacro).rteTNL.Text
                               f.Close()
                           End Sub)
        ProgramHost.Execute("MACROstop")
        Dim tnl As String = Path.Combine(dir, "MacroTNL0.tnl")
        Dim lines() As String = File.ReadAllLines(tnl)
        ' The macro file begins with the first line of TNLhead.txt and holds the commands sent,
        ' but none of the recording's own BATCH_ commands.
        Assert.Equal(File.ReadAllLines(Path.Combine(ProgramHost.Run(Function() Settings.DirSupport), "TNLhead.txt"))(0), lines(0))
        Assert.Contains("PRINT_SETUP", lines)
        Assert.DoesNotContain(lines, Function(l) l.Contains("BATCH_"))
        Assert.Contains("PRINT_SETUP", shown)
        Assert.True(ProgramHost.Run(Function() MainInterface.ToolMenuEnabled("MACROstart")))
    End Sub

    <Fact>
    Public Sub MacroManagerSavesAndRunsANewMacroAndOpensItsHelp()
        ' Two macro files share one folder: print.tnl is saved first, and zoom.tnl holds the new
        ' macro.
        Dim tnl As String = Path.Combine(ProgramHost.NewFolder(), "print.tnl")
        Dim other As String = Path.Combine(Path.GetDirectoryName(tnl), "zoom.tnl")
        Dim help As Form = Nothing, listed As String = Nothing, title As String = Nothing
        ' No macro is set when the manager opens.
        ProgramHost.Run(Sub() Settings.MacroTNL = "")
        ' the editor's buttons are pressed once this answer is over, so that the dialogs they open get theirs
        ProgramHost.Answer(Sub(f) f.BeginInvoke(Sub()
                                                    Dim editor = CType(f, genEditMacro)
                                                    listed = editor.tvMethods.Nodes("Zoom").Nodes("ZOOM_WINDOW").Text & ";" & editor.tvRequests.Nodes("Zoom").Nodes("ZOOM_CURRSCALE").Text
                                                    editor.rteTNL.AppendText("PRINT NO" & vbCrLf)
                                                    editor.btSaveAs.PerformClick()
                                                    editor.btRun.PerformClick()
                                                    editor.btHelp.PerformClick()
                                                    ' a new macro is saved under a name of its own; the macro loaded gives its name to the title
                                                    editor.btNew.PerformClick()
                                                    editor.rteTNL.AppendText("ZOOM_PROJECT" & vbCrLf)
                                                    editor.btSave.PerformClick()
                                                    editor.btLoad.PerformClick()
                                                    title = editor.Text
                                                    editor.Close()
                                                End Sub))
        ' These answer what the editor's buttons open, in order: Save As writes print.tnl, Help
        ' gives the help window, Save of the new macro writes zoom.tnl, and Load reads print.tnl
        ' back.
        JobSteps.AnswerFileName(tnl)
        ProgramHost.Answer(Sub(f)
                               help = f
                               f.Close()
                           End Sub)
        JobSteps.AnswerFileName(other)
        JobSteps.AnswerFileName(tnl)
        ' The recording also covers the run started by the Run button.
        Dim sent() As String = JobSteps.Recorded("MACROmanager")
        Assert.StartsWith(File.ReadAllLines(Path.Combine(ProgramHost.Run(Function() Settings.DirSupport), "TNLhead.txt"))(0), File.ReadAllText(tnl))
        ' The run asks the editor to run print.tnl, and the macro's PRINT NO follows.
        JobSteps.AssertSent(sent, "APPLICATION_RUN |" & tnl & "|", "PRINT NO")
        ' the method and request trees list the categories and commands of Support\TNL.mdb
        Assert.Equal("ZOOM_WINDOW value value value value;ZOOM_CURRSCALE", listed)
        ' The help opens in the program's browser form, titled with the macro help text.
        Assert.IsType(Of genBrowser)(help)
        Assert.Equal(BralaRo.My.Resources.MacroHelp, help.Text)
        Assert.Equal("ZOOM_PROJECT", File.ReadAllText(other).Trim())
        Assert.Contains("PRINT NO", File.ReadAllText(tnl))
        ' The loaded file, print.tnl, follows the macro title in the editor's caption.
        Assert.Equal(BralaRo.My.Resources.MacroTitle & " - " & tnl, title)
    End Sub

    <Fact>
    Public Sub CodeByTemplateTakesACoverTypedUpToTheDecimalPoint()
        JobSteps.NewMainLayer({"CODE"}, {"A"})
        ' The command opens the cover template form.
        ProgramHost.Execute("RTLScodeByTemplate")
        Dim template = ProgramHost.Run(Function() BralaRo.My.MyProject.Forms.velmelinSetCoverByTemplate)
        ' The cover already in place is kept so that it can be put back afterwards.
        Dim was As String = ProgramHost.Run(Function() template.txtPerc.Text)
        Dim shown As String = ProgramHost.Run(Function()
                                                   ' The text up to the decimal point is kept, so 30.
                                                   ' becomes 30, and that value is saved as the
                                                   ' PercCover setting.
                                                   template.txtPerc.Text = "30."
                                                   Return template.txtPerc.Text
                                               End Function)
        Dim saved As String = ProgramHost.Run(Function() MainInterface.LoadSetting("Interface", "PercCover", ""))
        ProgramHost.Run(Sub() template.txtPerc.Text = was) ' the template's cover is kept for the next start
        ProgramHost.Execute("RTLScodeByTemplate")
        Assert.Equal("30", shown)
        Assert.Equal("30", saved)
    End Sub

    <Fact>
    Public Sub PrintingCommandsReachTheMapEditor()
        Dim sent As New List(Of String)
        ' Each print command is recorded separately, and the lists are joined in that order.
        For Each cmd In {"GENEpageSetup", "GENEprinterSetup", "GENEprint"}
            sent.AddRange(JobSteps.Recorded(cmd))
        Next
        JobSteps.AssertSent(sent.ToArray(), "EXECUTE_MENU_COMMAND_ID 32894", "PRINT_SETUP", "PRINT NO")
    End Sub

    <Fact>
    Public Sub HelpPageOfAnActionIsBuiltFromItsHelpTextAndTheEditedTextIsSaved()
        ' an action of the actions tree that only asks the map editor for its table
        Dim list As ListView = Nothing, item As ListViewItem = Nothing
        ' The item named MCMLshowTable is searched for in every list view of the main window, with
        ' case ignored; list and item keep the last match.
        ProgramHost.Run(Sub()
                            For Each lv In ProgramHost.AllControls(ProgramHost.Main).OfType(Of ListView)()
                                For Each it As ListViewItem In lv.Items
                                    If String.Equals(it.Name, "MCMLshowTable", StringComparison.OrdinalIgnoreCase) Then list = lv : item = it
                                Next
                            Next
                        End Sub)
        Dim support As String = ProgramHost.Run(Function() Settings.DirSupport)
        ' The help text of an action is the .txt file named after it in the support folder.
        Dim text As String = Path.Combine(support, item.Name & ".txt")
        ' The second line starts with --, which becomes a list item with the quoted word in upper
        ' case and bold.
        File.WriteAllLines(text, {"Opens the table.", "--the ""attributes"" as kept"})
        Try
            ProgramHost.Run(Sub()
                                list.FocusedItem = item
                                ' The non-public click handler of the action list is called by
                                ' reflection for the focused item.
                                GetType(BralaRo.MainForm).GetMethod("ActionTreeListClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ProgramHost.Main, {list, EventArgs.Empty})
                            End Sub)
            Dim page As String = ProgramHost.Run(Function() Settings.DirTemp & "GeoVISbrowser.htm")
            ' The page holds the action's caption in upper case and bold, followed by a colon.
            Assert.Contains("<b>" & item.Text.ToUpper() & ":</b>", File.ReadAllText(page))
            Assert.Contains("<LI>the <B>ATTRIBUTES</B> as kept<BR>", File.ReadAllText(page))

            ' The help window's Edit button opens the text editor, answered next, once this answer
            ' has returned.
            ProgramHost.Answer(Sub(f) f.BeginInvoke(Sub()
                                                        CType(f, genShowHtml).EditHtml.PerformClick()
                                                        f.Close()
                                                    End Sub))
            ProgramHost.Answer(Sub(f)
                                   Dim editor = CType(f, genEditTxt)
                                   editor.RichTextEdit.Text = "Shows the attributes."
                                   editor.Save.PerformClick()
                                   editor.Close()
                               End Sub)
            ' OpenHelp shows the help window, whose Edit button opens the editor. Saving writes
            ' the action's .txt, and the page is built from it again.
            ProgramHost.Run(Sub() ProgramHost.Main.OpenHelp.PerformClick())
            Assert.Equal("Shows the attributes.", File.ReadAllText(text).Trim())
            Assert.Contains("Shows the attributes.<BR>", File.ReadAllText(page))
        Finally
            ' The help text is removed so the support folder is left as it was found.
            File.Delete(text)
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionAndCopyrightYears()
        Dim shown As String = Nothing
        ProgramHost.Answer(Sub(f)
                               Dim about = CType(f, appAbout)
                               ' The version label and the years label are joined with a space.
                               shown = about.Versione.Text & " " & about.Anno.Text
                               f.Close()
                           End Sub)
        ProgramHost.Execute("HELPABOUT")
        Assert.Equal("Version 1.0.0 © 2008-2012", shown)
    End Sub

    <Fact>
    Public Sub UpgradeCheckTellsOfANewerVersionAndOfNoNewerOne()
        ' The version of the program's assembly is what the server answers the second time.
        Dim current As String = GetType(BralaRo.MainForm).Assembly.GetName().Version.ToString()
        JobSteps.Said.Clear()
        Try
            ' A far higher version, 999.1, and then the current one are served in turn, each on a
            ' free local port set as the upgrade address.
            For Each served In {"999.1", current}
                Dim port As Integer = FreePort()
                Using server = UpgradeServer.Program.Start(served, port)
                    ProgramHost.Run(Sub() MainInterface.SaveSetting("Interface", "UpgradeAddress", "http://127.0.0.1:" & port & "/check"))
                    ' Each check answers one message, kept in Said in order.
                    JobSteps.AnswerMessage(DialogResult.Cancel)
                    ProgramHost.Execute("HELPcheckUpgrade")
                End Using
            Next
            Assert.StartsWith(BralaRo.My.Resources.RemoteUpgradeAvailable & " 999.1", JobSteps.Said(0))
            Assert.Equal(BralaRo.My.Resources.RemoteSoftwareUpToDate, JobSteps.Said(1))
        Finally
            ' The address is emptied and Said is cleared whatever the outcome, since both are
            ' shared with other tests.
            ProgramHost.Run(Sub() MainInterface.SaveSetting("Interface", "UpgradeAddress", ""))
            JobSteps.Said.Clear()
        End Try
    End Sub

    <Fact>
    Public Sub UpgradeCheckWithNoAnswerSaysItCouldNotCheckAndIsSilentAtStart()
        JobSteps.Said.Clear()
        Try
            ' Nothing listens on the free port, so the check gets no answer.
            ProgramHost.Run(Sub() MainInterface.SaveSetting("Interface", "UpgradeAddress", "http://127.0.0.1:" & FreePort() & "/check"))
            JobSteps.AnswerMessage(DialogResult.OK)
            ProgramHost.Execute("HELPcheckUpgrade")
            ' Exactly one message is expected, starting with the could-not-check text.
            Assert.StartsWith(BralaRo.My.Resources.RemoteImpossibleToCheckUpgrade, JobSteps.Said.Single())
            ' the check at start (not verbose) only speaks of an upgrade
            ProgramHost.Run(Sub() Pro.CheckForUpgrade(False))
        Finally
            ProgramHost.Run(Sub() MainInterface.SaveSetting("Interface", "UpgradeAddress", ""))
        End Try
    End Sub

    Private Shared Function FreePort() As Integer
        ' Binding to port 0 lets the system pick an unused loopback port, which is read from the
        ' endpoint before the listener stops.
        Dim probe As New TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
    End Function

    <Fact>
    Public Sub DebugUtilitiesListHiddenToolsCopySupportTextsAndSaveTheEditorProject()
        Dim tnp As String = Path.Combine(ProgramHost.NewFolder(), "editor.tnp")
        JobSteps.Said.Clear()
        JobSteps.AnswerMessage(DialogResult.OK)
        ' The list of hidden tools names GOGLEXPORTVIEW.
        ProgramHost.Execute("DEBUGgeneralHidden")
        Assert.Contains("- GOGLEXPORTVIEW (", JobSteps.Said(0))
        JobSteps.AnswerMessage(DialogResult.OK)
        ' With no legend set, the legend information reports VELMELIN as not defined.
        ProgramHost.Execute("DEBUGlccsINFO")
        Assert.Equal("VELMELIN : not defined!", JobSteps.Said(1))
        JobSteps.AnswerFileName(tnp)
        ' The saved editor project starts with TNPROJECT.
        ProgramHost.Execute("DEBUGsaveTNP")
        Assert.Equal("TNPROJECT", File.ReadLines(tnp).First())
        ' a help text still holding the placeholder counts as missing; the texts are named after the registered command
        Dim support As String = ProgramHost.Run(Function() Settings.DirSupport)
        ' Default.txt copied as GENEPRINT.txt stands for a help text that has not been written
        ' yet.
        File.Copy(Path.Combine(support, "Default.txt"), Path.Combine(support, "GENEPRINT.txt"))
        Try
            JobSteps.AnswerMessage(DialogResult.OK)
            ProgramHost.Execute("DEBUGcopysupport")
            ' The missing text is listed by name and copied into TempCopy\Edit of the support
            ' folder.
            Assert.Equal("Missing files:" & vbCrLf & " GENEPRINT.txt", JobSteps.Said(2))
            Assert.True(File.Exists(Path.Combine(support, "TempCopy", "Edit", "GENEPRINT.txt")))
        Finally
            ' The extra text and the copy folder are removed afterwards.
            File.Delete(Path.Combine(support, "GENEPRINT.txt"))
            Directory.Delete(Path.Combine(support, "TempCopy"), True)
        End Try
        Dim sent() As String = JobSteps.Recorded("DEBUGwinthemes")
        ' The editor is told to show its theme window for the handle of the main window.
        JobSteps.AssertSent(sent, "THEME_WINDOW_SHOW " & ProgramHost.Run(Function() ProgramHost.Main.Handle.ToInt32()))
    End Sub

End Class
