' Builds the main form's command toolbars and its collapsible actions panel. ToolAddFunc turns a
' registered command key into either a ToolStrip button or a ListView item, with an optional
' bitmap and an optional exclusive group. ToolAddSeparator adds a separator, or a new list view
' group whose key can be passed back to ToolAddFunc as Group. Toolstrip clicks reach
' ExecuteFunction through ToolstripItemClick, using the item's name. ActionsTreeMake fills up to
' fifteen title/list sections of TableActionsTree from ToolbarUsed and sizes their rows, and
' ActionTreeReset later expands one section's list row while collapsing the others. Option Compare
' Text makes the string comparisons here case-insensitive, including Select Case.
Option Compare Text

Imports BralaRo.GeoVIS

Partial Module MainInterface


#Region " Aggiunta dei tool e attivazione/disattivazione "

    '‰‰‰ Aggiunta di un tool alla toolstrip

    Public Sub ToolAddFunc(ByRef wToolControl As Object, ByVal newCmd As String, Optional ByVal Group As String = "Tools")
        ' Unknown commands are reported and nothing is added, so the control never gets an item
        ' without a FuncsAll entry.
        If Not BralaRo.GeoVIS.FuncsAll.Contains(UCase(newCmd)) Then
            MsgBox(My.Resources.ErrorFunctionNotDefined & ": " & newCmd, MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' The bitmap is looked up by command key in the images folder; if the file is absent, the
        ' toolstrip item falls back to text only and the list item gets no image.
        Dim MyImage As String = Settings.DirImages & newCmd & ".bmp"

        Dim FuncNew As ToolStripItem
        Dim GruppoExcl As String
        Dim mySubItem As ListViewItem

        ' Ampersands are stripped so the description shows literally instead of marking a mnemonic
        ' letter.
        Dim myDesc As String = Replace(BralaRo.GeoVIS.FuncsAll.Item(newCmd).Tooltip, "&", "")
        GruppoExcl = BralaRo.GeoVIS.FuncsAll.Item(newCmd).GruppoExcl

        '-> Bordo del ToolStrip
        If TypeOf (wToolControl) Is ToolStrip Then
            ' wToolControl is late-bound, so Items.Add resolves at run time to the ToolStrip
            ' overload taking text, image and click handler; the text is the command key.
            If IO.File.Exists(MyImage) Then
                wToolControl.Items.Add(newCmd, Image.FromFile(MyImage), New EventHandler(AddressOf ToolstripItemClick))
                ' Add returns the new item, but reading the last item of the collection gives the
                ' same object for this append.
                FuncNew = wToolControl.Items(wToolControl.Items.Count - 1)
                FuncNew.DisplayStyle = ToolStripItemDisplayStyle.Image
            Else
                wToolControl.Items.Add(newCmd, Nothing, New EventHandler(AddressOf ToolstripItemClick))
                FuncNew = wToolControl.Items(wToolControl.Items.Count - 1)
                FuncNew.DisplayStyle = ToolStripItemDisplayStyle.Text
            End If
            ' Pixels of this grey in the bitmap are drawn as transparent.
            FuncNew.ImageTransparentColor = Color.FromArgb(192, 192, 192)
            FuncNew.ToolTipText = Replace(myDesc, "&", "")
            FuncNew.Name = newCmd

            ' Items with an exclusive group are registered in ToolMenuCheckedColl and carry the
            ' group in Tag, so they can be found again by group.
            If GruppoExcl <> "" Then
                ToolMenuCheckedColl.Add(New ToolMenuChecked(FuncNew, GruppoExcl))
                FuncNew.Tag = GruppoExcl
            End If

            '-> Elenco delle azioni
        ElseIf TypeOf (wToolControl) Is ListView Then
            mySubItem = wToolControl.Items.Add(myDesc)
            mySubItem.Name = newCmd
            ' If ImageListMain already holds an image under this key, the item reuses the key and
            ' the file is not loaded again.
            If IsNothing(MainForm.ImageListMain.Images.Item(newCmd)) Then
                If IO.File.Exists(MyImage) Then
                    wToolControl.SmallImageList.Images.Add(newCmd, Image.FromFile(MyImage))
                    mySubItem.ImageKey = newCmd
                End If
            Else    '-> Immagine bitmap già presente
                mySubItem.ImageKey = newCmd
            End If

            ' Same exclusive-group registration as for toolstrip items, here holding the
            ' ListViewItem.
            If GruppoExcl <> "" Then
                ToolMenuCheckedColl.Add(New ToolMenuChecked(mySubItem, GruppoExcl))
                mySubItem.Tag = GruppoExcl
            End If

            '-> Se è specificato un gruppo...
            If Group <> "" Then
                ' The group must already exist in the list view, for example one created by
                ' ToolAddSeparator; the default "Tools" must likewise be defined on the control.
                wToolControl.Groups.Item(Group).Items.Add(mySubItem)
            End If
        End If
    End Sub

    '‰‰‰ Aggiunta di un separatore alla toolstrip
    Public Function ToolAddSeparator(ByRef wToolControl As Object) As String
        ' Stays empty for a ToolStrip or any other control type, so callers get a group key only
        ' from a ListView.
        Dim myItem As String = ""
        If TypeOf (wToolControl) Is ToolStrip Then
            wToolControl.Items.Add(New ToolStripSeparator)
        ElseIf TypeOf (wToolControl) Is ListView Then
            ' The key is numbered from the current group count, e.g. a list view with 2 groups
            ' gets "Group2"; the header text is empty.
            myItem = "Group" & wToolControl.Groups.Count
            wToolControl.Groups.Add(myItem, "")
        End If

        Return myItem
    End Function

    Public Sub ToolstripItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Name holds the command key set by ToolAddFunc, so it is what gets executed; the item's
        ' text is also the key, so the label reads e.g. "Toolbar: ZOOM".
        Dim CmdToExec As String = sender.Name
        ExecuteFunction(CmdToExec, "Toolbar: " & UCase(sender.Text))
    End Sub

    ''' <summary>
    ''' Fills the numbered title labels and action lists in ToolbarUsed order, skipping hidden
    ''' toolbars, so section numbers follow visible toolbars only. Each title's Tag keeps the
    ''' toolbar name actually loaded. Visible toolbars beyond the fifteenth are counted but get no
    ''' section.
    ''' </summary>
    Public Sub ActionsTreeMake()
        Dim mySub As String
        With MainForm
            .TableActionsTree.SuspendLayout()
            .ActionTitle0.Text = My.Resources.ActionApplicationInfo

            Dim Conta As Long = 0
            For Each myToolbar As ToolbarClass In ToolbarUsed
                mySub = myToolbar.Nome
                ' Hiding is looked up per toolbar under the name prefixed with "AT_".
                If Not Settings.GeneralToolsHide("AT_" & mySub) Then
                    ' The raster toolbar is swapped for a variant chosen by the viewer's current
                    ' split mode; any other mode keeps the toolbar's own name.
                    If myToolbar.Titolo = My.Resources.ActionMadCatRasterTools Then
                        Select Case .ShArcMultiViewerMain.ViewMode
                            Case MultiViewerMode.SingleView
                                mySub = "MadCatLoadRasterData"
                            Case MultiViewerMode.SplitHorizontal
                                mySub = "MadCatLoadRasterDataVertical"
                            Case MultiViewerMode.SplitVertical
                                mySub = "MadCatLoadRasterDataHorizontal"
                            Case MultiViewerMode.SplitBoth
                                mySub = "MadCatLoadRasterDataFour"
                        End Select
                    End If

                    ' Conta is the 1-based section index among visible toolbars, not the position
                    ' in ToolbarUsed.
                    Conta += 1
                    Select Case Conta
                        Case 1
                            .ActionTitle1.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList1, mySub, True)
                            .ActionTitle1.Tag = mySub
                        Case 2
                            .ActionTitle2.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList2, mySub, True)
                            .ActionTitle2.Tag = mySub
                        Case 3
                            .ActionTitle3.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList3, mySub, True)
                            .ActionTitle3.Tag = mySub
                        Case 4
                            .ActionTitle4.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList4, mySub, True)
                            .ActionTitle4.Tag = mySub
                        Case 5
                            .ActionTitle5.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList5, mySub, True)
                            .ActionTitle5.Tag = mySub
                        Case 6
                            .ActionTitle6.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList6, mySub, True)
                            .ActionTitle6.Tag = mySub
                        Case 7
                            .ActionTitle7.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList7, mySub, True)
                            .ActionTitle7.Tag = mySub
                        Case 8
                            .ActionTitle8.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList8, mySub, True)
                            .ActionTitle8.Tag = mySub
                        Case 9
                            .ActionTitle9.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList9, mySub, True)
                            .ActionTitle9.Tag = mySub
                        Case 10
                            .ActionTitle10.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList10, mySub, True)
                            .ActionTitle10.Tag = mySub
                        Case 11
                            .ActionTitle11.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList11, mySub, True)
                            .ActionTitle11.Tag = mySub
                        Case 12
                            .ActionTitle12.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList12, mySub, True)
                            .ActionTitle12.Tag = mySub
                        Case 13
                            .ActionTitle13.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList13, mySub, True)
                            .ActionTitle13.Tag = mySub
                        Case 14
                            .ActionTitle14.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList14, mySub, True)
                            .ActionTitle14.Tag = mySub
                        Case 15
                            .ActionTitle15.Text = myToolbar.Titolo
                            ToolbarAdd(.ActionList15, mySub, True)
                            .ActionTitle15.Tag = mySub
                    End Select
                End If
            Next

            '-> Adatto l'altezza dei vari oggetti
            Conta += 1  '-> Comprende il nodo di informazione applicazione
            For I As Long = 1 To 16
                If I = 1 Then
                    ' The info section alone gets a small fixed height for its content row; every
                    ' toolbar section starts collapsed to its title.
                    .TableActionsTree.RowStyles(CInt((I - 1) * 2)).Height = 20
                    .TableActionsTree.RowStyles(CInt((I - 1) * 2 + 1)).Height = 10
                ElseIf I <= Conta Then
                    .TableActionsTree.RowStyles(CInt((I - 1) * 2)).Height = 20
                    .TableActionsTree.RowStyles(CInt((I - 1) * 2 + 1)).Height = 0
                Else
                    .TableActionsTree.RowStyles(CInt((I - 1) * 2)).Height = 0
                    .TableActionsTree.RowStyles(CInt((I - 1) * 2 + 1)).Height = 0
                End If
            Next I

            ' Layout was suspended so all row changes are applied in a single pass.
            .TableActionsTree.PerformLayout()
            .TableActionsTree.ResumeLayout()
            ' The titles take the colours of the sections they now hold.
            .ActionTitleMouseLeave(MainForm, Nothing)
        End With

    End Sub

    ''' <summary>
    ''' Expands the list row of the section whose title matches sender and collapses every other
    ''' toolbar section. e is optional so the method can be called directly as well as wired to
    ''' events.
    ''' </summary>
    Public Sub ActionTreeReset(ByVal sender As Object, Optional ByVal e As System.EventArgs = Nothing)

        Dim myActionTitle As String

        ' The control name decides the row; a sender whose name matches no ActionTitle case leaves
        ' every toolbar section collapsed.
        myActionTitle = ActionTreeGetControlName(sender)

        With MainForm
            .TableActionsTree.SuspendLayout()

            ' Odd rows 3 to 31 are the list rows of sections 1 to 15; row 1 of the info section is
            ' not touched and keeps its height from ActionsTreeMake.
            .TableActionsTree.RowStyles(3).Height = 0
            .TableActionsTree.RowStyles(5).Height = 0
            .TableActionsTree.RowStyles(7).Height = 0
            .TableActionsTree.RowStyles(9).Height = 0
            .TableActionsTree.RowStyles(11).Height = 0
            .TableActionsTree.RowStyles(13).Height = 0
            .TableActionsTree.RowStyles(15).Height = 0
            .TableActionsTree.RowStyles(17).Height = 0
            .TableActionsTree.RowStyles(19).Height = 0
            .TableActionsTree.RowStyles(21).Height = 0
            .TableActionsTree.RowStyles(23).Height = 0
            .TableActionsTree.RowStyles(25).Height = 0
            .TableActionsTree.RowStyles(27).Height = 0
            .TableActionsTree.RowStyles(29).Height = 0
            .TableActionsTree.RowStyles(31).Height = 0

            ' With no title name the first toolbar section is opened.
            If IsNothing(myActionTitle) Then
                .TableActionsTree.RowStyles(3).Height = 100
            Else
                ' ActionTitleN maps to row 2N+1, matching the row pairs used by ActionsTreeMake,
                ' e.g. ActionTitle4 opens row 9; under Option Compare Text the match ignores case.
                Select Case myActionTitle
                    Case "ActionTitle1"
                        .TableActionsTree.RowStyles(3).Height = 100
                    Case "ActionTitle2"
                        .TableActionsTree.RowStyles(5).Height = 100
                    Case "ActionTitle3"
                        .TableActionsTree.RowStyles(7).Height = 100
                    Case "ActionTitle4"
                        .TableActionsTree.RowStyles(9).Height = 100
                    Case "ActionTitle5"
                        .TableActionsTree.RowStyles(11).Height = 100
                    Case "ActionTitle6"
                        .TableActionsTree.RowStyles(13).Height = 100
                    Case "ActionTitle7"
                        .TableActionsTree.RowStyles(15).Height = 100
                    Case "ActionTitle8"
                        .TableActionsTree.RowStyles(17).Height = 100
                    Case "ActionTitle9"
                        .TableActionsTree.RowStyles(19).Height = 100
                    Case "ActionTitle10"
                        .TableActionsTree.RowStyles(21).Height = 100
                    Case "ActionTitle11"
                        .TableActionsTree.RowStyles(23).Height = 100
                    Case "ActionTitle12"
                        .TableActionsTree.RowStyles(25).Height = 100
                    Case "ActionTitle13"
                        .TableActionsTree.RowStyles(27).Height = 100
                    Case "ActionTitle14"
                        .TableActionsTree.RowStyles(29).Height = 100
                    Case "ActionTitle15"
                        .TableActionsTree.RowStyles(31).Height = 100
                End Select
            End If

            .TableActionsTree.PerformLayout()
            .TableActionsTree.ResumeLayout()

        End With

    End Sub


#End Region

End Module
