' Builds the application's HTML user guide from the live main form: a banner page, a main page of
' command descriptions and a navigation index, all written into Settings.DirHelp. HelpMakeFromTxt
' drives the run: it deletes each target file, then calls writer helpers that each open that file
' in append mode, add one block and close it again, so the order of calls is the order of the
' page. Entries come from the fifteen action lists and from up to three levels of MenuStripMain.
' Each entry's body is read from a matching .txt file in Settings.DirSupport and turned into list
' and bold markup. The index page links into the main page by anchor names, so the index writer
' and the main-page writers must build those names the same way.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports System.IO
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings

''' <summary>
''' Option Compare Text makes every string = and &lt;&gt; in this module case-insensitive, so tests
''' such as "Menu_Debug", "None", "debug" and the "DEBUG" prefix match whatever the case. Option
''' Strict Off is what lets the Object-typed menu variables call DropDownItems and shortcutkeys
''' through late binding.
''' </summary>
Module UserManual

#Region "HELP MAKE FROM TEXT"

  ''' <summary>
  ''' The two sizes are HTML font size values passed on to every writer. Section headers use
  ''' BaseFontSizeTitolo + 1, entry titles use BaseFontSizeTitolo, path lines use BaseFontSizeTitolo
  ''' - 1 and body text uses BaseFontSizeTesto. With the defaults 2 and 1, a header is size 3 and a
  ''' path line is size 1. The function returns True when the run completes. An exception from any
  ''' writer, such as a missing .txt file, propagates out of it.
  ''' </summary>
  Public Function HelpMakeFromTxt( _
                           Optional ByVal BaseFontSizeTitolo As Long = 2, _
                           Optional ByVal BaseFontSizeTesto As Long = 1 _
                                 ) As Boolean

    Dim Ret As Boolean = False

    ' The wait cursor stays on for the whole generation, because every helper reopens its file
    ' once per block and a run can take a while. It is reset only just before the closing message
    ' box.
    Cursor.Current = Cursors.WaitCursor

    ' Holds each of the three output paths in turn: banner, main page, then index. Each file is
    ' deleted before writing because every helper opens with append = True. Without the delete, a
    ' new run would add its content after the previous run's content.
    Dim FileHelp As Object = ""

    ' --- BANNER
    '
    FileHelp = Settings.DirHelp & "Banner.htm"

    ' CANCELLA
    If File.Exists(FileHelp) Then File.Delete(FileHelp)

    ' SCRIVE BANNER
    Call HelpWriteBanner(FileHelp)


    ' --- MAIN FILE
    '
    FileHelp = Settings.DirHelp & "HelpGeoVIS.htm"

    ' CANCELLA
    If File.Exists(FileHelp) Then File.Delete(FileHelp)

    ' SCRIVE INTESTAZIONE E PARTE INTRODUTTIVA
    Call HelpWriteIntro(FileHelp, BaseFontSizeTitolo, BaseFontSizeTesto)

    ' SCRIVE PRIMA INTESTAZIONE
    Call HelpWriteHead1(FileHelp, BaseFontSizeTitolo, BaseFontSizeTesto)

    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 1°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList1, MainForm.ActionTitle1.Text, BaseFontSizeTitolo, BaseFontSizeTesto, True)


    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 2°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList2, MainForm.ActionTitle2.Text, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 3°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList3, MainForm.ActionTitle3.Text, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 4°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList4, MainForm.ActionTitle4.Text, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 5°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList5, MainForm.ActionTitle5.Text, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 6°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList6, MainForm.ActionTitle6.Text, BaseFontSizeTitolo, BaseFontSizeTesto)

    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 7°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList7, MainForm.ActionTitle7.Text, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 8°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList8, MainForm.ActionTitle8.Text, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 9°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList9, MainForm.ActionTitle9.Text, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 10°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList10, MainForm.ActionTitle10.Text, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 11°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList11, MainForm.ActionTitle11.Text, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 12°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList12, MainForm.ActionTitle12.Text, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 13°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList13, MainForm.ActionTitle13.Text, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 14°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList14, MainForm.ActionTitle14.Text, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' SCRIVE ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 15°
    Call HelpMakeFromText_ActionItems(FileHelp, MainForm.ActionList15, MainForm.ActionTitle15.Text, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' SCRIVE SECONDA INTESTAZIONE
    Call HelpWriteHead3(FileHelp, BaseFontSizeTitolo, BaseFontSizeTesto)

    ' SCRIVE MENU'
    Dim Primo As Boolean = True
    ' The sub- and sub-sub-item variables are Object rather than ToolStripItem. DropDownItems and
    ' ShortcutKeys are not members of ToolStripItem, so they are reached by late binding on the
    ' actual menu-item object.
    Dim descrOpzione As Object
    Dim descrSotto As String
    Dim Funz As Object
    Dim Scorcia As Object
    Dim Splitta() As String
    Dim MenuP As ToolStripMenuItem
    Dim MenuS As Object
    Dim MenuT As Object
    ' Walks the top-level menus in display order. Each menu gets a heading, followed by one entry
    ' per command, whether the command sits directly in the menu or one submenu below it.
    For Each MenuP In MainForm.MenuStripMain.Items
      ' --- NON SCRIVO I COMANDI IN Menu_Debug 
      '     (...and yet nobody knows how to MAKE IT NICE) 
      If MenuP.Name <> "Menu_Debug" Then
        ' Removes "&" mnemonic markers and swaps "©" for "(C)", so "&File" becomes "File". The
        ' same clean-up is repeated wherever menu text reaches the HTML.
        descrOpzione = Replace(Replace(MenuP.Text, "&", ""), "©", "(C)")
        ' Two blank lines separate one menu block from the previous block.
        Call HelpWriteFromString(FileHelp, "        &nbsp;<br>&nbsp;<br>")
        ' Primo lets the horizontal rule appear only once, before the first menu heading, which
        ' marks where the menu part begins after the action lists.
        If Primo = True Then
          Call HelpWriteFromString(FileHelp, "        <hr>")
          Primo = False
        End If
        Call HelpWriteFromString(FileHelp, "        <font face=""Verdana"" color=""#333333"" size = """ & BaseFontSizeTitolo & """>")
        Call HelpWriteFromString(FileHelp, "          <b>Menu : " & UCase(descrOpzione) & "</b>")
        Call HelpWriteFromString(FileHelp, "        </font>")

        ' Each drop-down entry is checked again below because a menu can mix commands, separators
        ' and submenus.
        If TypeOf (MenuP) Is ToolStripItem Then
          For Each MenuS In MenuP.DropDownItems
            ' Separators are skipped, so they produce no entry.
            If TypeOf (MenuS) Is ToolStripItem And TypeOf (MenuS) IsNot ToolStripSeparator Then
              ' An item with children is treated as a submenu. Its own text only feeds the path
              ' line of its children, and it gets no entry of its own.
              If MenuS.DropDownItems.Count > 0 Then
                ' descrSotto is the cleaned submenu name, used as the "Menu item:" prefix for the
                ' commands beneath it.
                descrSotto = Replace(Replace(MenuS.Text, "&", ""), "©", "(C)")
                For Each MenuT In MenuS.DropDownItems
                  If TypeOf (MenuT) Is ToolStripItem And TypeOf (MenuT) IsNot ToolStripSeparator Then
                    If MenuT.DropDownItems.Count > 0 Then
                      ' A fourth menu level is not handled. It raises this message, and that item
                      ' and its children get no entry.
                      MsgBox("ANCORA UN LIVELLO")
                    ElseIf TypeOf (MenuT) Is ToolStripItem And TypeOf (MenuT) IsNot ToolStripSeparator Then
                      ' The item's Name doubles as the key for three things: the .txt file, the
                      ' anchor ("Menu" & Name) and the FuncsAll lookup.
                      Funz = MenuT.Name
                      ' ShortcutKeys.ToString gives "None" when the item has no shortcut, so the
                      ' entry title is then just the item text.
                      Scorcia = Trim(MenuT.shortcutkeys.ToString)
                      If Scorcia <> "None" Then
                        ' --- TROVATO CODICE ASCII DELLO SHORTCUTKEY                
                        Splitta = Split(MenuT.shortcutkeys.ToString, ",")
                        ' The Keys text lists the key first and the modifiers after it, separated
                        ' by ", ". Each part is trimmed and upper-cased, and the order is
                        ' reversed. A single part such as "F5" on an item "Refresh" gives "Refresh
                        ' (F5)".
                        If Splitta.Length = 1 Then
                          Scorcia = MenuT.Text & " (" & Trim(UCase(Splitta(0))) & ")"
                        ElseIf Splitta.Length = 3 Then
                          Scorcia = MenuT.Text & " (" & Trim(UCase(Splitta(2))) & "+" & Trim(UCase(Splitta(1))) & "+" & Trim(UCase(Splitta(0))) & ")"
                        Else
                          ' Any other count falls through here and uses only the first two parts.
                          ' "S, Control" on "Save" gives "Save (CONTROL+S)".
                          Scorcia = MenuT.Text & " (" & Trim(UCase(Splitta(1))) & "+" & Trim(UCase(Splitta(0))) & ")"
                        End If
                      Else
                        Scorcia = MenuT.Text
                      End If
                      ' Items with an empty Name or an empty title are skipped, so the FuncsAll
                      ' lookup is never made for them.
                      If Funz <> String.Empty And Scorcia <> String.Empty Then
                        ' --- CHECK CHE SIA PREVISTO IL COMANDO PER QUEL MENU'
                        '     altrimenti da fastidio
                        If Mid(FuncsAll(Funz).titolo, 1, 19) <> "LOPRpreviousProject" Then
                          ' Only commands whose FuncsAll title does not begin with
                          ' "LOPRpreviousProject" get an entry. The first 19 characters are
                          ' compared, which is exactly the length of that prefix. The body comes
                          ' from DirSupport\<Name>.txt, the anchor is "Menu<Name>", and the path
                          ' line reads "Menu item: SUBMENU - title".
                          Call HelpMakeFromTxtWrite(FileHelp, Settings.DirSupport & Funz & ".txt", "Menu" & Funz, Scorcia, "Menu item: " & UCase(descrSotto) & " - " & Scorcia, BaseFontSizeTitolo, BaseFontSizeTesto)
                        End If
                      End If
                    End If
                  End If
                Next
              Else
                ' This is the branch for commands placed directly in a top-level menu.
                If TypeOf (MenuS) Is ToolStripItem And TypeOf (MenuS) IsNot ToolStripSeparator Then
                  Funz = MenuS.Name
                  Scorcia = Trim(MenuS.shortcutkeys.ToString)
                  ' The shortcut is formatted with the same rules as for sub-submenu commands.
                  If Scorcia <> "None" Then
                    ' --- TROVATO CODICE ASCII DELLO SHORTCUTKEY              
                    Splitta = Split(MenuS.shortcutkeys.ToString, ",")
                    If Splitta.Length = 1 Then
                      Scorcia = MenuS.Text & " (" & Trim(UCase(Splitta(0))) & ")"
                    ElseIf Splitta.Length = 3 Then
                      Scorcia = MenuS.Text & " (" & Trim(UCase(Splitta(2))) & "+" & Trim(UCase(Splitta(1))) & "+" & Trim(UCase(Splitta(0))) & ")"
                    Else
                      Scorcia = MenuS.Text & " (" & Trim(UCase(Splitta(1))) & "+" & Trim(UCase(Splitta(0))) & ")"
                    End If
                  Else
                    Scorcia = MenuS.Text
                  End If
                  If Funz <> String.Empty And Scorcia <> String.Empty Then
                    ' --- CHECK CHE SIA PREVISTO IL COMANDO PER QUEL MENU'
                    '     altrimenti da fastidio
                    If Mid(FuncsAll(Funz).titolo, 1, 19) <> "LOPRpreviousProject" Then
                      ' For direct commands the path line names the top-level menu (descrOpzione)
                      ' instead of a submenu.
                      Call HelpMakeFromTxtWrite(FileHelp, Settings.DirSupport & Funz & ".txt", "Menu" & Funz, Scorcia, "Menu item: " & UCase(descrOpzione) & " - " & Scorcia, BaseFontSizeTitolo, BaseFontSizeTesto)
                    End If
                  End If
                End If
              End If
            End If
          Next
        End If
      End If
    Next

    ' SHORTCUT
    Call HelpWriteShortcut(FileHelp, BaseFontSizeTitolo, BaseFontSizeTesto)


    ' --- INDEX
    '
    FileHelp = Settings.DirHelp & "Index.htm"

    ' CANCELLA
    If File.Exists(FileHelp) Then File.Delete(FileHelp)


    ' --- SCRIVE INDICE
    Call HelpWriteIndex(FileHelp)

    ' The cursor is restored before the modal message, which is the first point where user
    ' interaction is needed.
    Cursor.Current = Cursors.Default

    ' This reminder to the operator, in Italian, repeats which commands are left out: Menu_Debug,
    ' DEBUG*, APPLGeoVIStools and APPLMAPtools. It also lists the manual steps that remain, such
    ' as printing to PDF.
    MsgBox("Se cambiano i comandi o i testi ricordati di:" & vbCr & _
           "- rigenerare i files HTML (lo hai appena fatto)" & vbCr & _
           "- controllare il risultato" & vbCr & _
           "- *** non vengono scritti i comandi del menu Menu_Debug" & vbCr & _
           "- *** non vengono scritti i comandi DEBUG*, APPLGeoVIStools, APPLMAPtools" & vbCr & _
           "- stampare in PDF attivando il frame della descrizione dei comandi" & vbCr & _
           "- aggiungere la copertina al PDF" & vbCr & vbCr & _
           "Se cambia la versione ricordati anche di:" & vbCr & _
           "- aggiornare la bitmap ...Help\ORBIS MadCat\ORBIS MadCatshadow.gif (c'è il .psp)")

    ' Help.htm is not among the files written here. The viewer opens only if Help.htm already
    ' exists in the help folder, and its path is passed through the form's Tag with a %%HELP%%
    ' marker inside it.
    If File.Exists(Settings.DirHelp & "Help.htm") Then
      genShowHtml.WebBrowserHtml.Tag = Settings.DirHelp & "%%HELP%%Help.htm"
      genShowHtml.ShowDialog(MainForm)
    End If

    ' Any run that reaches this point reports True. There is no path that returns False.
    Ret = True

    HelpMakeFromTxt = Ret

  End Function

#Region "HELPMAKEFROMTEXT_ACTIONITEMS"
  ''' <summary>
  ''' Writes one action list as a titled group of entries in the main page. Each ListViewItem gives
  ''' its ImageKey as both the .txt file name and the anchor name, and its Text as the entry title.
  ''' The index links to "HelpGeoVIS.htm#" &amp; ImageKey, so both ends use the same key.
  ''' </summary>
  Friend Sub HelpMakeFromText_ActionItems(ByVal HelpFile As String, ByRef ActionList As ListView, ByVal NomePadre As String, ByVal BaseFontSizeTitolo As Long, ByVal BaseFontSizeTesto As Long, Optional ByVal FlagFirst As Boolean = False)

    Dim ListItem As ListViewItem
    Dim Titolo As String
    Dim File As String

    ' An empty list writes nothing at all, not even its title.
    If ActionList.Items.Count > 0 Then
      Call HelpWriteFromString(HelpFile, "&nbsp;<br>&nbsp;<br>")

      ' A rule goes before every list except the one called with FlagFirst. Only list 1 is called
      ' that way, so if list 1 is empty, list 2 still starts with a rule.
      If FlagFirst = False Then Call HelpWriteFromString(HelpFile, "<HR>")

      Call HelpWriteFromString(HelpFile, "        <font face=""Verdana"" color=""#333333"" size = """ & BaseFontSizeTitolo & """>")
      Call HelpWriteFromString(HelpFile, "          <b>" & NomePadre & "</b>")
      Call HelpWriteFromString(HelpFile, "        </font>")

      For Each ListItem In ActionList.Items
        ' File here is a local string that shadows System.IO.File inside this sub.
        File = ListItem.ImageKey
        Titolo = ListItem.Text
        ' The path line reads "Actions tree: LIST TITLE - item title".
        Call HelpMakeFromTxtWrite(HelpFile, Settings.DirSupport & File & ".txt", File, Titolo, "Actions tree: " & UCase(NomePadre) & " - " & Titolo, BaseFontSizeTitolo, BaseFontSizeTesto)
      Next
    End If

  End Sub
#End Region

#Region "HELPMAKEFROMTEXTWRITE"
  ''' <summary>
  ''' Appends one command entry to HelpFile: an optional icon, the title and path under the anchor
  ''' named Ancora, and then the body converted from the .txt file at PathFile. The body file is
  ''' read line by line. Blank lines are dropped, lines starting with "--" become list items, lines
  ''' starting with a space continue the current item, and text in double quotes is bolded and
  ''' upper-cased. Text is otherwise written unchanged, so HTML tags in the .txt pass straight
  ''' through. Returns True when the entry is written.
  ''' </summary>
  Friend Function HelpMakeFromTxtWrite( _
                         ByVal HelpFile As String, _
                         ByVal PathFile As String, _
                         ByVal Ancora As String, _
                         ByVal Comando As String, _
                         ByVal Percorso As String, _
                         Optional ByVal BaseFontSizeTitolo As Long = 2, _
                         Optional ByVal BaseFontSizeTesto As Long = 1 _
                                      ) As Boolean

    ' TEMP MENU
    Dim Ret As Boolean = False

    ' The writer is opened before the exclusion test, so an excluded entry still opens and closes
    ' the file but adds nothing to it.
    Dim sw As New StreamWriter(HelpFile, True)

    ' Entries are dropped when the anchor contains DEBUG, APPLGeoVIStools or APPLMAPtools
    ' anywhere, in any case. Menu anchors start with "Menu", so "MenuDEBUGdump" is caught as well.
    If InStr(Ancora, "DEBUG", CompareMethod.Text) > 0 Or _
       InStr(Ancora, "APPLGeoVIStools", CompareMethod.Text) > 0 Or _
       InStr(Ancora, "APPLMAPtools", CompareMethod.Text) > 0 Then
      sw.Close()
      Exit Function
    End If

    ' The title and path are cleaned of "&" and "©" here, because callers pass the raw menu text.
    Comando = Replace(Replace(Comando, "&", ""), "©", "(C)")
    Percorso = Replace(Replace(Percorso, "&", ""), "©", "(C)")

    ' SCRIVE TITOLO COMANDO E PERCORSO
    sw.WriteLine("")

    ' A one-row table puts the icon cell beside the title cell.
    sw.WriteLine("<br>&nbsp;<br>")
    sw.WriteLine("<TABLE>")
    sw.WriteLine("  <TR>")
    ' The icon is looked up first under the full anchor name, as used for action-list items. The
    ' img src climbs two folders up into Support, so it relies on the help folder sitting two
    ' levels below the folder that holds Support.
    If File.Exists(Settings.DirSupport & Ancora & ".bmp") Then
      sw.WriteLine("    <TD WIDTH=""40"" VALIGN=""middle"">")
      sw.WriteLine("      <img src=""..\..\Support\" & Ancora & ".bmp"">")
      sw.WriteLine("    </TD>")
    ElseIf File.Exists(Settings.DirSupport & Mid(Ancora, 5) & ".bmp") Then
      sw.WriteLine("    <TD WIDTH=""40"" VALIGN=""middle"">")
      sw.WriteLine("      <img src=""..\..\Support\" & Mid(Ancora, 5) & ".bmp"">")
      sw.WriteLine("    </TD>")
    End If
    sw.WriteLine("    <TD>")
    ' This anchor is the target of the index links, so its name must match what HelpWriteIndex
    ' builds.
    sw.WriteLine("      <a name=""" & Ancora & """>")
    sw.WriteLine("        <font face=""Verdana"" color=""#ff6600"" size = """ & BaseFontSizeTitolo & """>")
    sw.WriteLine("          <b>" & UCase(Comando) & ":</b><br>")
    sw.WriteLine("        </font>")
    ' The path line is one size smaller than the title. With the default 2 it is size 1.
    sw.WriteLine("        <font face=""Verdana"" color=""#ff6600"" size = """ & BaseFontSizeTitolo - 1 & """>")
    sw.WriteLine("          <i>(" & Percorso & ")</i>")
    sw.WriteLine("        </font>")
    sw.WriteLine("      </a>")
    sw.WriteLine("    </TD>")
    sw.WriteLine("  </TR>")
    sw.WriteLine("</TABLE>")
    sw.WriteLine("")
    ' Everything read from the .txt below is written inside this Arial font.
    sw.WriteLine("<font face=""Arial"" size = """ & BaseFontSizeTesto & """>")
    Dim sr As StreamReader = Nothing
    Try
      ' A missing or unreadable .txt closes the writer and rethrows. That aborts the entire
      ' HelpMakeFromTxt run, not just this one entry.
      sr = New StreamReader(PathFile)
    Catch
      sw.Close()
      Throw
    End Try

    ' lim is True while an <LI> opened by a "--" line is still open, so that the next "--" or
    ' plain line knows to close it first.
    Dim lim As Boolean = False

    ' bold is True when an opening quote in the current line had no partner and <B> was left open.
    ' It is reset for every line.
    Dim bold As Boolean = False

    While sr.EndOfStream = False

      Dim line = sr.ReadLine()

      ' Blank or all-space lines are skipped, so they do not close an open list item.
      If Trim(line) <> "" Then

        ' --- FORMATTA I TESTI LEVANDO --- ALLE LINEE E AGGIUNGENDO LE <LI> AL CORPO DEL TESTO
        If Left(line, 2) = "--" Then
          ' For example, the lines "Intro", "--First", "  more", "--Second" and "End" become
          ' "Intro<BR>", "<LI>First<BR>", "more<BR>", "</LI><LI>Second<BR>" and "</LI>End<BR>".
          ' The "--" test looks at the untrimmed line, so " --x" counts as a continuation line.
          If lim = True Then
            ' --- CHIUDO PRECEDENTE <LI> E APRO NUOVA (3 elimina "--")
            line = "</LI><LI>" & Mid(line, 3) & "<BR>"
          Else
            ' --- NUOVA <LI> (3 elimina "--")
            line = "<LI>" & Mid(line, 3) & "<BR>"
          End If
          ' Continuation lines (leading space) leave lim unchanged, so they stay inside the
          ' current item.
          lim = True
        ElseIf Left(line, 1) = " " Then
          ' --- LINEA NORMALE APPUNTO (non deve essere di tipo "--")
          line = Trim(line) & "<BR>"
        Else
          ' A line that starts with any other character ends the open item, which closes the list
          ' run.
          If lim = True Then
            ' --- CHIUDO PRECEDENTE <LI> E ORA CHIUDO LA LINEA
            line = "</LI>" & line & "<BR>"
            lim = False
          Else
            ' --- CHIUDO LA LINEA
            line = line & "<BR>"
          End If
          lim = False
        End If

        ' vedo se e' bold
        Dim Pos1 = InStr(1, line, """", CompareMethod.Text)
        ' The bold pass runs after the list markup, so the <BR> and <LI> tags are already in the
        ' line while quotes are searched.
        bold = False

        ' Each pass replaces the first remaining quote and searches again from the start. The loop
        ' ends when the line has no quotes left.
        While Pos1 > 0
          If bold Then
            line = Left(line, Pos1 - 1) & "</B>" & Mid(line, Pos1 + 1)
            bold = False
          Else
            ' A closing quote is looked for after the opening one, and the text between them is
            ' upper-cased and wrapped. For example, Click "apply" now becomes Click <B>APPLY</B>
            ' now.
            Dim Pos2 = InStr(Pos1 + 1, line, """", CompareMethod.Text)
            If Pos2 > 0 Then
              line = Left(line, Pos1 - 1) & "<B>" & UCase(Mid(line, Pos1 + 1, Pos2 - Pos1 - 1)) & "</B>" & Mid(line, Pos2 + 1)
              bold = False
            Else
              ' A quote with no partner becomes an opening <B> and the rest of the line stays as
              ' it is. By then no quotes remain, so the line ends with bold still open.
              line = Left(line, Pos1 - 1) & "<B>" & Mid(line, Pos1 + 1)
              bold = True
            End If
          End If
          ' The search restarts at position 1, because the earlier replacements have changed the
          ' line's length.
          Pos1 = InStr(1, line, """", CompareMethod.Text)
        End While

        ' --- SCRIVE RIGA FINALE
        sw.WriteLine(line)

      End If

    End While

    ' Both files are closed only after the whole .txt has been copied.
    sr.Close()

    sw.Close()
    Ret = True   ' TEMP MENU

    HelpMakeFromTxtWrite = Ret

  End Function
#End Region

#End Region

#Region "HELP WRITE"

#Region "HELPWRITEFROMSTRING"
  ''' <summary>
  ''' Appends Stringa to HelpFile with a blank line before and after it. Each call opens the file in
  ''' append mode and closes it again, so calls can be interleaved freely with the other helpers.
  ''' The cost is one file open per line written. Always returns True.
  ''' </summary>
  Friend Function HelpWriteFromString( _
             ByVal HelpFile As String, _
             ByVal Stringa As String _
                           ) As Boolean

    ' TEMP MENU
    Dim Ret As Boolean = False

    ' Append = True creates the file if it does not exist, so the first call after the delete in
    ' HelpMakeFromTxt starts a fresh file.
    Dim sw As New StreamWriter(HelpFile, True)

    ' SCRIVE LINEA
    sw.WriteLine("")
    ' The string is written unchanged: callers supply complete HTML, quotes and tags included.
    sw.WriteLine(Stringa)

    sw.WriteLine("")

    sw.Close()

    Ret = True   ' TEMP MENU

    HelpWriteFromString = Ret

  End Function
#End Region

#Region "HELPWRITEINTRO"
  ''' <summary>
  ''' Appends the opening block of the main page: a shaded table with the application name, its
  ''' version and its description, followed by a centered picture.
  ''' </summary>
  Friend Function HelpWriteIntro( _
        ByVal HelpFile As String, _
        ByVal BaseFontSizeTitolo As Long, _
        ByVal BaseFontSizeTesto As Long _
                               ) As Boolean

    ' TEMP MENU
    Dim Ret As Boolean = False

    Dim sw As New StreamWriter(HelpFile, True)

    ' --- SCRIVE PARTE INTRODUTTIVA
    sw.WriteLine("")

    sw.WriteLine("<TABLE WIDTH=""100%"" border=""1"" cellspacing=""0"" style=""border-color: #000000;background-color: #eeeeee"">")
    sw.WriteLine("  <TR>")
    sw.WriteLine("    <TD VALIGN=""middle"">")
    ' The index's first link points to HelpGeoVIS.htm#IntroducingGeoVIS, so this anchor name must
    ' not change on its own.
    sw.WriteLine("      <a name=""IntroducingGeoVIS"">")
    sw.WriteLine("        <font face=""Verdana"" color=""#333333"" size = """ & BaseFontSizeTitolo + 1 & """>")
    sw.WriteLine("          <b>INTRODUCING " & Settings.AppName & "</b><br>")
    sw.WriteLine("        </font>")
    sw.WriteLine("")

    sw.WriteLine("        <font face=""Verdana"" color=""#000000"" size = """ & BaseFontSizeTesto & """>")
    ' The version is shown as Major.Minor.Revision. The Build number is not included.
    sw.WriteLine("          <i>(current version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & ")</i><br>")
    sw.WriteLine("          &nbsp;<br>")
    sw.WriteLine("          " & Settings.AppDescription & "<br>")
    sw.WriteLine("          &nbsp;<br>")
    sw.WriteLine("        </font>")

    sw.WriteLine("      </a>")
    sw.WriteLine("    </TD>")
    sw.WriteLine("  </TR>")
    sw.WriteLine("</TABLE>")
    sw.WriteLine("")

    sw.WriteLine("&nbsp;<br>")

    sw.WriteLine("<center>")
    ' The picture is referenced by a relative name, so it has to sit in the help folder as AppName
    ' followed by "shadow.gif".
    sw.WriteLine("<img src=""" & Settings.AppName & "shadow.gif" & """><br>")
    sw.WriteLine("</center>")

    sw.Close()

    Ret = True   ' TEMP MENU

    HelpWriteIntro = Ret

  End Function
#End Region

#Region "HELPWRITEHEAD1"
  ''' <summary>
  ''' Appends the shaded header that introduces the action-list section. HelpMakeFromTxt calls it
  ''' after the intro and before the fifteen lists.
  ''' </summary>
  Friend Function HelpWriteHead1( _
          ByVal HelpFile As String, _
          ByVal BaseFontSizeTitolo As Long, _
          ByVal BaseFontSizeTesto As Long _
                                ) As Boolean

    ' TEMP MENU
    Dim Ret As Boolean = False

    Dim sw As New StreamWriter(HelpFile, True)

    ' --- SCRIVE LINEA DI INTESTAZIONE 1 (ACTION TREE)
    sw.WriteLine("")
    sw.WriteLine("&nbsp;<br>")
    sw.WriteLine("")

    sw.WriteLine("<TABLE WIDTH=""100%"" border=""1"" cellspacing=""0"" style=""border-color: #000000;background-color: #eeeeee"">")
    sw.WriteLine("  <TR>")
    sw.WriteLine("    <TD VALIGN=""middle"">")
    ' The anchor name "ActionsTreeTools" differs from the "ActionsTree" anchor written in the
    ' index page.
    sw.WriteLine("      <a name=""ActionsTreeTools"">")
    sw.WriteLine("        <font face=""Verdana"" color=""#333333"" size = """ & BaseFontSizeTitolo + 1 & """>")
    sw.WriteLine("          <b>ACTIONS TREE TOOLS</b><br>")
    sw.WriteLine("        </font>")
    sw.WriteLine("        <font face=""Verdana"" color=""#000000"" size = """ & BaseFontSizeTesto & """>")
    sw.WriteLine("          &nbsp;<br>")
    sw.WriteLine("          This section groups all tools of " & Settings.AppName & " appliction embedded in Actions Tree.")
    sw.WriteLine("        </font>")
    sw.WriteLine("      </a>")
    sw.WriteLine("    </TD>")
    sw.WriteLine("  </TR>")
    sw.WriteLine("</TABLE>")
    sw.WriteLine("")

    sw.Close()

    Ret = True   ' TEMP MENU

    HelpWriteHead1 = Ret

  End Function
#End Region

#Region "HELPWRITEHEAD2"
  ''' <summary>
  ''' Appends a shaded header for an action-list section limited to MAP tools. It has the same
  ''' layout as the other headers.
  ''' </summary>
  Friend Function HelpWriteHead2( _
          ByVal HelpFile As String, _
          ByVal BaseFontSizeTitolo As Long, _
          ByVal BaseFontSizeTesto As Long _
                                ) As Boolean

    ' TEMP MENU
    Dim Ret As Boolean = False

    Dim sw As New StreamWriter(HelpFile, True)

    ' --- SCRIVE LINEA DI INTESTAZIONE 2      
    sw.WriteLine("")
    sw.WriteLine("&nbsp;<br>")
    sw.WriteLine("")

    sw.WriteLine("<TABLE WIDTH=""100%"" border=""1"" cellspacing=""0"" style=""border-color: #000000;background-color: #eeeeee"">")
    sw.WriteLine("  <TR>")
    sw.WriteLine("    <TD VALIGN=""middle"">")
    ' This block uses the anchor name "MenuItems", the same name HelpWriteHead3 writes.
    sw.WriteLine("      <a name=""MenuItems"">")
    sw.WriteLine("        <font face=""Verdana"" color=""#333333"" size = """ & BaseFontSizeTitolo + 1 & """>")
    sw.WriteLine("          <b>ACTIONS TREE TOOLS (MAP specific)</b><br>")
    sw.WriteLine("        </font>")
    sw.WriteLine("        <font face=""Verdana"" color=""#000000"" size = """ & BaseFontSizeTesto & """>")
    sw.WriteLine("          &nbsp;<br>")
    sw.WriteLine("          This section groups all specific tools of MAP appliction embedded in Actions Tree.")
    sw.WriteLine("        </font>")
    sw.WriteLine("      </a>")
    sw.WriteLine("    </TD>")
    sw.WriteLine("  </TR>")
    sw.WriteLine("</TABLE>")
    sw.WriteLine("")

    sw.Close()

    Ret = True   ' TEMP MENU

    HelpWriteHead2 = Ret

  End Function
#End Region

#Region "HELPWRITEHEAD3"
  ''' <summary>
  ''' Appends the shaded header that opens the menu section of the main page. It is called after the
  ''' last action list and before the menu loop.
  ''' </summary>
  Friend Function HelpWriteHead3( _
          ByVal HelpFile As String, _
          ByVal BaseFontSizeTitolo As Long, _
          ByVal BaseFontSizeTesto As Long _
                                ) As Boolean

    ' TEMP MENU
    Dim Ret As Boolean = False

    Dim sw As New StreamWriter(HelpFile, True)

    ' --- SCRIVE LINEA DI INTESTAZIONE 3      
    sw.WriteLine("")
    sw.WriteLine("&nbsp;<br>")
    sw.WriteLine("")

    sw.WriteLine("<TABLE WIDTH=""100%"" border=""1"" cellspacing=""0"" style=""border-color: #000000;background-color: #eeeeee"">")
    sw.WriteLine("  <TR>")
    sw.WriteLine("    <TD VALIGN=""middle"">")
    ' A link to #MenuItems resolves to the first element with that name in the page.
    sw.WriteLine("      <a name=""MenuItems"">")
    sw.WriteLine("        <font face=""Verdana"" color=""#333333"" size = """ & BaseFontSizeTitolo + 1 & """>")
    sw.WriteLine("          <b>MENU ITEMS</b><br>")
    sw.WriteLine("        </font>")
    sw.WriteLine("        <font face=""Verdana"" color=""#000000"" size = """ & BaseFontSizeTesto & """>")
    sw.WriteLine("          &nbsp;<br>")
    sw.WriteLine("          This section lists all menu items.")
    sw.WriteLine("        </font>")
    sw.WriteLine("      </a>")
    sw.WriteLine("    </TD>")
    sw.WriteLine("  </TR>")
    sw.WriteLine("</TABLE>")
    sw.WriteLine("")

    sw.Close()

    Ret = True   ' TEMP MENU

    HelpWriteHead3 = Ret

  End Function
#End Region

#Region "HELPWRITESHORTCUTS"
  ''' <summary>
  ''' Appends the shortcut section to the main page: a shaded header, then a borderless two-column
  ''' table with one row for each menu command that has a shortcut. The row shows the key
  ''' combination and the item text. Each top-level menu gets a bold heading row, but only once it
  ''' has at least one listed command. A command is listed only if its shortcut is not "None" and
  ''' its FuncsAll title does not start with "LOPRpreviousProject".
  ''' </summary>
  Friend Function HelpWriteShortcut( _
        ByVal HelpFile As String, _
        ByVal BaseFontSizeTitolo As Long, _
        ByVal BaseFontSizeTesto As Long _
                                   ) As Boolean
    ' TEMP MENU
    Dim Ret As Boolean = False

    ' This writer stays open for the whole table. That is safe because nothing in the method calls
    ' the other helpers while it is open.
    Dim sw As New StreamWriter(HelpFile, True)

    Dim descrOpzione As String
    Dim tondi As Boolean  ' serve a dare differenti tondini a sottomenu e a comandi
    Dim Funz As String
    Dim Splitta() As Object

    ' SCRIVE LINEA INIZIALE
    sw.WriteLine("")
    sw.WriteLine("&nbsp;<br>")
    sw.WriteLine("")

    sw.WriteLine("<TABLE WIDTH=""100%"" border=""1"" cellspacing=""0"" style=""border-color: #000000;background-color: #eeeeee"">")
    sw.WriteLine("  <TR>")
    sw.WriteLine("    <TD VALIGN=""middle"">")
    sw.WriteLine("      <a name=""Shortcuts"">")
    sw.WriteLine("        <font face=""Verdana"" color=""#333333"" size = """ & BaseFontSizeTitolo + 1 & """>")
    sw.WriteLine("          <b>SHORTCUTS</b><br>")
    sw.WriteLine("        </font>")
    sw.WriteLine("        <font face=""Verdana"" color=""#000000"" size = """ & BaseFontSizeTesto & """>")
    sw.WriteLine("          &nbsp;<br>")
    sw.WriteLine("          This section lists shortcuts to all most used tools.")
    sw.WriteLine("        </font>")
    sw.WriteLine("      </a>")
    sw.WriteLine("    </TD>")
    sw.WriteLine("  </TR>")
    sw.WriteLine("</TABLE>")
    sw.WriteLine("")

    sw.WriteLine("&nbsp;<br>")
    sw.WriteLine("")

    ' All rows go into a single table, which is closed after every menu has been walked.
    sw.WriteLine("<TABLE WIDTH=""100%"" border=""0"">")

    Dim MenuP As System.Windows.Forms.ToolStripMenuItem
    Dim MenuS As Object
    Dim MenuT As Object
    Dim PrimoRivoFinale As Boolean
    Dim CheMenu As String
    Dim CheComandoLivXXX As String
    Dim strScorcia As String
    ' The same three-level walk as in HelpMakeFromTxt, but only items with a shortcut produce
    ' output.
    For Each MenuP In MainForm.MenuStripMain.Items
      CheMenu = MenuP.Text
      ' PrimoRivoFinale is reset for each top menu, so the heading row is written lazily, just
      ' before that menu's first listed command.
      PrimoRivoFinale = True
      If TypeOf (MenuP) Is ToolStripItem Then
        For Each MenuS In MenuP.DropDownItems
          If TypeOf (MenuS) Is ToolStripItem And TypeOf (MenuS) IsNot ToolStripSeparator Then
            If MenuS.DropDownItems.Count > 0 Then
              CheComandoLivXXX = MenuS.Text
              ' tondi is set when a submenu starts and cleared again when a heading or a row is
              ' written. It does not change the output.
              tondi = True
              For Each MenuT In MenuS.DropDownItems
                If TypeOf (MenuT) Is ToolStripItem And TypeOf (MenuT) IsNot ToolStripSeparator Then
                  If MenuT.DropDownItems.Count > 0 Then
                    MsgBox("ANCORA UN LIVELLO")
                  ElseIf TypeOf (MenuT) Is ToolStripItem And TypeOf (MenuT) IsNot ToolStripSeparator Then
                    Funz = MenuT.Name
                    ' The item's ToString output is cleaned and used as the description column.
                    descrOpzione = Replace(Replace(MenuT.ToString, "&", ""), "©", "(C)")

                    strScorcia = Trim(MenuT.shortcutkeys.ToString)
                    ' Here the shortcut column holds only the key combination, without the item
                    ' text, unlike the entry titles in HelpMakeFromTxt.
                    If strScorcia <> "None" Then
                      ' --- TROVATO CODICE ASCII DELLO SHORTCUTKEY 
                      Splitta = Split(MenuT.shortcutkeys.ToString, ",")
                      ' The same reversal is applied as elsewhere. "F5" gives "F5", "S, Control"
                      ' gives "CONTROL+S", and "S, Shift, Control" gives "CONTROL+SHIFT+S" through
                      ' the five-element array below.
                      If Splitta.Length = 1 Then
                        strScorcia = Trim(UCase(Splitta(0)))
                      ElseIf Splitta.Length = 2 Then
                        strScorcia = Trim(UCase(Splitta(1))) & "+" & Trim(UCase(Splitta(0)))
                      ElseIf Splitta.Length = 3 Then
                        Dim StrArrCancella(4) As String
                        StrArrCancella(0) = Trim(UCase(Splitta(2)))
                        StrArrCancella(1) = "+"
                        StrArrCancella(2) = Trim(UCase(Splitta(1)))
                        StrArrCancella(3) = "+"
                        StrArrCancella(4) = Trim(UCase(Splitta(0)))
                        strScorcia = StrArrCancella(0) + StrArrCancella(1) + StrArrCancella(2) + StrArrCancella(3) + StrArrCancella(4)
                      End If

                      ' --- CHECK CHE SIA PREVISTO IL COMANDO PER QUEL MENU'
                      '     altrimenti da fastidio
                      If Mid(FuncsAll(Funz).titolo, 1, 19) <> "LOPRpreviousProject" Then
                        ' The heading row is a blank spacer row followed by the bold, upper-cased
                        ' menu name, both spanning the two columns.
                        If PrimoRivoFinale = True Then
                          ' --- QUI NON DEVONO NASCERE IN AUTOMATICO
                          '     I PRIMI 2 RIVOLI PER SPEZZARE LE RIGHE
                          sw.WriteLine("")
                          sw.WriteLine("  <TR>")
                          sw.WriteLine("    <TD COLSPAN=""2"">")
                          sw.WriteLine("      &nbsp;")
                          sw.WriteLine("    </TD>")
                          sw.WriteLine("  </TR>")
                          sw.WriteLine("  <TR>")
                          sw.WriteLine("    <TD COLSPAN=""2"" ALIGN=""left"">")
                          sw.WriteLine("      <b>" & UCase(Replace(Replace(CheMenu, "&", ""), "©", "(C)")) & "</b>")
                          sw.WriteLine("    </TD>")
                          sw.WriteLine("  </TR>")
                          PrimoRivoFinale = False
                          tondi = False
                        End If

                        If tondi = True Then
                          tondi = False
                        End If

                        ' --- RIGA VUOTA PRIMA DEL PRIMO RIGO
                        sw.WriteLine("")
                        sw.WriteLine("  <TR>")
                        ' Commands inside submenus get a 30% key column.
                        sw.WriteLine("    <TD WIDTH=""30%"" VALIGN=""middle"">")
                        sw.WriteLine("      <font face=""Verdana"" color=""#000000"" size = """ & BaseFontSizeTesto + 1 & """>")
                        sw.WriteLine("        <LI>" & strScorcia & "</LI>")
                        sw.WriteLine("      </font>")
                        sw.WriteLine("    </TD>")
                        sw.WriteLine("    <TD VALIGN=""left"">")
                        sw.WriteLine("      <font face=""Verdana"" color=""#000000"" size = """ & BaseFontSizeTesto + 1 & """>")
                        sw.WriteLine("        " & descrOpzione)
                        sw.WriteLine("      </font>")
                        sw.WriteLine("    </TD>")
                        sw.WriteLine("  </TR>")
                      End If
                    End If
                  End If
                End If
              Next
            Else
              ' This branch handles commands placed directly in a top-level menu.
              If TypeOf (MenuS) Is ToolStripItem And TypeOf (MenuS) IsNot ToolStripSeparator Then
                Funz = MenuS.Name
                descrOpzione = Replace(Replace(MenuS.ToString, "&", ""), "©", "(C)")

                strScorcia = Trim(MenuS.shortcutkeys.ToString)
                If strScorcia <> "None" Then
                  ' --- TROVATO CODICE ASCII DELLO SHORTCUTKEY 
                  Splitta = Split(MenuS.shortcutkeys.ToString, ",")
                  If Splitta.Length = 1 Then
                    strScorcia = Trim(UCase(Splitta(0)))
                  ElseIf Splitta.Length = 2 Then
                    strScorcia = Trim(UCase(Splitta(1))) & "+" & Trim(UCase(Splitta(0)))
                  ElseIf Splitta.Length = 3 Then
                    Dim StrArrCancella(4) As String
                    StrArrCancella(0) = Trim(UCase(Splitta(2)))
                    StrArrCancella(1) = "+"
                    StrArrCancella(2) = Trim(UCase(Splitta(1)))
                    StrArrCancella(3) = "+"
                    StrArrCancella(4) = Trim(UCase(Splitta(0)))
                    strScorcia = StrArrCancella(0) + StrArrCancella(1) + StrArrCancella(2) + StrArrCancella(3) + StrArrCancella(4)
                  End If

                  ' --- CHECK CHE SIA PREVISTO IL COMANDO PER QUEL MENU'
                  '     altrimenti da fastidio
                  If Mid(FuncsAll(Funz).titolo, 1, 19) <> "LOPRpreviousProject" Then
                    If PrimoRivoFinale = True Then
                      ' --- QUI NON DEVONO NASCERE IN AUTOMATICO
                      '     I PRIMI 2 RIVOLI PER SPEZZARE LE RIGHE
                      sw.WriteLine("")
                      sw.WriteLine("  <TR>")
                      sw.WriteLine("    <TD COLSPAN=""2"">")
                      sw.WriteLine("      &nbsp;")
                      sw.WriteLine("    </TD>")
                      sw.WriteLine("  </TR>")
                      sw.WriteLine("  <TR>")
                      sw.WriteLine("    <TD COLSPAN=""2"" ALIGN=""left"">")
                      sw.WriteLine("      <b>" & UCase(Replace(Replace(CheMenu, "&", ""), "©", "(C)")) & "</b>")
                      sw.WriteLine("    </TD>")
                      sw.WriteLine("  </TR>")
                      PrimoRivoFinale = False
                    End If

                    ' --- RIGA VUOTA PRIMA DEL PRIMO RIGO
                    sw.WriteLine("")
                    sw.WriteLine("  <TR>")
                    ' Direct commands get a 20% key column, narrower than the 30% used for submenu
                    ' commands.
                    sw.WriteLine("    <TD WIDTH=""20%"" VALIGN=""middle"">")
                    sw.WriteLine("      <font face=""Verdana"" color=""#000000"" size = """ & BaseFontSizeTesto + 1 & """>")
                    sw.WriteLine("        <LI>" & strScorcia & "</LI>")
                    sw.WriteLine("      </font>")
                    sw.WriteLine("    </TD>")
                    sw.WriteLine("    <TD VALIGN=""left"">")
                    sw.WriteLine("      <font face=""Verdana"" color=""#000000"" size = """ & BaseFontSizeTesto + 1 & """>")
                    sw.WriteLine("        " & descrOpzione)
                    sw.WriteLine("      </font>")
                    sw.WriteLine("    </TD>")
                    sw.WriteLine("  </TR>")
                  End If
                End If
              End If
            End If
          End If
        Next
      End If
    Next

    ' The table is closed after the last menu. Even when no command qualifies, the header and an
    ' empty table are still written.
    sw.WriteLine("</TABLE>")

    sw.Close()

    Ret = True   ' TEMP MENU

    HelpWriteShortcut = Ret

  End Function
#End Region

#Region "HELPWRITEINDEX"
  ''' <summary>
  ''' Writes Index.htm, the navigation page. Links with target "textdoc" jump to anchors in
  ''' HelpGeoVIS.htm: IntroducingGeoVIS, each action item's ImageKey, "Menu" &amp; Name for
  ''' commands, and Shortcuts. Links with target "_self" jump to group anchors inside this page. The
  ''' first part is written through one StreamWriter, which must be closed before the per-list
  ''' helpers run, because from then on everything goes through HelpWriteFromString, which opens the
  ''' same file itself. Always returns True.
  ''' </summary>
  Friend Function HelpWriteIndex( _
         ByVal HelpFile As String _
                                ) As Boolean

    ' TEMP MENU
    Dim Ret As Boolean = False

    ' The file was deleted just before this call, so the DOCTYPE is the first thing the file
    ' contains.
    Dim sw As New StreamWriter(HelpFile, True)

    ' SCRIVE PARTE INTRODUTTIVA
    sw.WriteLine("<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">")
    ' The body's link colours are all set to black, so visited and unvisited links look the same.
    sw.WriteLine("<html>")
    sw.WriteLine("")
    sw.WriteLine("<head>")
    sw.WriteLine("<title>GeoVIS Index</title>")
    sw.WriteLine("</head>")
    sw.WriteLine("")
    sw.WriteLine("<body alink=""Black"" vlink=""Black"" link=""Black"">")
    sw.WriteLine("")
    sw.WriteLine("<a name=""Introduction""></a>")
    sw.WriteLine("")
    sw.WriteLine("<font face=""Verdana"" size = ""2"" color=""#003366"">")
    sw.WriteLine("<b>INTRODUCTION</b><br>")
    sw.WriteLine("</font>")
    sw.WriteLine("")
    sw.WriteLine("<font face=""Verdana"" size = ""1"" color=""#003366"">")
    sw.WriteLine("&nbsp;<br>")
    sw.WriteLine("</font>")
    sw.WriteLine("")
    ' This link lands on the anchor that HelpWriteIntro writes.
    sw.WriteLine("<a href=""HelpGeoVIS.htm#IntroducingGeoVIS"" target=""textdoc"">")
    sw.WriteLine("<font face=""Verdana"" size = ""1"" color=""#003366"">")
    sw.WriteLine("<b>" & Settings.AppName & "</b><br>")
    sw.WriteLine("</font>")
    sw.WriteLine("</a>")
    sw.WriteLine("")
    sw.WriteLine("&nbsp;<br>")
    sw.WriteLine("")


    ' --- SCRIVE LINEA DI INTESTAZIONE 1 (ACTION TREE)
    sw.WriteLine("<a name=""ActionsTree""></a>")
    sw.WriteLine("")
    sw.WriteLine("<font face=""Verdana"" size = ""2"" color=""#003366"">")
    sw.WriteLine("<b>ACTIONS TREE TOOLS</b><br>")
    sw.WriteLine("</font>")
    sw.WriteLine("<font face=""Verdana"" size = ""1"" color=""#003366"">")
    sw.WriteLine("It groups following sets of tools:<br>")
    sw.WriteLine("&nbsp;<br>")
    sw.WriteLine("</font>")
    sw.WriteLine("")

    ' SCRIVE L'INDICE DEI TOOLS DELL'ALBERO
    If MainForm.ActionList1.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle1.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle1.Text & "</b><br></font></a>")
    ' Each of the fifteen lists gets a link only if it has items. The link target is the list
    ' title, matching the anchor that HelpWriteIndex_ActionItems writes further down this page.
    If MainForm.ActionList2.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle2.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle2.Text & "</b><br></font></a>")
    If MainForm.ActionList3.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle3.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle3.Text & "</b><br></font></a>")
    If MainForm.ActionList4.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle4.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle4.Text & "</b><br></font></a>")
    If MainForm.ActionList5.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle5.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle5.Text & "</b><br></font></a>")
    If MainForm.ActionList6.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle6.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle6.Text & "</b><br></font></a>")
    If MainForm.ActionList7.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle7.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle7.Text & "</b><br></font></a>")
    If MainForm.ActionList8.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle8.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle8.Text & "</b><br></font></a>")
    If MainForm.ActionList9.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle9.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle9.Text & "</b><br></font></a>")
    If MainForm.ActionList10.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle10.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle10.Text & "</b><br></font></a>")
    If MainForm.ActionList11.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle11.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle11.Text & "</b><br></font></a>")
    If MainForm.ActionList12.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle12.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle12.Text & "</b><br></font></a>")
    If MainForm.ActionList13.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle13.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle13.Text & "</b><br></font></a>")
    If MainForm.ActionList14.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle14.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle14.Text & "</b><br></font></a>")
    If MainForm.ActionList15.Items.Count > 0 Then sw.WriteLine("<a href=""#" & MainForm.ActionTitle15.Text & """ target=""_self""><font face=""Verdana"" size = ""1"" color=""#003366""><b>" & MainForm.ActionTitle15.Text & "</b><br></font></a>")

    ' This writer is closed here because the calls below open Index.htm again through their own
    ' writers. A second write handle on a file that is still open would clash with this one.
    sw.Close()

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 1°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList1, MainForm.ActionTitle1.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 2°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList2, MainForm.ActionTitle2.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 3°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList3, MainForm.ActionTitle3.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 4°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList4, MainForm.ActionTitle4.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 5°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList5, MainForm.ActionTitle5.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 6°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList6, MainForm.ActionTitle6.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 7°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList7, MainForm.ActionTitle7.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 8°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList8, MainForm.ActionTitle8.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 9°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList9, MainForm.ActionTitle9.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 10°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList10, MainForm.ActionTitle10.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 11°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList11, MainForm.ActionTitle11.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 12°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList12, MainForm.ActionTitle12.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 13°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList13, MainForm.ActionTitle13.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 14°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList14, MainForm.ActionTitle14.Text)

    ' INDICE DELL'ALBERO DELLE AZIONI (GEO-VIS-TOOLS) 15°
    Call HelpWriteIndex_ActionItems(HelpFile, MainForm.ActionList15, MainForm.ActionTitle15.Text)

    ' From here on, every line is appended through HelpWriteFromString, one file open per line.
    Call HelpWriteFromString(HelpFile, "")
    Call HelpWriteFromString(HelpFile, "&nbsp;<br>")
    Call HelpWriteFromString(HelpFile, "")

    ' This anchor marks the start of the menu part of the index.
    Call HelpWriteFromString(HelpFile, "<a name=""MenuItem""></a>")
    Call HelpWriteFromString(HelpFile, "")
    Call HelpWriteFromString(HelpFile, "<font face=""Verdana"" size = ""2"" color=""#003366"">")
    Call HelpWriteFromString(HelpFile, "<b>MENU ITEMS</b><br>")
    Call HelpWriteFromString(HelpFile, "</font>")
    Call HelpWriteFromString(HelpFile, "<font face=""Verdana"" size = ""1"" color=""#003366"">")
    Call HelpWriteFromString(HelpFile, "The list of all menu items is:<br>")
    Call HelpWriteFromString(HelpFile, "&nbsp;<br>")
    Call HelpWriteFromString(HelpFile, "</font>")
    Call HelpWriteFromString(HelpFile, "")

    Dim MenuP As System.Windows.Forms.ToolStripMenuItem
    Dim MenuS As Object
    Dim MenuT As Object
    Dim Titolo As String
    Dim Funz As String
    Dim CompletaOpzione As Boolean
    ' This first pass writes the list of top-level menus, each linking to a "Menu" & title anchor
    ' in this page. The walk uses the form's MainMenuStrip property, while the pass below uses
    ' MenuStripMain.
    For Each MenuP In MainForm.MainMenuStrip.Items
      Titolo = Replace(Replace(MenuP.Text, "&", ""), "©", "(C)")
      ' A menu whose cleaned text equals "debug" in any case gets no link in this list.
      If Titolo <> "debug" Then
        Call HelpWriteFromString(HelpFile, " <a href=""#Menu" & Titolo & """ target=""_self"">")
        Call HelpWriteFromString(HelpFile, "   <font face=""Verdana"" size = ""1"" color=""#003366"">")
        Call HelpWriteFromString(HelpFile, "      <b>" & Titolo & "</b><br>")
        Call HelpWriteFromString(HelpFile, "    </font>")
        Call HelpWriteFromString(HelpFile, "  </a>")
      End If
    Next

    ' This second pass writes the per-menu blocks. It skips the item named Menu_Debug, as
    ' HelpMakeFromTxt does, so links exist only for sections that were written.
    For Each MenuP In MainForm.MenuStripMain.Items
      ' --- NON SCRIVO I COMANDI IN Menu_Debug 
      '     (...and yet nobody knows how to MAKE IT NICE) 
      If MenuP.Name <> "Menu_Debug" Then
        Titolo = Replace(Replace(MenuP.Text, "&", ""), "©", "(C)")
        Call HelpWriteFromString(HelpFile, "  &nbsp;<br>")
        ' This is the anchor that the first-pass links point to, built from the same cleaned
        ' title.
        Call HelpWriteFromString(HelpFile, "  <a name=""Menu" & Titolo & """></a>")
        Call HelpWriteFromString(HelpFile, "  <font face=""Verdana"" color=""#ff6600"" size = ""1"">")
        Call HelpWriteFromString(HelpFile, "    <b>" & UCase(Titolo) & "</b><br>")
        Call HelpWriteFromString(HelpFile, "  </font>")

        If TypeOf (MenuP) Is ToolStripItem Then
          For Each MenuS In MenuP.DropDownItems
            If TypeOf (MenuS) Is ToolStripItem And TypeOf (MenuS) IsNot ToolStripSeparator Then
              If MenuS.DropDownItems.Count > 0 Then
                Titolo = Replace(Replace(MenuS.Text, "&", ""), "©", "(C)")
                ' One spacer image goes before a submenu name, and two go before each command
                ' inside it. That gives direct commands one level of indent and sub-submenu
                ' commands two.
                Call HelpWriteFromString(HelpFile, "  <font face=""Arial"" size = ""1""><img src=""null.gif"">")
                Call HelpWriteFromString(HelpFile, "    <i>" & UCase(Titolo) & "</i><br>")
                Call HelpWriteFromString(HelpFile, "  </font>")

                For Each MenuT In MenuS.DropDownItems
                  If TypeOf (MenuT) Is ToolStripItem And TypeOf (MenuT) IsNot ToolStripSeparator Then
                    If MenuT.DropDownItems.Count > 0 Then
                      MsgBox("ANCORA UN LIVELLO")
                    ElseIf TypeOf (MenuT) Is ToolStripItem And TypeOf (MenuT) IsNot ToolStripSeparator Then
                      Funz = MenuT.Name
                      Titolo = Replace(Replace(MenuT.Text, "&", ""), "©", "(C)")

                      If Funz <> String.Empty And Titolo <> String.Empty Then
                        ' --- CHECK CHE SIA PREVISTO IL COMANDO PER QUEL MENU'
                        '     altrimenti da fastidio
                        CompletaOpzione = (Mid(FuncsAll(Funz).titolo, 1, 19) <> "LOPRpreviousProject")
                        ' Besides the LOPRpreviousProject title check, commands whose Name starts
                        ' with DEBUG, or equals APPLGeoVIStools or APPLMAPtools, are left out.
                        ' These are the same names HelpMakeFromTxtWrite drops from the main page.
                        CompletaOpzione = CompletaOpzione And (Left(Funz, 5) <> "DEBUG")
                        CompletaOpzione = CompletaOpzione And (Funz <> "APPLGeoVIStools")
                        CompletaOpzione = CompletaOpzione And (Funz <> "APPLMAPtools")
                        If CompletaOpzione = True Then
                          Call HelpWriteFromString(HelpFile, "<font face=""Arial"" size = ""1""><img src=""null.gif""><img src=""null.gif"">")
                          ' This link targets the "Menu" & Name anchor that HelpMakeFromTxtWrite
                          ' writes for the entry.
                          Call HelpWriteFromString(HelpFile, "<a href=""HelpGeoVIS.htm#Menu" & Funz & """ target=""textdoc"">" & Titolo & "</a><br>")
                          Call HelpWriteFromString(HelpFile, "</font>")
                        End If
                      End If
                    End If
                  End If
                Next
              Else
                If TypeOf (MenuS) Is ToolStripItem And TypeOf (MenuS) IsNot ToolStripSeparator Then
                  Funz = MenuS.Name
                  Titolo = Replace(Replace(MenuS.Text, "&", ""), "©", "(C)")

                  If Funz <> String.Empty And Titolo <> String.Empty Then
                    ' --- CHECK CHE SIA PREVISTO IL COMANDO PER QUEL MENU'
                    '     altrimenti da fastidio
                    CompletaOpzione = (Mid(FuncsAll(Funz).titolo, 1, 19) <> "LOPRpreviousProject")
                    CompletaOpzione = CompletaOpzione And (Left(Funz, 5) <> "DEBUG")
                    CompletaOpzione = CompletaOpzione And (Funz <> "APPLGeoVIStools")
                    CompletaOpzione = CompletaOpzione And (Funz <> "APPLMAPtools")
                    ' Direct commands go through the same filter. They get a single spacer image,
                    ' so they sit one indent level higher than sub-submenu commands.
                    If CompletaOpzione = True Then
                      Call HelpWriteFromString(HelpFile, "<font face=""Arial"" size = ""1""><img src=""null.gif"">")
                      Call HelpWriteFromString(HelpFile, "<a href=""HelpGeoVIS.htm#Menu" & Funz & """ target=""textdoc"">" & Titolo & "</a><br>")
                      Call HelpWriteFromString(HelpFile, "</font>")
                    End If
                  End If
                End If
              End If
            End If
          Next
        End If
      End If
    Next


    ' The shortcut and link groups are static text. Their only dynamic part is the main page's
    ' "Shortcuts" anchor, written by HelpWriteShortcut.
    Call HelpWriteFromString(HelpFile, "")
    Call HelpWriteFromString(HelpFile, "&nbsp;<br>")
    Call HelpWriteFromString(HelpFile, "")

    Call HelpWriteFromString(HelpFile, "<a name=""Shortcuts""></a>")
    Call HelpWriteFromString(HelpFile, "")
    Call HelpWriteFromString(HelpFile, "<font face=""Verdana"" size = ""2"" color=""#003366"">")
    Call HelpWriteFromString(HelpFile, "  <b>SHORTCUTS</b><br>")
    Call HelpWriteFromString(HelpFile, "</font>")
    Call HelpWriteFromString(HelpFile, "")
    Call HelpWriteFromString(HelpFile, "&nbsp;<br>")
    Call HelpWriteFromString(HelpFile, "")
    ' This lands on the shaded header written by HelpWriteShortcut.
    Call HelpWriteFromString(HelpFile, "<a href=""HelpGeoVIS.htm#Shortcuts"" target=""textdoc"">")
    Call HelpWriteFromString(HelpFile, "<font face=""Verdana"" size = ""1"" color=""#003366"">")
    Call HelpWriteFromString(HelpFile, "  <b>Shortcut to useful tools</b><br>")
    Call HelpWriteFromString(HelpFile, "</font>")
    Call HelpWriteFromString(HelpFile, "</a>")
    Call HelpWriteFromString(HelpFile, "")

    Call HelpWriteFromString(HelpFile, "&nbsp;<br>")
    Call HelpWriteFromString(HelpFile, "")

    ' This is a fixed list of external web sites, opened in the "textdoc" frame like the rest of
    ' the help content.
    Call HelpWriteFromString(HelpFile, "<a name=""Links""></a>")
    Call HelpWriteFromString(HelpFile, "")
    Call HelpWriteFromString(HelpFile, "<font face=""Verdana"" size = ""2"" color=""#003366"">")
    Call HelpWriteFromString(HelpFile, "  <b>LINKS</b><br>")
    Call HelpWriteFromString(HelpFile, "</font>")
    Call HelpWriteFromString(HelpFile, "")
    Call HelpWriteFromString(HelpFile, "&nbsp;<br>")
    Call HelpWriteFromString(HelpFile, "")
    Call HelpWriteFromString(HelpFile, "<a href=""http://www.geovis.example"" target=""textdoc"">")
    Call HelpWriteFromString(HelpFile, "<font face=""Verdana"" size = ""1"" color=""#003366"">")
    Call HelpWriteFromString(HelpFile, "  <b>GeoVIS WebSite</b><br>")
    Call HelpWriteFromString(HelpFile, "</font>")
    Call HelpWriteFromString(HelpFile, "</a>")
    Call HelpWriteFromString(HelpFile, "<a href=""http://www.unitas.example"" target=""textdoc"">")
    Call HelpWriteFromString(HelpFile, "<font face=""Verdana"" size = ""1"" color=""#003366"">")
    Call HelpWriteFromString(HelpFile, "  <b>UNITAS WebSite</b><br>")
    Call HelpWriteFromString(HelpFile, "</font>")
    Call HelpWriteFromString(HelpFile, "</a>")
    Call HelpWriteFromString(HelpFile, "<a href=""http://www.orbis.example"" target=""textdoc"">")
    Call HelpWriteFromString(HelpFile, "<font face=""Verdana"" size = ""1"" color=""#003366"">")
    Call HelpWriteFromString(HelpFile, "  <b>ORBIS WebSite</b><br>")
    Call HelpWriteFromString(HelpFile, "</font>")
    Call HelpWriteFromString(HelpFile, "</a>")
    Call HelpWriteFromString(HelpFile, "<a href=""http://www.kartos.example"" target=""textdoc"">")
    Call HelpWriteFromString(HelpFile, "<font face=""Verdana"" size = ""1"" color=""#003366"">")
    Call HelpWriteFromString(HelpFile, "  <b>KARTOS WebSite</b><br>")
    Call HelpWriteFromString(HelpFile, "</font>")
    Call HelpWriteFromString(HelpFile, "</a>")
    Call HelpWriteFromString(HelpFile, "<a href=""http://www.northwind.example"" target=""textdoc"">")
    Call HelpWriteFromString(HelpFile, "<font face=""Verdana"" size = ""1"" color=""#003366"">")
    Call HelpWriteFromString(HelpFile, "  <b>NORTHWIND WebSite</b><br>")
    Call HelpWriteFromString(HelpFile, "</font>")
    Call HelpWriteFromString(HelpFile, "</a>")

    ' The page ends after the link list. Nothing else is added to Index.htm after this.
    Ret = True   ' TEMP MENU

    HelpWriteIndex = Ret

  End Function
#End Region

#Region "HELPWRITEINDEX_ACTIONITEMS"
  ''' <summary>
  ''' Writes one action list's group in Index.htm. The group has an anchor named after the list
  ''' title, which the top-of-page links use, and one indented link per item to
  ''' HelpGeoVIS.htm#ImageKey. An empty list writes nothing, matching the Count test that decides
  ''' whether the top link exists.
  ''' </summary>
  Friend Sub HelpWriteIndex_ActionItems(ByVal HelpFile As String, ByRef ActionList As ListView, ByVal Titolo As String)

    Dim ListItem As ListViewItem
    Dim Contenuto As String
    Dim File As String

    If ActionList.Items.Count > 0 Then
      ' The anchor uses the raw title, exactly as the top link at the start of the index does, so
      ' the two match character for character.
      Call HelpWriteFromString(HelpFile, "&nbsp;<br><a name=""" & Titolo & """></a>")
      Call HelpWriteFromString(HelpFile, "<font face=""Verdana"" color=""#ff6600"" size = ""1""><b>" & UCase(Titolo) & "</b><br></font>")

      For Each ListItem In ActionList.Items
        File = ListItem.ImageKey
        Contenuto = Replace(Replace(ListItem.Text, "&", ""), "©", "(C)")
        Call HelpWriteFromString(HelpFile, "<font face=""Arial"" size = ""1""><img src=""null.gif"">")
        ' The link text is the cleaned item text, while the target is the raw ImageKey, the same
        ' key HelpMakeFromText_ActionItems uses as the entry's anchor.
        Call HelpWriteFromString(HelpFile, "<a href=""HelpGeoVIS.htm#" & File & """ target=""textdoc"">" & Contenuto & "</a><br>")
        Call HelpWriteFromString(HelpFile, "</font>")
      Next
    End If

  End Sub
#End Region

  ''' <summary>
  ''' Writes the separate banner page: a centered product title, a "User Guide" line, and a line
  ''' with a document date and the version. The date is asked from the user through an input box.
  ''' Each line is appended through HelpWriteFromString, so the file must have been deleted
  ''' beforehand for the page to start clean.
  ''' </summary>
  Public Sub HelpWriteBanner(ByVal HelpFile As String)

    Call HelpWriteFromString(HelpFile, "<html>")
    Call HelpWriteFromString(HelpFile, "<head>")
    Call HelpWriteFromString(HelpFile, "<title>GeoVIS Tools - Help Banner</title>")
    Call HelpWriteFromString(HelpFile, "</head>")
    Call HelpWriteFromString(HelpFile, "<body> <!-- <body bgcolor='#003366'> -->")

    Call HelpWriteFromString(HelpFile, "  <center>")
    Call HelpWriteFromString(HelpFile, "    <font face='Verdana' size='4' color='#ff6600'>")
    Call HelpWriteFromString(HelpFile, "      <b>MaD-CAT (ORBIS/SYLVA Tools)</b><br>")
    Call HelpWriteFromString(HelpFile, "    </font>")
    Call HelpWriteFromString(HelpFile, "    <font face='Verdana' size='5' color='#333333'> <!-- <font face='Verdana' size='5' color='#FFFFFF'> -->")
    Call HelpWriteFromString(HelpFile, "      <b>User Guide</b><br>")
    Call HelpWriteFromString(HelpFile, "    </font>")
    Call HelpWriteFromString(HelpFile, "    <font face='Verdana' size='2' color='#000000'> <!-- <font face='Verdana' size='2' color='#FFFFFF'> -->")

    ' The month name is always taken from en-US, so it comes out in English whatever the machine's
    ' culture is.
    Dim ci As New Globalization.CultureInfo("en-US")

    ' The suggested date has the form year, day and English month name, for example "YYYY, 5
    ' March".
    Dim Oggi As String = Year(Now) & ", " & DateAndTime.Day(Now) & " " & ci.DateTimeFormat.GetMonthName(Month(Now))

    ' The user can edit the suggested date. Cancel makes InputBox return an empty string, which
    ' leaves the date blank in the banner. The version uses Major.Minor.Revision, as in the intro.
    Call HelpWriteFromString(HelpFile, "      MApping Device & Change Analisys Tool (" & InputBox("Data del documento", , Oggi) & ", version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & ")")

    Call HelpWriteFromString(HelpFile, "    </font>")
    Call HelpWriteFromString(HelpFile, "  </center>")

    Call HelpWriteFromString(HelpFile, "</body>")
    Call HelpWriteFromString(HelpFile, "</html>")

  End Sub

#End Region

End Module
