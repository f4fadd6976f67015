' Supports the main window's action panels and help pane. It maps action-tree identifiers to
' control names and finds the list that shows the raster tools. ShowHelp either opens a given HTML
' file or first calls MakeHtml, which builds GeoVISaction.htm and GeoVISbrowser.htm in the temp
' folder from start and end templates around the command's plain-text help, converted line by
' line. ShowHelp then stores those paths and the command details in control Tags for later click
' handling. RefreshInfo writes and loads GeoVISinfo.htm separately, and the ToolMenu functions
' share ToolMenuCheckedColl, where ToolMenuEnable records the states that ToolMenuEnabled reports.
' Option Compare Text makes the string comparisons here ignore case.
Option Compare Text

Imports System.Data.OleDb

Imports System.Math
Imports System.IO
Imports System
Imports QUARELIO

Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.VELMELIN

Imports BralaRo.GeoVIS.DataManagement

Partial Module MainInterface

    '/***************************************************************************************************************************
    '*  FUNCTION
    '*      MainInterface.ActionTreeGetControlName    2007.04.13
    '*
    '*  DESCRIPTION
    '*      Torna il nome del controllo associato a una icona sul albero di azione
    '*
    '*  PARAMETERS
    '*
    '*  OUTPUT
    '*
    '*  HISTORY
    '*
    '***************************************************************************************************************************/
    Public Function ActionTreeGetControlName(ByVal ActionTreeIdentifier As Object) As String
        ' A missing identifier yields Nothing, as an unmatched string does below, so callers must
        ' handle a Nothing result.
        If IsNothing(ActionTreeIdentifier) Then
            Return Nothing
        End If

        ' Three kinds of identifier are accepted: a string matched against the title controls' Tag
        ' values, an integer taken as the title index, or any other object whose Name is read.
        If ActionTreeIdentifier.GetType Is GetType(String) Then
            ' Cases are tried in order from ActionTitle0 to ActionTitle15 and the first equal Tag
            ' wins, so if two titles share a Tag the lower-numbered one is returned; the match
            ' ignores case.
            Select Case ActionTreeIdentifier
                Case Is = MainForm.ActionTitle0.Tag : Return "ActionTitle0"
                Case Is = MainForm.ActionTitle1.Tag : Return "ActionTitle1"
                Case Is = MainForm.ActionTitle2.Tag : Return "ActionTitle2"
                Case Is = MainForm.ActionTitle3.Tag : Return "ActionTitle3"
                Case Is = MainForm.ActionTitle4.Tag : Return "ActionTitle4"
                Case Is = MainForm.ActionTitle5.Tag : Return "ActionTitle5"
                Case Is = MainForm.ActionTitle6.Tag : Return "ActionTitle6"
                Case Is = MainForm.ActionTitle7.Tag : Return "ActionTitle7"
                Case Is = MainForm.ActionTitle8.Tag : Return "ActionTitle8"
                Case Is = MainForm.ActionTitle9.Tag : Return "ActionTitle9"
                Case Is = MainForm.ActionTitle10.Tag : Return "ActionTitle10"
                Case Is = MainForm.ActionTitle11.Tag : Return "ActionTitle11"
                Case Is = MainForm.ActionTitle12.Tag : Return "ActionTitle12"
                Case Is = MainForm.ActionTitle13.Tag : Return "ActionTitle13"
                Case Is = MainForm.ActionTitle14.Tag : Return "ActionTitle14"
                Case Is = MainForm.ActionTitle15.Tag : Return "ActionTitle15"
                Case Else
                    Return Nothing
            End Select
        ElseIf ActionTreeIdentifier.GetType Is GetType(Integer) Then
            ' The number is appended without a range check, so 3 gives "ActionTitle3" but 20 gives
            ' "ActionTitle20", a name that none of the titles listed above carries.
            Return "ActionTitle" & CStr(ActionTreeIdentifier)
        Else
            ' Resolved by late binding, so the object must expose a Name member at run time; a
            ' Control passes its own Name through unchanged.
            Return ActionTreeIdentifier.Name
        End If
    End Function

    '/***************************************************************************************************************************
    '*  FUNCTION
    '*      MainInterface.ActionsTreeGetWindowList    2007.08.22
    '*
    '*  DESCRIPTION
    '*      Torna la ListView in cui sono gli elencati i tools attivi
    '*
    '*  PARAMETERS
    '*
    '*  OUTPUT
    '*      lsv     Controllo che riceve la lista
    '*
    '*  HISTORY
    '*
    '***************************************************************************************************************************/
    Public Function ActionsTreeGetWindowList() As ListView
        ' Starts at Nothing so the caller gets Nothing when no title shows the raster-tools
        ' caption.
        ActionsTreeGetWindowList = Nothing
        ' Every title from 1 to 15 is tested with no early exit, so if several captions match, the
        ' highest-numbered list wins; ActionTitle0 is not checked. Title N is always paired with
        ' ActionListN.
        If MainForm.ActionTitle1.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList1
        If MainForm.ActionTitle2.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList2
        If MainForm.ActionTitle3.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList3
        If MainForm.ActionTitle4.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList4
        If MainForm.ActionTitle5.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList5
        If MainForm.ActionTitle6.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList6
        If MainForm.ActionTitle7.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList7
        If MainForm.ActionTitle8.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList8
        If MainForm.ActionTitle9.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList9
        If MainForm.ActionTitle10.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList10
        If MainForm.ActionTitle11.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList11
        If MainForm.ActionTitle12.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList12
        If MainForm.ActionTitle13.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList13
        If MainForm.ActionTitle14.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList14
        If MainForm.ActionTitle15.Text = My.Resources.ActionMadCatRasterTools Then ActionsTreeGetWindowList = MainForm.ActionList15
    End Function

    '/***************************************************************************************************************************
    '*  FUNCTION
    '*      MainInterface.ShowHelp        2008.02.04
    '*
    '*  DESCRIPTION
    '*      Mostra l'help associato alla funzione nel menù Azione
    '*
    '*  PARAMETERS
    '*      wWebBrowser     Controllo WebBrowser su cui scrivere
    '*      FileHtml        Eventuale file Html da utilizzare, altrimenti vuoto
    '*      Cmd             Codice della funzione
    '*      Titolo          Titolo dell'action
    '*      PercorsoMenu    Percorso del menu della funzione
    '*
    '*  OUTPUT
    '*
    '*  HISTORY
    '*      2008.02.04 Inizio sviluppo
    '*
    '***************************************************************************************************************************/
    Public Sub ShowHelp(ByRef wWebBrowser As System.Windows.Forms.WebBrowser, ByVal FileHtml As String, ByVal Cmd As String, ByVal Titolo As String, ByVal PercorsoMenu As String)

        ' A non-empty FileHtml is shown as it is and only needs to exist; an empty one means the
        ' help is generated from the command's text through MakeHtml.
        If FileHtml <> "" Then
            If Not File.Exists(FileHtml) Then
                MsgBox(My.Resources.ErrorFileNotFound & ": " & FileHtml)
                Exit Sub
            End If
        Else
            ' On False nothing is navigated and the Tags below keep whatever values an earlier
            ' call left.
            If Not MakeHtml(Cmd, Titolo, PercorsoMenu) Then
                MsgBox(My.Resources.ErrorCompilingHelpFile)
                Exit Sub
            End If
        End If

        'PREPARA DATI PER GESTIONE CLICK
        genShowHtml.WebBrowserHtml.Tag = Settings.DirTemp & "GeoVISbrowser.htm"
        ' These Tags are set whichever branch ran above, so even with a given FileHtml they point
        ' at the generated browser file in the temp folder.
        MainForm.OpenHelp.Tag = Settings.DirTemp & "GeoVISbrowser.htm"
        ' Points the text editor at the same support file MakeHtml reads, so edits there change
        ' the next generated help.
        genEditTxt.RichTextEdit.Tag = Settings.DirSupport & Cmd & ".txt"
        ' Packs the three arguments with # separators: Cmd ZOOM, title Zoom and path View give
        ' "ZOOM#Zoom#View"; a # inside any argument would blur the field boundaries.
        genEditTxt.Tag = Cmd & "#" & Titolo & "#" & PercorsoMenu

        'RICARICA I DATI

        If FileHtml <> "" Then
            wWebBrowser.Navigate(FileHtml)
        Else
            ' The control shows the compact action page, while the Tags hold the larger browser
            ' page that also carries the tool image and menu path.
            wWebBrowser.Navigate(Settings.DirTemp & "GeoVISaction.htm")
        End If
        wWebBrowser.Refresh()
        ' OpenHelp is enabled only after a navigation, since both error paths above exit before
        ' this point.
        MainForm.ToolStripHelp.Items("OpenHelp").Enabled = True
    End Sub

    '/***************************************************************************************************************************
    '*  FUNCTION
    '*      MainInterface.RefreshInfo        2008.05.13
    '*
    '*  DESCRIPTION
    '*      Prepara il contenuto del riquadro Info
    '*
    '*  PARAMETERS
    '*
    '*  OUTPUT
    '*
    '*  HISTORY
    '*
    '***************************************************************************************************************************/
    Public Function RefreshInfo() As Boolean
        ' PosColor stays empty, so the font tags below carry only face and size.
        Dim BackColor As String = "BGCOLOR=""#FFFFC0"""
        Dim PosColor As String = ""
        Dim FontBase As String = "Arial Narrow"
        RefreshInfo = False

        Dim FileDestinazione As String = Settings.DirTemp & "GeoVISinfo.htm"

        'cancella il file di output
        Try
            If File.Exists(FileDestinazione) Then File.Delete(FileDestinazione)
        Catch
            ' If the old file cannot be deleted the function still returns True, without writing
            ' or reloading, and the Info pane keeps its previous content.
            RefreshInfo = True
            Exit Function
        End Try

        ' Opened without append, so the page holds only the two table rows written below.
        Dim OUT As New StreamWriter(FileDestinazione)

        OUT.WriteLine("<BODY " & BackColor & " leftmargin=""0"" topmargin=""0"">")
        OUT.WriteLine("<TABLE cellpadding=""0"" cellspacing=""0"">")
        OUT.WriteLine("  <TR><TD><font face=""" & FontBase & """ " & PosColor & " size = ""2"">")
        OUT.WriteLine("    Coding attribute :</font></TD><TD><font face=""" & FontBase & """ " & PosColor & " size = ""2""><b>")
        ' An active code that is empty or only spaces is shown as None; otherwise it is written
        ' upper-cased, so abc appears as ABC.
        If Trim(Pro.VELMELIN.GetCodeActive) <> String.Empty Then
            OUT.WriteLine("    " & UCase(Pro.VELMELIN.GetCodeActive))
        Else
            OUT.WriteLine("    None")
        End If
        OUT.WriteLine("  </b></font></TD></TR>")
        OUT.WriteLine("  <TR><TD><font face=""" & FontBase & """ " & PosColor & " size = ""2"">")
        OUT.WriteLine("    Legend type :</font></TD><TD><font face=""" & FontBase & """ " & PosColor & " size = ""2""><b>")
        ' Any legend type outside the three known values is shown as UNKNOWN rather than left
        ' blank.
        Select Case VELMELINCurLegendType
            Case Is = VelmelinLegendType.StandardSingle : OUT.WriteLine("STANDARD")
            Case Is = VelmelinLegendType.VelmelinSingle : OUT.WriteLine("VELMELIN SINGLE")
            Case Is = VelmelinLegendType.VelmelinMultiple : OUT.WriteLine("VELMELIN MULTI")
            Case Else : OUT.WriteLine("UNKNOWN")
        End Select
        OUT.WriteLine("  </b></font></TD></TR>")
        OUT.WriteLine("</TABLE>")
        OUT.WriteLine("</BODY>")
        ' Closed before navigating so the browser reads a complete, flushed file.
        OUT.Close()

        MainForm.WebBrowserInfo.Navigate(FileDestinazione)
        MainForm.WebBrowserInfo.Refresh()
        RefreshInfo = True

    End Function

    '/***************************************************************************************************************************
    '*  FUNCTION
    '*      MainInterface.MakeHtml        2007.04.13
    '*
    '*  DESCRIPTION
    '*      Genera il codice Html della funzione richiesta
    '*
    '*  PARAMETERS
    '*      Cmd             Codice dei comandi
    '*      Titolo          Titolo del Tool
    '*      PercorsoMenu    Percorso del menu della funzione
    '*
    '*  OUTPUT
    '*      File HTML da utilizzare nel campo Help
    '*
    '*  HISTORY
    '*
    '***************************************************************************************************************************/
    Public Function MakeHtml(ByVal Cmd As String, ByVal Titolo As String, ByVal PercorsoMenu As String) As Boolean
        Dim NomeFileSorgenteLocale As String
        Dim NomeFileDestinazioneLocale As String
        Dim ImaLocale As String
        Dim OUT_Browser As StreamWriter
        Dim OUT_Action As StreamWriter
        Dim [IN] As StreamReader
        Dim Prima As Integer, Dopo As Integer
        Dim Linea As String
        Dim BoldApertoBrowser As Boolean
        Dim BulletAperto As Boolean
        Dim FileDestinazione As String

        ' Stays False on every early exit; only the last line, reached after the Finally block
        ' completes, sets True.
        MakeHtml = False

        ' A blank command would resolve to files named only .txt and .bmp, so it is rejected with
        ' a message.
        If Trim(Cmd) = "" Then
            MsgBox(My.Resources.ErrorWrongParameters & ": " & "Cmd=" & Cmd)
            Exit Function
        End If

        ' Paths are built by plain concatenation, so the Settings folders must end with a path
        ' separator.
        ImaLocale = Settings.DirImages & Cmd & ".bmp"
        NomeFileSorgenteLocale = Settings.DirSupport & Cmd & ".txt"
        FileDestinazione = Settings.DirTemp & "GeoVISaction.htm"
        NomeFileDestinazioneLocale = Settings.DirTemp & "GeoVISbrowser.htm"

        'copia eventuale immagine nella cartella Temp
        If File.Exists(ImaLocale) Then
            ' File.Copy without overwrite fails if the target exists, so the previous tool image
            ' is deleted first; this step is outside any Try, so a failure here reaches the
            ' caller.
            If File.Exists(Settings.DirTemp & "ActiveTool.bmp") Then
                File.Delete(Settings.DirTemp & "ActiveTool.bmp")
            End If
            File.Copy(ImaLocale, Settings.DirTemp & "ActiveTool.bmp")
        End If

        'cancella il file di output
        Try
            ' Both outputs must be absent because they are created below with File.Copy, which
            ' does not overwrite; a locked file makes the function return False.
            If File.Exists(FileDestinazione) Then File.Delete(FileDestinazione)
            If File.Exists(NomeFileDestinazioneLocale) Then File.Delete(NomeFileDestinazioneLocale)
        Catch
            MakeHtml = False
            Exit Function
        End Try

        'COPIA LA PARTE INIZIALE DELL'HELP NEL FILE DI COMUNICAZIONE
        NomeFileSorgenteLocale = Settings.DirSupport & "ActionStart.txt"
        If Not File.Exists(NomeFileSorgenteLocale) Then
            MsgBox(My.Resources.ErrorSetupProblems & ". " & My.Resources.ErrorFileNotFound & ": " & NomeFileSorgenteLocale)
            Exit Function
        End If
        ' Checked only after the deletes; a missing temp folder returns False without any message.
        If Not Directory.Exists(Path.GetDirectoryName(FileDestinazione)) Then
            Exit Function
        End If
        ' The start templates become the first part of each page, and everything after this is
        ' appended.
        File.Copy(NomeFileSorgenteLocale, FileDestinazione)

        'COPIA LA PARTE INIZIALE DELL'HELP NEL FILE DI SHOW
        NomeFileSorgenteLocale = Settings.DirSupport & "ShowStart.txt"
        If Not File.Exists(NomeFileSorgenteLocale) Then
            MsgBox(My.Resources.ErrorSetupProblems & ". " & My.Resources.ErrorFileNotFound & ": " & NomeFileSorgenteLocale)
            Exit Function
        End If
        File.Copy(NomeFileSorgenteLocale, NomeFileDestinazioneLocale)

        Titolo = Titolo.Replace("©", "(C)")

        'Inserisce il titolo dopo la parte iniziale del file di Show
        OUT_Browser = New StreamWriter(NomeFileDestinazioneLocale, True)
        ' Both writers append after the copied templates. The Try that follows closes them even
        ' when an Exit Function below leaves early.
        OUT_Action = New StreamWriter(FileDestinazione, True)
        Try

        If Trim(Cmd) <> "" Then
            OUT_Browser.WriteLine("<TABLE>")
            OUT_Browser.WriteLine("  <TR>")
            ' The image is referenced by relative name and resolves because ActiveTool.bmp was
            ' copied into the same temp folder as the page.
            If File.Exists(ImaLocale) Then
                OUT_Browser.WriteLine("    <TD WIDTH=""40"" VALIGN=""middle"">")
                OUT_Browser.WriteLine("      <img src=""ActiveTool.bmp"">")
                OUT_Browser.WriteLine("    </TD>")
            End If
            OUT_Browser.WriteLine("    <TD>")
            OUT_Browser.WriteLine("      <font face=""Verdana"" color=""#ff6600"" size = """ & Settings.HtmlBaseFontSize & """>")
            OUT_Browser.WriteLine("        <b>" & Trim(UCase(Titolo)) & ":</b><br>")
            OUT_Browser.WriteLine("      </font>")
            If Trim(PercorsoMenu) <> "" Then
                ' The menu path is one size smaller than the title, so a base size of 3 gives 2;
                ' CInt needs HtmlBaseFontSize to hold a whole number.
                OUT_Browser.WriteLine("      <font face=""Verdana"" color=""#ff6600"" size = """ & CStr(CInt(Settings.HtmlBaseFontSize) - 1) & """>")
                ' Ampersands mark keyboard mnemonics in menu captions and are removed, so
                ' &File>&Open is shown as File>Open.
                OUT_Browser.WriteLine("        <i>(" & Trim(Replace(PercorsoMenu, "&", "")) & ")</i><br>")
                OUT_Browser.WriteLine("      </font>")
            End If
            OUT_Browser.WriteLine("      </font>")
            OUT_Browser.WriteLine("    </TD>")
            OUT_Browser.WriteLine("  </TR>")
            OUT_Browser.WriteLine("</TABLE>")
            OUT_Browser.WriteLine("")
            ' This FONT tag is left open so the converted help body written next takes its face
            ' and size.
            OUT_Browser.WriteLine("<FONT FACE=""Arial"" SIZE=" & Settings.HtmlBaseFontSize & ">")
            OUT_Browser.WriteLine("")
            ' The action page gets a compact header: smaller font, another colour, and neither
            ' image nor menu path.
            OUT_Action.WriteLine("<TABLE>")
            OUT_Action.WriteLine("  <TR>")
            OUT_Action.WriteLine("    <TD>")
            OUT_Action.WriteLine("      <font face=""Verdana"" color=""#003366"" size = """ & Settings.HtmlBaseFontSizeSmall & """>")
            OUT_Action.WriteLine("        <b>" & Trim(UCase(Titolo)) & ":</b><br>")
            OUT_Action.WriteLine("      </font>")
            OUT_Action.WriteLine("      </font>")
            OUT_Action.WriteLine("    </TD>")
            OUT_Action.WriteLine("  </TR>")
            OUT_Action.WriteLine("</TABLE>")
            OUT_Action.WriteLine("")
            OUT_Action.WriteLine("<FONT FACE=""Arial"" SIZE=" & Settings.HtmlBaseFontSizeSmall & ">")
            OUT_Action.WriteLine("")
        End If

        NomeFileSorgenteLocale = Settings.DirSupport & Cmd & ".txt"
        ' Without a text for this command, Default.txt is read instead and also copied under the
        ' command's name, so the next call finds a file to show and edit. A failed copy only shows
        ' a message and the default is still used. The beep marks the fallback.
        If Not File.Exists(NomeFileSorgenteLocale) Then
            NomeFileSorgenteLocale = Settings.DirSupport & "Default.txt"
            Try
                File.Copy(NomeFileSorgenteLocale, Settings.DirSupport & Cmd & ".txt")
            Catch ex As Exception
                MsgBox(My.Resources.ErrorWritingFile & ": " & Settings.DirSupport & Cmd & ".txt")
            End Try

            QUARELIO.AudioUtilities.Beep()
        End If
        [IN] = New StreamReader(NomeFileSorgenteLocale)

        BulletAperto = False
        ' Source lines are converted by three rules: -- starts a list item, a leading space
        ' continues the current text, and any other line closes an open item. For example,
        ' --Alpha, then " more", then Beta become <LI>Alpha<BR>, more<BR> and </LI>Beta<BR>.
        While Not [IN].EndOfStream
            'Legge una linea dopo l'altra
            Linea = [IN].ReadLine

            'ELABORA IL TAG GRAFICO QUI PRESENTE

            If Left(Linea, 2) = "--" Then
                If BulletAperto Then
                    ' An item directly after another closes the previous one first.
                    Linea = "</LI><LI>" & Mid(Linea, 3) & "<BR>"
                Else
                    Linea = "<LI>" & Mid(Linea, 3) & "<BR>"
                End If
                BulletAperto = True
            ElseIf Left(Linea, 1) = " " Then
                ' Continuation lines leave BulletAperto unchanged, so an indented line keeps the
                ' current item open.
                Linea = Trim(Linea) & "<BR>"
            Else
                ' An empty line also lands here, since its first character is not a space, so it
                ' becomes <BR> and ends any open item.
                If BulletAperto Then
                    Linea = "</LI>" & Linea & "<BR>"
                    BulletAperto = False
                Else
                    Linea &= "<BR>"
                End If
                BulletAperto = False
            End If

            'sostituisce il grassetto
            Prima = InStr(1, Linea, """", CompareMethod.Text)
            ' Quotes become bold tags, and each pass searches again from the start; the loop ends
            ' because every pass removes one or two quote characters.
            BoldApertoBrowser = False
            While Prima > 0
                If BoldApertoBrowser Then
                    'bold chiuso con "
                    Linea = Left(Linea, Prima - 1) & "</B>" & Mid(Linea, Prima + 1)
                    BoldApertoBrowser = False
                Else
                    Dopo = InStr(Prima + 1, Linea, """", CompareMethod.Text)
                    'esiste secondo "
                    If Dopo > 0 Then
                        ' A closed pair becomes bold upper-case text: Press "ok" now gives Press
                        ' <B>OK</B> now.
                        Linea = Left(Linea, Prima - 1) & "<B>" & UCase(Mid(Linea, Prima + 1, Dopo - Prima - 1)) & "</B>" & Mid(Linea, Dopo + 1)
                        BoldApertoBrowser = False
                    Else
                        ' A quote with no partner leaves bold open to the end of the line: a "b" c
                        ' "d gives a <B>B</B> c <B>d.
                        Linea = Left(Linea, Prima - 1) & "<B>" & Mid(Linea, Prima + 1)
                        BoldApertoBrowser = True
                    End If
                End If
                Prima = InStr(1, Linea, """", CompareMethod.Text)
            End While

            ' Both pages receive the same converted body.
            OUT_Action.WriteLine(Linea)
            OUT_Browser.WriteLine(Linea)
        End While
        [IN].Close()

        'COPIA LA PARTE FINALE DELL'HELP NEI FILE DI OUTPUT
        NomeFileSorgenteLocale = Settings.DirSupport & "ActionEnd.txt"
        ' A missing end template exits inside the Try, so the Finally still closes the writers,
        ' but both pages lack their ending and the result stays False.
        If Not File.Exists(NomeFileSorgenteLocale) Then
            MsgBox(My.Resources.ErrorSetupProblems & ". " & My.Resources.ErrorFileNotFound & ": " & NomeFileSorgenteLocale)
            Exit Function
        End If
        [IN] = New StreamReader(NomeFileSorgenteLocale)

        While Not [IN].EndOfStream
            'Legge una linea dopo l'altra
            Linea = [IN].ReadLine

            OUT_Action.WriteLine(Linea)
            OUT_Browser.WriteLine(Linea)
        End While
        [IN].Close()

        Finally
            ' The IsNot Nothing test covers an exception raised before any reader was opened;
            ' closing an already closed reader again is harmless.
            If [IN] IsNot Nothing Then [IN].Close()
            OUT_Action.Close()
            ' Closing flushes the appended text, so the pages are complete only after this point.
            OUT_Browser.Close()
        End Try
        MakeHtml = True
    End Function

    '/***************************************************************************************************************************
    '*  PROCEDURE
    '*      MainInterface.SviluppoVerificaPresenzaBitmapHelp        2008.01.31
    '*
    '*  DESCRIPTION
    '*      Verifia la presenza dei file Bitmap
    '*
    '*  PARAMETERS
    '*
    '*  OUTPUT
    '*
    '*  HISTORY
    '*      2008.01.31  Verifica anche la presenza dei file TXT
    '***************************************************************************************************************************/
    Public Sub SviluppoVerificaPresenzaBitmapHelp()
        Dim CurFunc As FuncClass

        For Each CurFunc In FuncsAll
            'se non trova la bitmap...
            If Not (File.Exists(Settings.DirImages & CurFunc.Cmd & ".bmp")) Then
            End If
        Next

        For Each CurFunc In FuncsAll
            'se non trova il file di supporto...
            If Not (File.Exists(Settings.DirSupport & CurFunc.Cmd & ".txt")) Then
            End If
        Next
    End Sub

    '/***************************************************************************************************************************
    '*  PROCEDURE
    '*      MainInterface.ToolMenuEnable        2008.02.21
    '*
    '*  DESCRIPTION
    '*      Abilita o disabilita le funzioni richieste
    '*
    '*  PARAMETERS
    '*      Cmd             Codice del comando
    '*      FlagEnable      Flag di Enabe/Disable
    '*
    '*  OUTPUT
    '*
    '*  HISTORY
    '*      2008.02.21  Inizio sviluppo
    '*      2008.03.07  Corretto errore per.set.toolmenu, che non veniva gestito
    '***************************************************************************************************************************/
    Public Sub ToolMenuEnable(ByVal Cmd As String, Optional ByVal FlagEnable As Boolean = True)
        Dim CurFunc As ToolMenuChecked

        'ABILITA O DISABILITA LA FUNZIONE SELEZIONATA
        For Each CurFunc In ToolMenuCheckedColl
            ' Every matching entry is updated, not just the first, and Tipo is not checked, so all
            ' entries for the command change together; an unknown command changes nothing.
            If CurFunc.Cmd = UCase(Cmd) Then
                ' A ListViewItem has no Enabled property, so it is shown as disabled by greying
                ' its text; other menu objects are switched through Enabled by late binding.
                If TypeOf CurFunc.ToolMenu Is System.Windows.Forms.ListViewItem Then
                    If FlagEnable Then
                        CurFunc.ToolMenu.ForeColor = Settings.ToolMenuColorDefault
                        ' PreviousEnabledStatus stores the state so ToolMenuEnabled can report it
                        ' without reading the control.
                        CurFunc.PreviousEnabledStatus = True
                    Else
                        CurFunc.ToolMenu.ForeColor = Settings.ToolMenuColorGreyed
                        CurFunc.PreviousEnabledStatus = False
                    End If
                Else
                    CurFunc.ToolMenu.Enabled = FlagEnable
                    CurFunc.PreviousEnabledStatus = FlagEnable
                End If
            End If
        Next

    End Sub
    '/***************************************************************************************************************************
    '*  FUNCTION
    '*      MainInterface.ToolMenuEnabled        2008.02.21
    '*
    '*  DESCRIPTION
    '*      Verifica l'abilitazione della funzione
    '*
    '*  RETURN VALUE
    '*      Stato di abilitazione della funzione
    '*
    '*  PARAMETERS
    '*      Cmd             Codice del comando
    '*
    '*  OUTPUT
    '*
    '*  HISTORY
    '*      2008.02.21  Inizio sviluppo
    '*
    '***************************************************************************************************************************/
    Public Function ToolMenuEnabled(ByVal Cmd As String) As Boolean
        Dim CurFunc As ToolMenuChecked

        ' A command with no ENABLEBLE entry counts as enabled.
        ToolMenuEnabled = True

        'VERIFICA SE LA FUNZIONE E' ABILITATA
        For Each CurFunc In ToolMenuCheckedColl
            ' Only ENABLEBLE entries are consulted and there is no early exit, so with several
            ' matches the last one's stored state is returned.
            If CurFunc.Cmd = UCase(Cmd) And CurFunc.Tipo = "ENABLEBLE" Then
                ToolMenuEnabled = CurFunc.PreviousEnabledStatus
            End If
        Next

    End Function

    '/***************************************************************************************************************************
    '*  FUNCTION
    '*      MainInterface.ToolMenuManual        2008.02.21
    '*
    '*  DESCRIPTION
    '*      Verifica se una funzione gestisce direttamente un Menu
    '*
    '*  RETURN VALUE
    '*      Indicazione TRUE-FALSE circa la gestione autonoma del Menu utente
    '*
    '*  PARAMETERS
    '*      Cmd     Codice della funzione
    '*
    '*  OUTPUT
    '*
    '*  HISTORY
    '*      2008.02.21  Inizio sviluppo
    '***************************************************************************************************************************/
    Public Function ToolMenuManual(ByVal Cmd As String) As Boolean
        Dim CurFunc As ToolMenuChecked

        ' Stays False unless an entry for this command has Tipo MANUAL; one such entry is enough.
        ToolMenuManual = False

        'VERIFICA SE LA FUNZIONE GESTISCE IL MENU
        For Each CurFunc In ToolMenuCheckedColl
            ' Both comparisons ignore case, so a Tipo stored as manual also matches.
            If CurFunc.Cmd = UCase(Cmd) And CurFunc.Tipo = "MANUAL" Then
                ToolMenuManual = True
            End If
        Next

    End Function

End Module
