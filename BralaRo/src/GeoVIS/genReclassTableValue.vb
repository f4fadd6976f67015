' Lets the user reclassify the values of one theme attribute and write the result into a target
' attribute. ResetInterfaccia loads the theme's attributes into both combo boxes, then calls
' cmbAttribute_SelectedIndexChanged, which lists each unique value of the source attribute as a
' row mapped to itself. Clicking the second column, or pressing Enter on a row, places cmbNewValue
' over that cell so the user can edit the new value. btOK_Click applies every row through TNL
' commands and then reloads the list. CloseAction is shared by the buttons and FormClosing and
' decides whether a close is cancelled, confirmed or allowed, while cmbAttribute.Tag holds the
' attribute last loaded, or the marker "START".
Option Explicit On
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS.Pro

Namespace GeoVIS
Public Class genReclassTableValue
    Friend Enum AttrInfo
        Points = 0
        Arcs = 1
        Polygons = 2
    End Enum
    ''' <summary>
    ''' FormClosing reads these values: DoNotClose cancels any close, AskUser shows a yes/no prompt,
    ''' and ForceClosing lets the close go ahead.
    ''' </summary>
    Friend Enum ClosingType
        DoNotClose = 0
        AskUser = 1
        ForceClosing = 2
    End Enum

    ''' <summary>
    ''' Set to ForceClosing on load, to AskUser after an edit, and to DoNotClose after an apply or
    ''' while Cancel only dismisses the cell editor.
    ''' </summary>
    Friend CloseAction As ClosingType

    ''' <summary>
    ''' Set by ResetInterfaccia and used in every TNL command; it stays empty when the theme offers
    ''' no attribute names.
    ''' </summary>
    Friend ThmCurrent As String
    Friend ThmFeature As DichiarazioniGeoVIS.FeatureType
    ''' <summary>
    ''' Keyed by attribute name, so btOK_Click can look up both the source and the target attribute
    ''' by the text of the combo boxes.
    ''' </summary>
    Friend AttrColl As New Collection

    ''' <summary>
    ''' Releases the ownership that Form_Load registered with the same window handle.
    ''' </summary>
    Private Sub genReclassTableValue_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CType(Me.Handle, Integer))
        Call MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        Select Case CloseAction
            Case ClosingType.DoNotClose
                e.Cancel = True
            Case ClosingType.ForceClosing
                e.Cancel = False
            Case ClosingType.AskUser
                If MsgBox(My.Resources.Resources.InfoCloseThisWindow, vbYesNo) = vbNo Then e.Cancel = True
        End Select
        ' The checkbox state is saved only when the close actually proceeds, and ResetInterfaccia
        ' reads it back.
        If e.Cancel = False Then
            If Me.chkResetNumPol.Checked = True Then
                SaveSetting("Interface", "RecodeTableResetNumPol", "true")
            Else
                SaveSetting("Interface", "RecodeTableResetNumPol", "false")
            End If
        End If
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Registers this window's handle as owner; FormClosed resets it with the same handle.
        Call MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CType(Me.Handle, Integer))

        Me.Icon = Settings.AppIcon
        Me.Text = My.Resources.Resources.ToolTableReclass
        btOK.Text = My.Resources.Resources.ButtonApply
        btCancel.Text = My.Resources.Resources.ButtonClose
        btLC2LU.Text = My.Resources.Resources.ButtonLC2LU
        ' The LC2LU button is enabled only for the FRA interface.
        If Settings.AppInterface = DichiarazioniGeoVIS.InterfaceType.FRA Then
            Me.btLC2LU.Enabled = True
        Else
            Me.btLC2LU.Enabled = False
        End If
        Me.chkResetNumPol.Text = My.Resources.Resources.InfoResetNumFeatures
        Me.lblAttribute.Text = My.Resources.Resources.InfoSourceAttribute
        Me.lblOutAttribute.Text = My.Resources.Resources.InfoTargetAttribute
        Me.lblReclassification.Text = My.Resources.Resources.InfoReclassListRules

        Me.listValues.Columns.Item(0).Text = My.Resources.Resources.InfoReclassFrom
        Me.listValues.Columns.Item(1).Text = My.Resources.Resources.InfoReclassTo
        Me.listValues.Columns.Item(2).Text = My.Resources.Resources.InfoReclassNumObj

        Me.Tag = ""
        ' With no edits yet, a close goes ahead without a prompt.
        CloseAction = ClosingType.ForceClosing
    End Sub

    ''' <summary>
    ''' Returns False when the theme has no attribute names or none of them has type code "0" or
    ''' "1", and True once the list of values has been loaded.
    ''' </summary>
    Public Function ResetInterfaccia(ByVal aTheme As String, ByVal aFeatureType As Long) As Boolean

        Dim Ftype As String = FeatureTypeAsString(CType(aFeatureType, FeatureType))
        Dim StrAttribDef As String
        Dim attrValue As AttributeInfo

        Dim AttrInfo() As String
        Dim ColAttr() As String
        Dim k As Integer = 0
        Dim IsOK As Boolean = False

        ' The fields are cleared first, so an early exit leaves no theme from an earlier call.
        ThmCurrent = String.Empty
        ThmFeature = DichiarazioniGeoVIS.FeatureType.Points

        ColAttr = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" + aTheme + "| " + Ftype), ",")
        ' Splitting an empty reply gives a single empty element, for example "" becomes {""}, and
        ' that case is treated as no attributes.
        If ColAttr.Length <= 1 And ColAttr(0) = String.Empty Then Exit Function

        chkResetNumPol.Checked = (LoadSetting("Interface", "RecodeTableResetNumPol", "false") = "true")
        ThmCurrent = aTheme
        ThmFeature = CType(aFeatureType, FeatureType)
        cmbAttribute.Items.Clear()
        cmbOutAttribute.Items.Clear()
        AttrColl.Clear()
        For Each StrAttribDef In ColAttr
            ' k counts every name, including skipped ones, so it stays the 1-based position that
            ' THEME_ATTRIBUTE expects.
            k = k + 1

            AttrInfo = Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE |" + ThmCurrent + "| " + FeatureTypeAsString(ThmFeature) + " " + CStr(k)), ",")

            ' Reply fields are read by index: 1 is the type code, 2 the length and 3 the decimals;
            ' only codes "0" and "1" are offered.
            If AttrInfo(1) = "0" Or AttrInfo(1) = "1" Then
                ' The name is the Collection key, so each key must be unique within the theme.
                AttrColl.Add(New AttributeInfo(StrAttribDef), StrAttribDef)
                attrValue = CType(AttrColl.Item(StrAttribDef), AttributeInfo)
                attrValue.Index = k
                attrValue.SetType(AttrInfo(1))
                attrValue.Length = CInt(Val(AttrInfo(2)))
                attrValue.Decimals = CInt(Val(AttrInfo(3)))

                cmbAttribute.Items.Add(attrValue.Name)
                cmbOutAttribute.Items.Add(attrValue.Name)

                ' When VELMELIN is loaded and its active code matches this name (ignoring case),
                ' the attribute is preselected. Tag is set before Text so that any
                ' SelectedIndexChanged raised by the assignment exits at its first guard.
                If Pro.VELMELIN.IsLoaded(False) = True And LCase(attrValue.Name) = LCase(Pro.VELMELIN.GetCodeActive) Then
                    cmbAttribute.Tag = attrValue.Name
                    cmbAttribute.Text = attrValue.Name
                End If
            End If
        Next StrAttribDef
        ' With no attribute offered there is nothing to reclassify, and the function returns False.
        If cmbAttribute.Items.Count = 0 Then Exit Function
        If cmbAttribute.Text = String.Empty Then
            ' "START" makes TextChanged skip its revert while the first item is put in.
            cmbAttribute.Tag = "START"
            cmbAttribute.Text = cmbAttribute.Items.Item(0).ToString
        End If
        ' By default the target is the same attribute as the source.
        cmbOutAttribute.Text = cmbAttribute.Text

        ' Clearing Tag makes sure the explicit call below does not exit at its guard and rebuilds
        ' the list for the chosen attribute.
        cmbAttribute.Tag = String.Empty
        Call cmbAttribute_SelectedIndexChanged(Me, Nothing)
        IsOK = True
        Return IsOK
    End Function

    ''' <summary>
    ''' Tag holds the attribute whose values are currently listed, so a repeat of the same name does
    ''' nothing. Otherwise it rebuilds every row as From, To (initially equal to From) and a count,
    ''' and fills cmbNewValue with the same values.
    ''' </summary>
    Private Sub cmbAttribute_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAttribute.SelectedIndexChanged

        Dim NewItem As ListViewItem
        Dim NumOfNewSex As String
        Dim ValuesColl As New Collection
        Dim Attributevalue As Object

        If cmbAttribute.Tag = cmbAttribute.Text Then Exit Sub

        If cmbAttribute.Tag = "START" Then
            cmbAttribute.Tag = cmbAttribute.Items(0).ToString
        End If
        ' Tag ends up holding the current text whichever branch ran.
        cmbAttribute.Tag = cmbAttribute.Text

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Call Servizio.AttributeUniqueValues(ThmCurrent, ThmFeature, cmbAttribute.Text, ValuesColl)

        Call listValues.Items.Clear()
        Call cmbNewValue.Items.Clear()

        For Each Attributevalue In ValuesColl

            NewItem = Me.listValues.Items.Add(Attributevalue.ToString)
            Call NewItem.SubItems.Add(Attributevalue.ToString)

            ' When counting is on, each unique value costs a select command and a count request:
            ' the features equal to the value are selected and their number is read back.
            If chkResetNumPol.Checked Then
                Call MainForm.ShArcMF.TNLexecute("THEME_SELECT" & FeatureTypeAsString(ThmFeature) + _
                "S |" + ThmCurrent + "| " + cmbAttribute.Text + " = |" + Attributevalue.ToString + "|")

                NumOfNewSex = MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" + ThmCurrent + "| " + FeatureTypeAsString(ThmFeature)) + " objects"

                Call NewItem.SubItems.Add(NumOfNewSex)
            Else
                Call NewItem.SubItems.Add("NC")
            End If
            Call cmbNewValue.Items.Add(Attributevalue.ToString)
        Next Attributevalue
        ' Clears the selection, which the counting step may have left behind.
        Call MainForm.ShArcMF.TNLexecute("SELECTION_NONE")

        Cursor.Current = Cursors.Default
        ' Puts back the committed name in case the text changed during the load.
        cmbAttribute.Text = CType(cmbAttribute.Tag, String)
    End Sub

    ''' <summary>
    ''' Typed text is reverted to the committed attribute, so only list selection can change it
    ''' (also where the list raises this event before SelectedIndexChanged), except while Tag is
    ''' "START".
    ''' </summary>
    Private Sub cmbAttribute_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAttribute.TextChanged
        If cmbAttribute.Tag = "START" Then Exit Sub
        If cmbAttribute.Text <> cmbAttribute.Tag And Not (cmbAttribute.SelectedIndex >= 0 AndAlso cmbAttribute.SelectedItem.ToString = cmbAttribute.Text) Then
            cmbAttribute.Text = CType(cmbAttribute.Tag, String)
        End If
    End Sub

    ''' <summary>
    ''' Enter acts as a left click just inside the To column (x = column 0 width + 1) on the
    ''' selected row, so MouseClick opens the editor there.
    ''' </summary>
    Private Sub listValues_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles listValues.KeyDown
        If listValues.SelectedItems.Count > 0 Then
            If e.KeyCode = Keys.Enter Then
                Call listValues_MouseClick(Me, _
                    New System.Windows.Forms.MouseEventArgs( _
                        Windows.Forms.MouseButtons.Left, _
                        1, _
                        listValues.Columns(0).Width + 1, _
                        listValues.SelectedItems(0).Position.Y + 1, _
                        0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The editor is hidden first and shown again only when the click falls strictly inside column
    ''' 1. For example, with column widths 100 and 80, x from 101 to 179 opens it.
    ''' </summary>
    Private Sub listValues_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles listValues.MouseClick

        cmbNewValue.Visible = False

        Dim PosX As Integer = listValues.Left + listValues.Columns(0).Width
        Dim PosY As Integer = listValues.Top + listValues.SelectedItems(0).Position.Y

        If (e.X) > listValues.Columns(0).Width And (e.X) < (listValues.Columns(0).Width + listValues.Columns(1).Width) Then
            cmbNewValue.Location = New System.Drawing.Point(PosX, PosY)
            cmbNewValue.Size = New System.Drawing.Size(listValues.Columns(1).Width, listValues.SelectedItems(0).Bounds.Height)
            ' Text is set while the editor is still hidden, so a SelectedIndexChanged this raises
            ' is ignored by the Visible check in cmbNewValue_SelectedIndexChanged.
            If listValues.SelectedItems(0).SubItems(1).Text <> cmbNewValue.Text Then
                cmbNewValue.Text = listValues.SelectedItems(0).SubItems(1).Text
            End If
            cmbNewValue.Visible = True
            cmbNewValue.Focus()
        End If

    End Sub

    Private Sub listValues_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listValues.SelectedIndexChanged
        ' Losing the row selection hides the editor, since it would have no cell to write to.
        If listValues.SelectedItems.Count < 1 Then
            cmbNewValue.Visible = False
        End If
    End Sub

    Private Sub cmbNewValue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbNewValue.KeyDown
        ' Enter, Up or Down writes the typed text into the To cell, enables Apply and makes a
        ' later close ask for confirmation; the editor is hidden even when no row is selected.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            If listValues.SelectedItems.Count > 0 Then
                listValues.SelectedItems(0).SubItems(1).Text = CType(cmbNewValue.Text, String)
                btOK.Enabled = True
                CloseAction = ClosingType.AskUser
            End If
            cmbNewValue.Visible = False
            listValues.Focus()
        End If
    End Sub

    Private Sub cmbNewValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNewValue.SelectedIndexChanged
        ' Choosing from the drop-down commits at once, but only while the editor is shown and the
        ' value differs.
        If listValues.SelectedItems.Count > 0 And cmbNewValue.Visible = True Then
            If listValues.SelectedItems(0).SubItems(1).Text <> cmbNewValue.Text Then
                listValues.SelectedItems(0).SubItems(1).Text = CType(cmbNewValue.Text, String)
                btOK.Enabled = True
                CloseAction = ClosingType.AskUser
                cmbNewValue.Visible = False
                listValues.Focus()
            End If
        End If
    End Sub

    Private Sub cmbNewValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNewValue.TextChanged

    End Sub

    Private Sub btCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancel.Click

        ' DoNotClose is set first, so when the editor was open, Cancel only reverts and hides it,
        ' and the form stays open.
        CloseAction = ClosingType.DoNotClose

        If cmbNewValue.Visible = True Then
            If listValues.SelectedItems.Count > 0 Then
                cmbNewValue.Text = CType(listValues.SelectedItems(0).SubItems(1).Text, String)
            End If
            cmbNewValue.Visible = False
        Else
            ' An enabled Apply button means there are unapplied edits, so the close asks for
            ' confirmation first.
            If btOK.Enabled = True Then
                CloseAction = ClosingType.AskUser
            Else
                CloseAction = ClosingType.ForceClosing
            End If
            ' Where the button's close ran before this handler (Mono), it is asked again now.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    Friend Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        'Salvo il valore...

        If MsgBox(My.Resources.Resources.InfoApplyChanges, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            ' Declining keeps the dialog open and applies nothing.
            CloseAction = ClosingType.DoNotClose
            Exit Sub
        End If

        Dim Ftype As String = FeatureTypeAsString(ThmFeature)
        ' The source text must be a key of AttrColl, and its definition is used for the temporary
        ' copy.
        Dim attrValue As AttributeInfo = DirectCast(AttrColl(cmbAttribute.Text), AttributeInfo)
        Dim strAttribName As String
        Dim k As Integer

        ' An empty target creates a fresh character attribute named "Reclass" (length 100),
        ' dropping any existing one first.
        If Trim(cmbOutAttribute.Text) = String.Empty Then
            'Creo nuovo attributo
            strAttribName = "Reclass"
            Call MainForm.ShArcMF.TNLexecute("DROPITEM |" + ThmCurrent + "| " + Ftype + " " + strAttribName)
            Call MainForm.ShArcMF.TNLexecute("ADDITEM |" + ThmCurrent + "| " + Ftype + " " + strAttribName + " C 100 0")

        ElseIf Trim(cmbOutAttribute.Text) = Trim(cmbAttribute.Text) Then
            'Se è ambiguo, lascio
            If attrValue.GetAttrType = AttributeInfo.AttributeType.Standard Or _
               attrValue.GetAttrType = AttributeInfo.AttributeType.Undefined Then
                CloseAction = ClosingType.DoNotClose
                Exit Sub
            End If
            strAttribName = Trim(cmbAttribute.Text)
        ElseIf AttrColl.Contains(Trim(cmbOutAttribute.Text)) Then
            'Se è ambiguo, lascio
            If AttrColl(cmbOutAttribute.Text).GetAttrType = AttributeInfo.AttributeType.Standard Or _
                AttrColl(cmbOutAttribute.Text).GetAttrType = AttributeInfo.AttributeType.Undefined Then
                CloseAction = ClosingType.DoNotClose
                Exit Sub
            End If
            strAttribName = Trim(cmbOutAttribute.Text)
        Else
            'Cancello vecchio....
            strAttribName = Trim(cmbOutAttribute.Text)
            Call MainForm.ShArcMF.TNLexecute("DROPITEM |" + ThmCurrent + "| " + Ftype + " " + strAttribName)
            Call MainForm.ShArcMF.TNLexecute("ADDITEM |" + ThmCurrent + "| " + Ftype + " " + strAttribName + " C 100 0")
        End If

        ' Source values are copied into a temporary attribute, and rows select on that copy, so a
        ' row never matches values already rewritten. For example, with rows 10→20 and 20→30
        ' written in place, features changed to 20 by the first row are not picked up and turned
        ' into 30 by the second.
        Call MainForm.ShArcMF.TNLexecute("DROPITEM |" + ThmCurrent + "| " + Ftype + " §§tmp§§")

        'Creo attributo temporaneo
        Call MainForm.ShArcMF.TNLexecute("ADDITEM |" + ThmCurrent + "| " + Ftype + " §§tmp§§ " + attrValue.GetDefinition)
        Call MainForm.ShArcMF.TNLexecute("THEME_ATTRIBCOPY |" + ThmCurrent + "| " + Ftype + " " + attrValue.Name + " §§tmp§§")

        ' For each row, the features whose temporary value equals the From text are selected, and
        ' the target is set to the To text on those features only.
        For k = 0 To listValues.Items.Count - 1
            Call MainForm.ShArcMF.TNLexecute("THEME_SELECT" & Ftype + "S |" + ThmCurrent + _
                    "| §§tmp§§ = |" + listValues.Items(k).Text + "|")
            Call MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |" + ThmCurrent + "| " + Ftype + " " + strAttribName + " |" + listValues.Items(k).SubItems(1).Text + "| ONLYSELECTED")
        Next k


        Call MainForm.ShArcMF.TNLexecute("SELECTION_NONE")

        'Cancello attributo temporaneo...
        Call MainForm.ShArcMF.TNLexecute("DROPITEM |" + ThmCurrent + "| " + Ftype + " §§tmp§§")

        'Rinnovo la situazione...
        cmbAttribute.Tag = String.Empty
        ' The list is reloaded from the written data, and the dialog stays open (btOK has no
        ' DialogResult).
        Call cmbAttribute_SelectedIndexChanged(Me, New System.EventArgs)
        ' Apply stays off until the next edit, and a close from the window frame is cancelled
        ' until btCancel sets a new CloseAction.
        btOK.Enabled = False
        CloseAction = ClosingType.DoNotClose

    End Sub

    ''' <summary>
    ''' Fills the To column from a fixed table of numeric From codes, for example "35" becomes 30;
    ''' rows with codes not in the table keep their To value.
    ''' </summary>
    Private Sub btLC2LU_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLC2LU.Click

        'converte i valori di LC in LU....
        '10	Arable land
        '12	Pasture land
        '20	Forêt
        '18  Domandé pas


        Dim edited As Boolean = False
        Dim kk As Integer
        For kk = 0 To Me.listValues.Items.Count - 1

            ' Non-numeric From text maps to -1 and falls to Case Else; numeric text is rounded by
            ' CInt, so "10.4" is handled as 10.
            Select Case If(IsNumeric(Me.listValues.Items(kk).Text), CInt(Me.listValues.Items(kk).Text), -1)
                Case 10 'Arable land
                    Me.listValues.Items(kk).SubItems(1).Text = 11
                    edited = True
                Case 12
                    Me.listValues.Items(kk).SubItems(1).Text = 11
                    edited = True
                Case 20
                    Me.listValues.Items(kk).SubItems(1).Text = 12
                    edited = True
                Case 22
                    Me.listValues.Items(kk).SubItems(1).Text = 12
                    edited = True
                Case 30
                    Me.listValues.Items(kk).SubItems(1).Text = 30
                    edited = True
                Case 35
                    Me.listValues.Items(kk).SubItems(1).Text = 30
                    edited = True
                Case 40
                    Me.listValues.Items(kk).SubItems(1).Text = 30
                    edited = True
                Case 50
                    Me.listValues.Items(kk).SubItems(1).Text = 199
                    edited = True
                Case 60
                    Me.listValues.Items(kk).SubItems(1).Text = 18
                    edited = True
                Case 80
                    Me.listValues.Items(kk).SubItems(1).Text = 199
                    edited = True
                Case 90
                    Me.listValues.Items(kk).SubItems(1).Text = 199
                    edited = True
                Case 99, 199
                    Me.listValues.Items(kk).SubItems(1).Text = 199
                    edited = True
                Case Else
            End Select
        Next kk
        ' Apply is enabled only when at least one row matched the table.
        If edited = True Then
            btOK.Enabled = True
        End If
    End Sub
End Class
End Namespace
