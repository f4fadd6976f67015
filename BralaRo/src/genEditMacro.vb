' A macro editor form for plain-text .tnl files, with two reference trees of methods and requests
' loaded from an Access database beside the program. FileTNL holds the current file and
' TestoChanged marks unsaved edits. LoadFile, SaveFile and CloseFile share these two fields, and
' every close, load or new action passes through CloseFile so edits are offered for saving first.
' Double-clicking the text highlights the matching tree entries, and double-clicking a tree entry
' inserts its text at the caret. Run saves the file and hands its path to tShArc for execution.
Option Compare Text
Option Explicit On

Imports System.Data.OleDb

Public Class genEditMacro
    ' Variabili editazione testo
    Private TestoChanged As Boolean         ' Il testo ha subito modifiche
    ''' <summary>
    ''' Path of the open file. An empty value or Nothing means the text is untitled. SetMacroToLoad
    ''' fills it before the form loads, and LoadFile and SaveFile update it afterwards.
    ''' </summary>
    Private FileTNL As String               ' Nome del file TNL associato al testo
    Private SaveFileDialog As New SaveFileDialog
    Private OpenFileDialog As New OpenFileDialog
    ''' <summary>
    ''' Not created by this form. The caller must assign it before Run or Help is used, because both
    ''' send commands through TNLexecute.
    ''' </summary>
    Friend tShArc As AxTNXEDITORLib.AxTNxeditor

    ' Tipo di alberatura
    Private Enum FuncType
        ''' <summary>
        ''' Chooses which tree, table and name column InitTree fills.
        ''' </summary>
        Methods = 1
        Requests = 2
    End Enum

    ''' <summary>
    ''' SetMacroToLoad must be called before the form is shown, because this is where its stored
    ''' path gets loaded. Both trees are built before that happens.
    ''' </summary>
    Private Sub genEditMacro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Traduzione elementi
        btRun.Text = My.Resources.MacroRun
        btNew.Text = My.Resources.MacroNew
        btLoad.Text = My.Resources.MacroLoad
        btSave.Text = My.Resources.MacroSave
        btSaveAs.Text = My.Resources.MacroSaveAs
        btHelp.Text = My.Resources.MacroHelp
        txtMethods.Text = My.Resources.MacroMethods
        txtRequests.Text = My.Resources.MacroRequests

        ' Caricamento eventuali dati salvati
        InitTree(FuncType.Methods)
        InitTree(FuncType.Requests)

        ' IO.File.Exists returns False for Nothing or an empty string, so an untitled form only
        ' gets the plain title.
        If IO.File.Exists(FileTNL) Then
            LoadFile(FileTNL)

        Else
            Me.Text = My.Resources.MacroTitle

        End If

    End Sub

    Private Sub genEditMacro_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Finds the word around the caret, which runs up to a space, CR or LF on each side. It then
    ''' marks every tree entry whose Tag equals that word with an "M_" or "R_" prefix.
    ''' </summary>
    Private Sub rteTNL_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rteTNL.DoubleClick
        Dim TreeParent, TreeNode As TreeNode
        Dim TrovatoFunc As Boolean
        Dim StartFunc, EndFunc As Long
        Dim Func As String
        Dim i As Long

        ' Ricerca inizio funzione
        StartFunc = 1   ' Default
        ' SelectionStart is 0-based while Mid$ is 1-based, so index i = SelectionStart reads the
        ' character just before the caret. For example, with text "ab cd ef" and the caret after
        ' "c", SelectionStart is 4. Mid$ position 4 is "c" and position 3 is the space, so
        ' StartFunc becomes 4.
        For i = rteTNL.SelectionStart To 1 Step -1
            If ((Mid$(rteTNL.Text, CType(i, System.Int32), 1) = " ") Or (Asc(Mid$(rteTNL.Text, CType(i, System.Int32), 1)) = 10) Or (Asc(Mid$(rteTNL.Text, CType(i, System.Int32), 1)) = 13)) Then
                StartFunc = i + 1
                Exit For

            End If

        Next 'i

        ' Ricerca fine funzione
        EndFunc = -1
        ' Continuing that example, positions 4 "c" and 5 "d" are passed and position 6 is a space,
        ' so EndFunc is 5 and Func becomes Mid$(text, 4, 2) = "cd".
        For i = StartFunc To rteTNL.Text.Length
            If ((Mid$(rteTNL.Text, CType(i, System.Int32), 1) = " ") Or (Asc(Mid$(rteTNL.Text, CType(i, System.Int32), 1)) = 10) Or (Asc(Mid$(rteTNL.Text, CType(i, System.Int32), 1)) = 13)) Then
                EndFunc = i - 1
                Exit For

            End If

        Next 'i

        TrovatoFunc = False
        If (EndFunc > StartFunc) Then

            Func = Mid$(rteTNL.Text, CType(StartFunc, System.Int32), CType(EndFunc - StartFunc + 1, System.Int32))
            ' Every child node is recoloured: matches turn red and are scrolled into view, and all
            ' others go back to black, which clears the highlights from the previous double-click.
            For Each TreeParent In tvMethods.Nodes
                For Each TreeNode In TreeParent.Nodes
                    ' Tags come from the database Func column, so that column must carry the "M_"
                    ' prefix for methods.
                    If Trim(CStr(TreeNode.Tag)) = "M_" & Func Then
                        TreeNode.ForeColor = Color.Red
                        TreeNode.EnsureVisible()
                        TrovatoFunc = True

                    Else
                        TreeNode.ForeColor = Color.Black

                    End If
                Next 'TreeNode
            Next 'TreeParent

            For Each TreeParent In tvRequests.Nodes
                For Each TreeNode In TreeParent.Nodes
                    ' Requests are matched the same way, but with the "R_" prefix.
                    If Trim(CStr(TreeNode.Tag)) = "R_" & Func Then
                        TreeNode.ForeColor = Color.Red
                        TreeNode.EnsureVisible()
                        TrovatoFunc = True

                    Else
                        TreeNode.ForeColor = Color.Black

                    End If
                Next 'TreeNode
            Next 'TreeParent
        End If

        ' A short 440 Hz tone tells the user that nothing matched, including the case where no
        ' word was found.
        If Not TrovatoFunc Then Console.Beep(440, 80)

    End Sub

    Private Sub rteTNL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rteTNL.TextChanged
        ' Segnala testo cambiato
        TestoChanged = True

    End Sub

    Private Sub btRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRun.Click

        ' Untitled text cannot be run. Because the name is non-empty here, SaveFile gets False and
        ' writes in place without a dialog before the command runs.
        If Trim(FileTNL) <> String.Empty Then
            SaveFile(Trim(FileTNL) = String.Empty)
            tShArc.TNLexecute("APPLICATION_RUN |" & FileTNL & "|")

        End If

    End Sub

    ''' <summary>
    ''' The file name is cleared only when CloseFile did not stop at Cancel or at a failed save.
    ''' </summary>
    Private Sub btNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNew.Click
        ' Chiudi eventuale file aperto
        If CloseFile() Then FileTNL = String.Empty

    End Sub

    ''' <summary>
    ''' No argument is passed, so LoadFile shows the open dialog.
    ''' </summary>
    Private Sub btLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLoad.Click
        ' Carica testo dopo aver chiuso eventuale file aperto
        LoadFile()

    End Sub

    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        ' Salva documento
        SaveFile(Trim(FileTNL) = String.Empty)  ' Senza richiesta modifiche al nome del file (o dei parametri se non esiste il file)

    End Sub

    Private Sub btSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveAs.Click
        ' Salva documento
        SaveFile(True)      ' Con richiesta modifiche al nome del file (e dei parametri)

    End Sub

    ''' <summary>
    ''' Builds one root node per row of CATEGORIES, keyed and labelled by the category name. It then
    ''' adds each row of METHODS or REQUESTS under its category, with the Func column as key and Tag
    ''' and the Method or Request column as the visible text. Returns False without touching the
    ''' tree when the database file is missing.
    ''' </summary>
    Private Function InitTree(ByVal Type As FuncType) As Boolean
        ' Inizializza la struttura degli alberi dei metodi o delle richieste
        Dim OleDbCommand As OleDbCommand
        Dim dbConnection As OleDbConnection
        Dim strConn, DatabaseFile, Sql, Categories As String
        Dim OleDbDataReader As OleDbDataReader
        Dim Parameters() As String
        Dim RemoveNode As Boolean
        Dim TempNode As TreeNode
        Dim FromDb_Col1, FromDb_Col2 As String
        Dim ActualTree As TreeView                  ' Albero dei Metodi o delle Richieste a seconda del parametro
        Dim ActualTable, ActualField As String      ' Tabella e campo da utilizzare
        InitTree = False
        ' Me.Tag must hold a folder path ending in a separator, set by whoever creates the form.
        DatabaseFile = Me.Tag & "TNL.mdb"

        ' Caricamento dell'albero
        Select Case Type
            Case FuncType.Methods
                ActualTree = tvMethods
                ActualTable = "METHODS"
                ActualField = "Method"

            Case Else
                ActualTree = tvRequests
                ActualTable = "REQUESTS"
                ActualField = "Request"

        End Select

        ' Controlli preliminari
        If Not IO.File.Exists(DatabaseFile) Then
            Exit Function
        End If

        ' Inizializzazione connessione
        strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DatabaseFile
        dbConnection = New OleDbConnection(strConn)

        ' Carica e memorizza la connessione al database
        If (dbConnection.State = ConnectionState.Closed) Then dbConnection.Open()

        ' Determina la lista dei gruppi
        Sql = "select Category from CATEGORIES"
        OleDbCommand = New OleDbCommand(Sql, dbConnection)
        OleDbDataReader = OleDbCommand.ExecuteReader

        ' The tree is cleared before reading, so calling InitTree again rebuilds it instead of
        ' adding duplicates.
        ActualTree.Nodes.Clear()
        While OleDbDataReader.Read
            ' Carica il nome del gruppo
            Categories = CType(OleDbDataReader.Item("Category"), String)
            ActualTree.Nodes.Add(Categories, Categories)

        End While
        OleDbDataReader.Close()

        ' Legge i dati sul database delle categorie
        Sql = "select * from [" & ActualTable & "]"
        OleDbCommand = New OleDbCommand(Sql, dbConnection)
        OleDbDataReader = OleDbCommand.ExecuteReader

        ' Seleziona il numero delle categorie
        While OleDbDataReader.Read   ' Esegui il loop di lettura dei dati delle categorie

            ' Legge le informazioni sulle variabili analizzate
            Categories = CType(OleDbDataReader.Item("Category"), String)
            FromDb_Col1 = CType(OleDbDataReader.Item(ActualField), String)
            FromDb_Col2 = CType(OleDbDataReader.Item("Func"), String)
            Parameters = Split(FromDb_Col1, " ", , CompareMethod.Text)

            ' Inserisce gli elementi trovati
            TempNode = ActualTree.Nodes.Item(Categories).Nodes.Add(FromDb_Col2, FromDb_Col1)
            TempNode.Tag = FromDb_Col2

        End While
        OleDbDataReader.Close()
        dbConnection.Close()

        ' Rimuove tutti i riferimenti ai contenitori vuoti
        RemoveNode = True
        While RemoveNode
            RemoveNode = False

            For Each TempNode In ActualTree.Nodes
                If (TempNode.Nodes.Count = 0) And (IsNothing(TempNode.Parent)) Then
                    TempNode.Remove()
                    RemoveNode = True
                    Exit For
                End If
            Next
        End While

        ' Espande la lista
        ActualTree.TopNode.ExpandAll()
        ActualTree.TopNode.EnsureVisible()

        InitTree = True
    End Function

    ''' <summary>
    ''' Returns True once the text has been cleared. It returns False and leaves everything as it
    ''' was when the user cancels or a requested save does not happen.
    ''' </summary>
    Private Function CloseFile() As Boolean
        ' Chiude il file in memoria
        Dim FileNameString As String

        CloseFile = False

        ' Richiedi se salvare (se il testo è stato modificato)
        If TestoChanged Then
            ' Cerca il nome del file
            If (Trim(FileTNL) <> "") Then
                ' For FileTNL "C:\m\a.tnl" the prompt reads MacroSaveChanges & "a.tnl ?".
                FileNameString = My.Computer.FileSystem.GetName(FileTNL) & " "
            Else
                FileNameString = String.Empty
            End If

            Select Case MsgBox(My.Resources.MacroSaveChanges & FileNameString & "?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes                               ' Salva il testo
                    ' FileNameString is empty only for untitled text, so only then does SaveFile
                    ' show its dialog. A named file is saved in place.
                    If Not SaveFile(FileNameString = String.Empty) Then   ' Senza richiesta modifiche al nome (o ai parametri) del file
                        Exit Function

                    End If

                Case MsgBoxResult.No                                ' Salta il salvataggio modifiche

                Case MsgBoxResult.Cancel                            ' Annulla la chiusura
                    Exit Function

            End Select

        End If

        ' Chiude il testo
        rteTNL.Clear()
        ' Clear raises TextChanged, which sets the flag, so it has to be reset afterwards.
        TestoChanged = False

        CloseFile = True

    End Function

    ''' <summary>
    ''' With a path, that file is loaded only if it exists. Without one, the open dialog starts from
    ''' the current file or "*.tnl". In both cases the open text is closed first.
    ''' </summary>
    Private Sub LoadFile(Optional ByVal FileToLoad As String = "")
        ' Carica un file
        ' Chiude il file in memoria
        If Not CloseFile() Then Exit Sub

        ' Carica la nuova descrizione
        If Trim(FileToLoad) <> "" Then
            If IO.File.Exists(FileToLoad) Then
                FileTNL = FileToLoad

            Else
                MsgBox(My.Resources.ErrorFileNotFound & ": " & FileToLoad, MsgBoxStyle.Critical)
                Exit Sub

            End If

        Else
            OpenFileDialog.Filter = My.Resources.FilterGeoVisTNL
            OpenFileDialog.FileName = CType(IIf(Trim(FileTNL) <> "", Trim(FileTNL), "*.tnl"), String)
            OpenFileDialog.CheckFileExists = True
            ' Mid$ from Length-2 takes the last three characters, so "m.tnl" (length 5) yields
            ' "tnl". Option Compare Text makes "M.TNL" pass as well.
            If Not (OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK) Or Not (Mid$(OpenFileDialog.FileName, OpenFileDialog.FileName.Length - 2) = "tnl") Then Exit Sub
            FileTNL = OpenFileDialog.FileName

        End If

        ' Carica la descrizione esaminata
        rteTNL.Clear()
        rteTNL.LoadFile(FileTNL, RichTextBoxStreamType.PlainText)
        Me.Text = My.Resources.MacroTitle & IIf(Trim(FileTNL) <> String.Empty, " - " & Trim(FileTNL), "")
        ' Loading raises TextChanged, so the flag is reset after the load to mark the new text as
        ' unmodified.
        TestoChanged = False

    End Sub

    ''' <summary>
    ''' FlagAsk shows the save dialog. Cancelling it, or choosing a name not ending in "tnl",
    ''' returns False with nothing written. Otherwise the text is written as plain text, the title
    ''' is updated and True is returned.
    ''' </summary>
    Private Function SaveFile(ByVal FlagAsk As Boolean) As Boolean
        ' Salva un file
        SaveFile = False

        ' Richiesta parametri
        If FlagAsk Then
            SaveFileDialog.Filter = My.Resources.FilterGeoVisTNL
            ' DefaultExt lets a name typed without an extension still pass the "tnl" check that
            ' follows.
            SaveFileDialog.DefaultExt = "tnl"
            SaveFileDialog.FileName = CType(IIf(Trim(FileTNL) <> "", Trim(FileTNL), "*.tnl"), String)
            SaveFileDialog.CheckPathExists = True
            If Not (SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK) Then Exit Function
            If Not (Mid$(SaveFileDialog.FileName, SaveFileDialog.FileName.Length - 2) = "tnl") Then Exit Function
            FileTNL = SaveFileDialog.FileName

        End If

        ' Salva il testo
        rteTNL.SaveFile(FileTNL, RichTextBoxStreamType.PlainText)
        Me.Text = My.Resources.MacroTitle & IIf(Trim(FileTNL) <> String.Empty, " - " & Trim(FileTNL), "")
        TestoChanged = False

        SaveFile = True

    End Function

    ''' <summary>
    ''' Only stores the trimmed path, and only when the file exists. It returns False for an empty
    ''' or missing path. The text itself is loaded by the Load handler.
    ''' </summary>
    Public Function SetMacroToLoad(ByVal FileToLoad As String) As Boolean
        ' set il macro da caricare, ritorna false se il file non esiste
        SetMacroToLoad = False
        FileToLoad = Trim(FileToLoad)

        If FileToLoad = "" Then
        Else
            If Not IO.File.Exists(FileToLoad) Then
                ' Errore, il file non esiste

            Else
                FileTNL = FileToLoad
                SetMacroToLoad = True
            End If
        End If


    End Function

    ''' <summary>
    ''' Shared by both trees, with sender used late-bound. Category root nodes have no Parent and
    ''' are ignored. A request entry is copied wrapped in "VAR_SET_REQUEST &lt;var&gt; ", and a
    ''' method entry is copied as shown.
    ''' </summary>
    Private Sub tvMethods_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvMethods.AfterSelect, tvRequests.AfterSelect
        If IsNothing(sender.SelectedNode.Parent) Then Exit Sub
        If sender.name = "tvRequests" Then
            Clipboard.SetText("VAR_SET_REQUEST <var> " & sender.SelectedNode.Text)
        Else
            Clipboard.SetText(sender.SelectedNode.Text)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the current text selection with the command for the chosen entry and then selects
    ''' the inserted command.
    ''' </summary>
    Private Sub tvMethods_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvMethods.DoubleClick, tvRequests.DoubleClick
        If IsNothing(sender.SelectedNode.Parent) Then Exit Sub

        Dim selstart As Long = rteTNL.SelectionStart
        Dim sellength As Long = rteTNL.SelectionLength
        Dim testostr As String = rteTNL.Text
        Dim tempstr1, tempstr2, comando As String

        tempstr1 = Mid$(testostr, 1, CType(selstart, System.Int32))

        ' With text "abcdef", selstart 2 and sellength 2, tempstr1 is "ab" and tempstr2 is Mid$(6
        ' chars, 5) = "ef". The result is "ab" & command & "ef".
        tempstr2 = Mid$(testostr, CType(selstart + sellength + 1, System.Int32))
        If (sender.name = "tvRequests") Then
            comando = "VAR_SET_REQUEST <var> " & sender.SelectedNode.Text
        Else
            comando = sender.SelectedNode.Text
        End If
        Dim seleznew As Long = comando.Length
        If (testostr.Length > 0) And (selstart < testostr.Length) And (selstart > 0) Then
            ' When the character before the caret is CR or LF and the one at the caret is not, the
            ' caret sits at the start of a non-empty line. A line break is then appended so that
            ' the existing line moves below the command.
            If ((Asc(Mid$(testostr, CType(selstart, System.Int32), 1)) = 10) Or (Asc(Mid$(testostr, CType(selstart, System.Int32), 1)) = 13)) _
                And (Not (Asc(Mid$(testostr, CType(selstart + 1, System.Int32), 1)) = 10)) And (Not (Asc(Mid$(testostr, CType(selstart + 1, System.Int32), 1)) = 13)) Then
                comando &= vbNewLine
                ' The selection leaves out the two characters of vbNewLine, so only the command
                ' stays highlighted.
                seleznew = comando.Length - 2
            End If
        End If
        ' Assigning the whole Text raises TextChanged, which marks the file as modified.
        rteTNL.Text = tempstr1 & comando & tempstr2
        rteTNL.SelectionStart = CType(selstart, System.Int32)
        rteTNL.SelectionLength = CType(seleznew, System.Int32)
        rteTNL.Focus()
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Dim file As String
        Dim browser As New genBrowser
        ' The help page path is built relative to the program folder held in Me.Tag.
        file = Me.Tag & "..\Help\GLCN MadCat\MacroReference.htm"
        ' The browser window handle is passed to the editor control before the modal dialog opens.
        ' The browser is disposed once that dialog closes.
        tShArc.TNLexecute("GOOGLE_SET_OWNER " & CInt(browser.Handle))
        browser.Text = My.Resources.MacroHelp
        browser.StartPosition = FormStartPosition.CenterParent
        browser.Size = New Size(700, 500)
        browser.WebBrowser1.Navigate(file)
        browser.ShowDialog()
        browser.Dispose()
    End Sub

End Class
