' Edits a legend held as a table in a Jet database file. LegendLoad reads its rows into
' workClasses, ResetList shows them in listClasses, and selecting a row copies that class into the
' text boxes, whose TextChanged handler writes edits back into the same object. The add, delete
' and move buttons rearrange workClasses by copying field values between slots, so each object's
' Key keeps matching its 1-based position and collection key, and then rebuild the list. Nothing
' reaches the database until Save, which empties the table, inserts every class again and can
' write the root value into the companion _Fields table. Load opens the database at the path
' LegendLoad leaves in txtLegend.Tag, so that call comes first; Option Compare Text makes every
' string = and Select Case comparison here case-insensitive.
Option Compare Text
Imports System.Windows.Forms.SystemInformation
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.Common
Imports System
Imports System.Data.OleDb
Imports System.Text
Imports Excel = Microsoft.Office.Interop.Excel
Public Class velmelinEditLegend
    ' Options for legend setting
    Public FlagUserDefined As Boolean
    ''' <summary>
    ''' True only while SelectedIndexChanged fills the boxes, which tells ClassBox_TextChanged to
    ''' skip the duplicate-code check.
    ''' </summary>
    Public FlagSelecting As Boolean
    ''' <summary>
    ''' The legend's classes. A String index finds one by collection key and an Integer index by
    ''' 1-based position; because each Key equals its position, both give the same class.
    ''' </summary>
    Public workClasses As Collection

    ''' <summary>
    ''' Sends the reset command with this window's handle, pairing the owner command sent in Load,
    ''' and then refreshes the main viewer.
    ''' </summary>
    Private Sub velmelinEditLegend_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ShArcMF.TNLexecute("GOOGLE_RESET_OWNER " & CType(Me.Handle, Integer))
        MainForm.ShArcMultiViewerMain.Refresh()
    End Sub

    Private Sub velmelinEditLegend_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainForm.ShArcMF.TNLexecute("GOOGLE_SET_OWNER " & CType(Me.Handle, Integer))
        Me.Icon = BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings.AppIcon
        Me.Text = My.Resources.InfoEditLegend

        Me.butAdd.Text = My.Resources.ButtonNewClass
        Me.butDel.Text = My.Resources.ButtonDelClass
        Me.butSu.Text = My.Resources.ButtonMoveClassUp
        Me.butGiu.Text = My.Resources.ButtonMoveClassDown
        Me.butSave.Text = My.Resources.ButtonSaveChanges
        Me.butCancel.Text = My.Resources.ButtonCancel
        Me.lblLegend.Text = My.Resources.ButtonLegend
        Me.lblCode.Text = My.Resources.ButtonLCCScode
        Me.lblClassifiers.Text = My.Resources.ButtonLCCSclassifiers
        Me.lblUserLabel.Text = My.Resources.ButtonLCCSuserLabel
        Me.lblUserDescription.Text = My.Resources.ButtonLCCSuserDescription
        Me.lblVelmelinLabel.Text = My.Resources.ButtonLCCSlccsLabel
        Me.grpUserInfo.Text = My.Resources.ButtonLCCSuserInfo
        Me.grpVelmelinInfo.Text = My.Resources.ButtonLCCSlccsInfo
        ' The count shows the rows already in listClasses; ResetList rewrites this label whenever
        ' it rebuilds the list.
        Me.lblList.Text = My.Resources.ButtonLCCSlist & " (" & Me.listClasses.Items.Count & ")"
        Me.lblRoot.Text = My.Resources.ButtonLCCSroot
        ' A blank root defaults to USER, and txtRoot_TextChanged keeps it to at most six
        ' characters.
        If Trim(Me.txtRoot.Text) = String.Empty Then Me.txtRoot.Text = "USER"
        ' listClasses.Tag is cleared before the boxes so the TextChanged handler returns early,
        ' and blanking the boxes below writes nothing into workClasses.
        Me.listClasses.Tag = String.Empty
        Me.txtUserLabel.Tag = String.Empty
        Me.txtUserLabel.Text = String.Empty
        Me.txtUserDescription.Tag = String.Empty
        Me.txtUserDescription.Text = String.Empty
        Me.txtCode.Tag = String.Empty
        Me.txtCode.Text = String.Empty
        Me.txtClassifiers.Tag = String.Empty
        Me.txtClassifiers.Text = String.Empty
        Me.txtVELMELINLabel.Tag = String.Empty
        Me.txtVELMELINLabel.Text = String.Empty
        Dim objConn As OleDbConnection, objDT As DataTable, inIndex As Long
        Dim inbool As Boolean
        inbool = False
        ' The schema query only checks whether a table named after the legend plus _Fields exists;
        ' txtRoot is editable only then, and Save writes the root only when txtRoot is enabled.
        objConn = New OleDbConnection()
        objConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.txtLegend.Tag & ";Mode=ReadWrite"
        objConn.Open()
        ' Restrictions of all Nothing list every table-like object, and the DataTable is filled in
        ' full, so the connection can be closed before its rows are read.
        objDT = objConn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, Nothing})
        objConn.Dispose()
        For inIndex = 0 To objDT.Rows.Count - 1
            If objDT.Rows(inIndex)("TABLE_TYPE").ToString() = "TABLE" Then
                ' Only rows of type TABLE are tested, which leaves out views and system tables;
                ' for a legend named Foo, a table named FOO_FIELDS also matches.
                If LCase(objDT.Rows(inIndex)("TABLE_NAME").ToString()) = LCase(Me.txtLegend.Text & "_Fields") Then
                    inbool = True
                    Exit For
                End If
            End If
        Next
        If inbool Then
            Me.txtRoot.Enabled = True
        Else
            Me.txtRoot.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Reads every row of table LegendName into a fresh workClasses, numbering them 1, 2, 3 in
    ''' reader order, and records the name and path in txtLegend for Load and Save. FlagUserDefined
    ''' is set only for the legend named UserDefinedLegend, in any letter case, and decides whether
    ''' rows show user labels or codes. ResetList, not this method, fills listClasses. A database
    ''' error is thrown, so whenever the method returns, it returns True.
    ''' </summary>
    Public Function LegendLoad(ByVal MdbPath As String, ByVal LegendName As String) As Boolean
        Dim outbool As Boolean = False
        Dim fromDB As VelmelinClasses
        If LegendName = "UserDefinedLegend" Then
            Me.FlagUserDefined = True
        Else
            Me.FlagUserDefined = False
        End If
        Dim thisConnection = New OleDbConnection
        thisConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MdbPath & ";Mode=Read"
        thisConnection.Open()

        Dim myCommand = thisConnection.CreateCommand
        ' The table name is placed in brackets inside the SQL text because OLE DB parameters can
        ' stand only for values, not names.
        myCommand.CommandText = "SELECT * FROM [" & LegendName & "]"
        myCommand.CommandType = CommandType.Text

        Dim objReader As OleDbDataReader = myCommand.ExecuteReader
        workClasses = New Collection
        Dim i As Long = 0
        While (objReader.Read())
            i = i + 1
            fromDB = New VelmelinClasses
            ' Key is the row's 1-based position as a string and also its collection key below;
            ' every reorder keeps the two equal.
            fromDB.Key = CStr(i)
            ' The code column's first character is the group and the rest is the code shown in the
            ' list, so 1ABC splits into 1 and ABC.
            fromDB.Group = Mid(objReader.GetString(2), 1, 1)
            fromDB.CodeNoGroup = Mid(objReader.GetString(2), 2)
            fromDB.Code = objReader.Item(2).ToString
            fromDB.Classifiers = objReader.Item(3).ToString
            fromDB.UserLabel = objReader.Item(4).ToString
            fromDB.UserDescription = objReader.Item(5).ToString
            fromDB.VELMELINLabel = objReader.Item(6).ToString
            ' The same fields are assigned again by column name, and these later values are the
            ' ones kept.
            fromDB.Group = Mid(objReader("LCCCode"), 1, 1)
            fromDB.CodeNoGroup = Mid(objReader("LCCCode"), 2)
            fromDB.Code = objReader.Item("LCCCode").ToString
            ' A null LCCLevel becomes an empty string, so both the Classifiers box and the blank
            ' test in Save see no classifiers.
            If objReader("LCCLevel") Is System.DBNull.Value Then
                fromDB.Classifiers = String.Empty
            Else
                fromDB.Classifiers = objReader("LCCLevel")
            End If
            fromDB.UserLabel = objReader("LCCOwnLabel")
            fromDB.UserDescription = objReader("LCCOwnDescr")
            fromDB.VELMELINLabel = objReader("LCCLabel")
            ' DBNull.ToString gives an empty string, so a null MapCode is stored as blank and Save
            ' writes the Key in its place.
            fromDB.MapCode = objReader("MapCode").ToString
            ' Keys come from the running counter, so each Add gets a key not yet in the
            ' collection.
            workClasses.Add(fromDB, fromDB.Key)

        End While
        Me.listClasses.View = View.Tile
        ' Tiles as wide as the control and 16 pixels high give one class per row.
        Me.listClasses.TileSize = New Size(Me.listClasses.Width, 16)
        myCommand.Dispose()
        myCommand = Nothing
        thisConnection.Dispose()
        thisConnection = Nothing
        Me.txtLegend.Text = LegendName
        Me.txtLegend.Tag = MdbPath
        outbool = True
        Return outbool
    End Function
    ''' <summary>
    ''' Rebuilds listClasses from workClasses in collection order, so row index i holds the class at
    ''' position i + 1. The row text depends on FlagUserDefined and matches what
    ''' ClassBox_TextChanged writes back to the row.
    ''' </summary>
    Public Function ResetList() As Boolean
        Dim outBool As Boolean = False
        Me.listClasses.Items.Clear()
        For Each currFeat As VelmelinClasses In workClasses
            Dim add As ListViewItem
            If Me.FlagUserDefined Then
                add = Me.listClasses.Items.Add(currFeat.UserLabel)
            Else
                add = Me.listClasses.Items.Add(currFeat.CodeNoGroup)
            End If
            ' The Key in subitem 1 is how SelectedIndexChanged and butAdd find a row's class.
            add.SubItems.Add(currFeat.Key)
            add.ToolTipText = currFeat.UserDescription
        Next
        If Me.FlagUserDefined Then
            Me.txtUserLabel.ReadOnly = False
            Me.txtUserDescription.ReadOnly = False
            Me.txtCode.ReadOnly = False
            Me.txtClassifiers.ReadOnly = False
            Me.txtVELMELINLabel.ReadOnly = False
        Else
            Me.txtUserLabel.ReadOnly = False
            Me.txtUserDescription.ReadOnly = False
            Me.txtCode.ReadOnly = False
            Me.txtClassifiers.ReadOnly = False
            Me.txtVELMELINLabel.ReadOnly = False
        End If
        Dim current As ListViewItem
        ' Selecting the first row raises SelectedIndexChanged, which loads that class into the
        ' boxes; with no classes, nothing is selected.
        If Me.listClasses.Items.Count > 0 Then
            current = Me.listClasses.Items(0)
            current.Selected = True
            current.EnsureVisible()
        End If
        Me.listClasses.Focus()
        Me.lblList.Text = My.Resources.ButtonLCCSlist & " (" & Me.listClasses.Items.Count & ")"
        outBool = True
        Return outBool
    End Function
    ''' <summary>
    ''' Copies the selected class into the boxes and sets the move buttons: up is enabled when the
    ''' row is not first and down when it is not last, so with three rows and the third selected,
    ''' only up is on. With no selection it blanks Tags before Texts, and the TextChanged handler
    ''' exits because nothing is selected.
    ''' </summary>
    Private Sub listClasses_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listClasses.SelectedIndexChanged
        Dim lvw As ListView = CType(sender, ListView)
        Dim fromDB As VelmelinClasses
        ' FlagSelecting stays True while the boxes are filled, so the code box's duplicate check
        ' is skipped for values that came from the class itself; both exit paths set it back to
        ' False.
        Me.FlagSelecting = True
        If lvw.SelectedItems.Count < 1 Then
            Me.txtCode.Tag = ""
            Me.txtClassifiers.Tag = ""
            Me.txtUserLabel.Tag = ""
            Me.txtUserDescription.Tag = ""
            Me.txtVELMELINLabel.Tag = ""
            Me.txtCode.Text = ""
            Me.txtClassifiers.Text = ""
            Me.txtUserLabel.Text = ""
            Me.txtUserDescription.Text = ""
            Me.txtVELMELINLabel.Text = ""
            Me.FlagSelecting = False
            Exit Sub
        End If
        ' The subitem text is a String, so the Collection looks the class up by key rather than by
        ' position.
        fromDB = workClasses(lvw.SelectedItems.Item(0).SubItems(1).Text)
        ' listClasses.Tag and each box's Tag are set before its Text, because every Text
        ' assignment raises TextChanged, which finds the class through listClasses.Tag and reads
        ' the box's Tag.
        Me.listClasses.Tag = fromDB.Key
        Me.txtCode.Tag = fromDB.CodeNoGroup
        Me.txtClassifiers.Tag = fromDB.Classifiers
        Me.txtUserLabel.Tag = fromDB.UserLabel
        Me.txtUserDescription.Tag = fromDB.UserDescription
        Me.txtVELMELINLabel.Tag = fromDB.VELMELINLabel
        Me.txtCode.Text = fromDB.CodeNoGroup
        Me.txtClassifiers.Text = fromDB.Classifiers
        Me.txtUserLabel.Text = fromDB.UserLabel
        Me.txtUserDescription.Text = fromDB.UserDescription
        Me.txtVELMELINLabel.Text = fromDB.VELMELINLabel
        If Me.listClasses.Items.Count < 2 Then
            Me.butGiu.Enabled = False
            Me.butSu.Enabled = False
        Else
            If Me.listClasses.SelectedItems.Item(0).Index > 0 Then
                Me.butSu.Enabled = True
            Else
                Me.butSu.Enabled = False
            End If
            If Me.listClasses.SelectedItems.Item(0).Index < Me.listClasses.Items.Count - 1 Then
                Me.butGiu.Enabled = True
            Else
                Me.butGiu.Enabled = False
            End If
        End If
        Me.FlagSelecting = False
    End Sub
    ''' <summary>
    ''' Writes a box's edit into the class whose key is in listClasses.Tag, then stores the text as
    ''' that box's Tag. The sender's Name picks the field. The code and user label boxes refuse
    ''' blanks by putting back the Tag, and that assignment raises this handler again with the
    ''' restored value.
    ''' </summary>
    Private Sub ClassBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserLabel.TextChanged, txtUserDescription.TextChanged, txtCode.TextChanged, txtClassifiers.TextChanged, txtVELMELINLabel.TextChanged
        Dim toDB As VelmelinClasses
        ' Each box's Tag holds its last accepted value; with no class selected, or none loaded into
        ' the boxes yet (Load leaves listClasses.Tag blank), the change is not stored.
        If Me.listClasses.SelectedItems.Count < 1 OrElse Trim(Me.listClasses.Tag) = "" Then Exit Sub
        toDB = workClasses(Me.listClasses.Tag)
        Dim allF As VelmelinClasses
        Select Case sender.Name
            Case "txtCode"
                If Me.txtCode.Text = "" Then Me.txtCode.Text = Me.txtCode.Tag
                If Not (Me.FlagSelecting) Then
                    For Each allF In workClasses
                        ' A code clashes when any other class's full code equals its own group plus the
                        ' new text; on a clash the box reverts to the last accepted code.
                        If Not (allF Is toDB) AndAlso UCase(allF.Code) = UCase(allF.Group) & UCase(Me.txtCode.Text) Then
                            MsgBox(My.Resources.ErrorDuplicatedCode)
                            Me.txtCode.Text = Me.txtCode.Tag
                            Exit Sub
                        End If
                    Next
                End If
                ' The full code is rebuilt from the class's unchanged group, so with group 1 and
                ' text AB, Code becomes 1AB.
                toDB.CodeNoGroup = Me.txtCode.Text
                toDB.Code = toDB.Group & toDB.CodeNoGroup
                Me.txtCode.Tag = Me.txtCode.Text
                ' The row text changes only in the mode where ResetList shows the code, which
                ' keeps the list and the boxes in step.
                If Not (Me.FlagUserDefined) Then Me.listClasses.SelectedItems(0).Text = toDB.CodeNoGroup
            Case "txtClassifiers"
                toDB.Classifiers = Me.txtClassifiers.Text
                Me.txtClassifiers.Tag = Me.txtClassifiers.Text
            Case "txtUserLabel"
                If Me.txtUserLabel.Text = "" Then Me.txtUserLabel.Text = Me.txtUserLabel.Tag
                toDB.UserLabel = Me.txtUserLabel.Text
                ' MapCode follows the user label on every edit, as it does for classes created by
                ' butAdd.
                toDB.MapCode = toDB.UserLabel
                Me.txtUserLabel.Tag = Me.txtUserLabel.Text
                ' In user-defined mode the row shows the user label, so the row is updated here.
                If Me.FlagUserDefined Then Me.listClasses.SelectedItems(0).Text = toDB.UserLabel
            Case "txtUserDescription"
                toDB.UserDescription = Me.txtUserDescription.Text
                Me.txtUserDescription.Tag = Me.txtUserDescription.Text
                ' The row tooltip mirrors the description, as ResetList sets it.
                Me.listClasses.SelectedItems(0).ToolTipText = toDB.UserDescription
            Case "txtVELMELINLabel"
                toDB.VELMELINLabel = Me.txtVELMELINLabel.Text
                Me.txtVELMELINLabel.Tag = Me.txtVELMELINLabel.Text
        End Select
    End Sub
    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancel.Click
        ' The dialog result ends the modal dialog, as on the other dialogs; the form keeps its
        ' in-memory edits.
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Removes the selected class by shifting later classes up over it and dropping the last slot,
    ''' so positions stay contiguous and each Key still equals its position. The list is then
    ''' rebuilt and the row at the same index, or the new last row, is selected.
    ''' </summary>
    Private Sub butDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butDel.Click
        If Me.listClasses.SelectedItems.Count < 1 Then Exit Sub
        Dim toDb As VelmelinClasses, curr As VelmelinClasses
        ' itemy is the 1-based position of the selected class.
        Dim itemy As Integer = Me.listClasses.SelectedItems.Item(0).Index + 1
        ' Shifts every later class down one slot; CopyVelmelinClass also copies Key, so it is
        ' restamped. Example: with 4 classes and position 2 deleted, 3 goes to 2 and 4 to 3, then
        ' slot 4 is removed. Deleting the last class skips the loop.
        For counter As Integer = itemy To Me.workClasses.Count - 1
            toDb = workClasses(counter)
            curr = workClasses(counter + 1)
            Me.CopyVelmelinClass(curr, toDb)
            toDb.Key = CStr(counter)
        Next
        ' An Integer argument removes by position, here the last slot, whose collection key equals
        ' its position.
        Me.workClasses.Remove(Me.workClasses.Count)
        Me.ResetList()
        ' Deleting position 3 of 3 leaves two rows, so itemy drops to 2 and row index 1 is
        ' selected; an emptied list leaves nothing selected.
        If Me.listClasses.Items.Count <= itemy Then itemy = Me.listClasses.Items.Count
        If itemy < 1 Then Exit Sub
        Me.listClasses.Items.Item(itemy - 1).Selected = True
        Me.listClasses.Items.Item(itemy - 1).EnsureVisible()
        Me.listClasses.Focus()
    End Sub
    ''' <summary>
    ''' Asks for a code, rejects blanks and codes already present in group 1, and inserts a new
    ''' class right after the selected one, or at the end when nothing is selected. With five
    ''' classes and row 2 selected, startPoint is 3 and begin is 6: slot 6 is added, the loop copies
    ''' 5 to 6, 4 to 5 and 3 to 4, and slot 3 is then filled with the new class.
    ''' </summary>
    Private Sub butAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butAdd.Click
        Dim toDB As VelmelinClasses, curr As VelmelinClasses
        Dim newItem As ListViewItem
        Dim tmpTxt As String = Trim(InputBox(My.Resources.InfoVelmelinInsertUniqueCode))
        Dim startPoint As Integer
        Dim begin As Integer
        Dim tot As Integer
        Dim allF As VelmelinClasses
        If tmpTxt = "" Then Exit Sub
        For Each allF In workClasses
            ' New classes always get group 1, so the check compares against 1 plus the typed code,
            ' and Option Compare Text makes the match case-insensitive.
            If UCase(allF.Code) = CStr(1) & tmpTxt Then
                MsgBox(My.Resources.ErrorDuplicatedCode)
                Exit Sub
            End If
        Next
        If Me.listClasses.SelectedItems.Count < 1 Then
            startPoint = Me.workClasses.Count + 1
        Else
            toDB = workClasses(Me.listClasses.SelectedItems(0).SubItems(1).Text)
            ' Key is a numeric string and adding 1 converts it, so Key 3 gives startPoint 4.
            startPoint = CInt(toDB.Key + 1)
        End If
        begin = Me.workClasses.Count + 1
        toDB = New VelmelinClasses
        ' The new, empty object is added under the next free key, so the collection grows by one
        ' slot before the shift.
        workClasses.Add(toDB, CStr(begin))
        ' With nothing selected, startPoint equals begin, the loop does not run, and the new
        ' object itself is filled below.
        For counter As Integer = begin To startPoint + 1 Step -1
            toDB = workClasses(counter)
            curr = workClasses(counter - 1)
            CopyVelmelinClass(curr, toDB)
            toDB.Key = CStr(counter)
        Next
        toDB = workClasses(startPoint)
        toDB.Key = CStr(startPoint)
        toDB.Group = CStr(1)
        toDB.CodeNoGroup = tmpTxt
        toDB.Code = toDB.Group & toDB.CodeNoGroup
        toDB.Classifiers = ""
        ' The defaults use the new key, so an insert at position 3 is labelled User label 3 and
        ' Description 3; only classes created here get LC and LPos set.
        toDB.UserLabel = "User label " & toDB.Key
        toDB.UserDescription = "Description " & toDB.Key
        toDB.VELMELINLabel = ""
        toDB.LC = toDB.Key
        toDB.LPos = 1
        toDB.MapCode = toDB.UserLabel
        Me.ResetList()
        ' Row index startPoint - 1 holds the new class, because ResetList lists classes in
        ' position order.
        newItem = Me.listClasses.Items.Item(startPoint - 1)
        newItem.Selected = True
        newItem.EnsureVisible()
        Me.listClasses.Focus()
    End Sub
    ''' <summary>
    ''' Moves the selected class one place up by swapping it with its neighbour; the first row has
    ''' nowhere to go.
    ''' </summary>
    Private Sub butSu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butSu.Click
        If Me.listClasses.SelectedItems.Count < 1 Then Exit Sub
        Dim begin As Integer
        ' ListView indexes are 0-based and collection positions are 1-based, hence the + 1.
        begin = Me.listClasses.SelectedItems.Item(0).Index + 1
        If begin = 1 Then Exit Sub
        ShiftClasses(begin, begin - 1)
    End Sub
    ''' <summary>
    ''' Moves the selected class one place down; the last row, where begin equals the row count,
    ''' stays where it is.
    ''' </summary>
    Private Sub butGiu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butGiu.Click
        If Me.listClasses.SelectedItems.Count < 1 Then Exit Sub
        Dim begin As Integer
        begin = Me.listClasses.SelectedItems.Item(0).Index + 1
        If begin = listClasses.Items.Count Then Exit Sub
        ShiftClasses(begin, begin + 1)
    End Sub
    ''' <summary>
    ''' Replaces the legend table's rows with workClasses, writes the root into the _Fields table
    ''' when allowed, closes the connection and returns OK. Only this handler writes to the
    ''' database, so edits made before leaving by Cancel are not stored.
    ''' </summary>
    Private Sub butSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butSave.Click
        Dim objConn As New OleDbConnection
        objConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.txtLegend.Tag & ";Mode=ReadWrite"
        objConn.Open()

        Dim objCommand As OleDbCommand
        objCommand = objConn.CreateCommand()
        ' Every existing row is removed first, so the table ends up holding exactly the classes in
        ' workClasses, in position order of insertion.
        objCommand.CommandText = "DELETE * FROM " & Me.txtLegend.Text
        objCommand.CommandType = CommandType.Text

        objCommand.ExecuteNonQuery()
        For Each currFeat As VelmelinClasses In workClasses
            ' LegendLoad never sets LC or LPos, so classes read from the database store 0 for
            ' both, while classes created by butAdd store their key and 1.
            Dim T1 As Object = IIf(currFeat.LC Is Nothing, CObj("0"), CObj(currFeat.LC))
            Dim T2 As Object = currFeat.LPos
            ' A blank or whitespace value is stored as the class's Key instead, so a class at
            ' position 4 with no classifiers writes 4.
            Dim T3 As Object = IIf(Trim(currFeat.Code) <> "", currFeat.Code, currFeat.Key)
            ' The fourth column always receives 0.
            Dim T4 As Object = 0
            Dim T5 As Object = IIf(Trim(currFeat.Classifiers) <> "", currFeat.Classifiers, currFeat.Key)
            Dim T6 As Object = IIf(Trim(currFeat.UserLabel) <> "", currFeat.UserLabel, currFeat.Key)
            Dim T7 As Object = IIf(Trim(currFeat.UserDescription) <> "", currFeat.UserDescription, currFeat.Key)
            Dim T8 As Object = IIf(Trim(currFeat.VELMELINLabel) <> "", currFeat.VELMELINLabel, currFeat.Key)
            Dim T9 As Object = IIf(Trim(currFeat.MapCode) <> "", currFeat.MapCode, currFeat.Key)
            ' No column list is given, so the nine values fill the table's columns in their
            ' defined order.
            objCommand.CommandText = "INSERT INTO " & _
            Me.txtLegend.Text & " VALUES ( ? , ? , ? , ? , ? , ? , ? , ? , ? ) ;"
            ' The command is reused, so the previous row's parameters are cleared; OLE DB binds ?
            ' markers by order, and the @ names only label them.
            objCommand.Parameters.Clear()
            objCommand.Parameters.AddWithValue("@T1", T1)
            objCommand.Parameters.AddWithValue("@T2", T2)
            objCommand.Parameters.AddWithValue("@T3", T3)
            objCommand.Parameters.AddWithValue("@T4", T4)
            objCommand.Parameters.AddWithValue("@T5", T5)
            objCommand.Parameters.AddWithValue("@T6", T6)
            objCommand.Parameters.AddWithValue("@T7", T7)
            objCommand.Parameters.AddWithValue("@T8", T8)
            objCommand.Parameters.AddWithValue("@T9", T9)
            objCommand.ExecuteNonQuery()
        Next
        objCommand.Dispose()
        objCommand = Nothing
        ' The root is written only when it is not blank and txtRoot is enabled, which Load does
        ' only when it finds the _Fields table.
        If Not (Trim(Me.txtRoot.Text) = String.Empty) And Me.txtRoot.Enabled Then
            objCommand = objConn.CreateCommand()
            ' The _Fields table is emptied, and then one row gets the root text in all three
            ' columns.
            objCommand.CommandText = "DELETE * FROM " & Me.txtLegend.Text & "_Fields"
            objCommand.CommandType = CommandType.Text
            objCommand.ExecuteNonQuery()
            objCommand.CommandText = "INSERT INTO " & _
            Me.txtLegend.Text & "_Fields VALUES ( ? , ? , ? ) ;"
            objCommand.Parameters.AddWithValue("@R1", Me.txtRoot.Text)
            objCommand.Parameters.AddWithValue("@R2", Me.txtRoot.Text)
            objCommand.Parameters.AddWithValue("@R3", Me.txtRoot.Text)
            objCommand.ExecuteNonQuery()
            objCommand.Dispose()
            objCommand = Nothing
        End If
        objConn.Dispose()
        objConn = Nothing
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Swaps the contents of positions PositionFrom and PositionTo through a temporary object, then
    ''' restamps both Keys because CopyVelmelinClass copied the other slot's Key in. The list is
    ''' rebuilt and the row at PositionTo selected, so the selection follows the moved class: moving
    ''' position 3 up swaps 3 and 2 and selects row index 1. The buttons only pass neighbours inside
    ''' the list.
    ''' </summary>
    Friend Function ShiftClasses(ByVal PositionFrom As Integer, ByVal PositionTo As Integer) As Boolean
        Dim outbool As Boolean = False
        Dim temp As New VelmelinClasses, Start As VelmelinClasses, Stop2 As VelmelinClasses
        Dim current As ListViewItem
        Start = workClasses(PositionFrom)
        Stop2 = workClasses(PositionTo)
        CopyVelmelinClass(Stop2, temp)
        CopyVelmelinClass(Start, Stop2)
        Stop2.Key = CStr(PositionTo)
        CopyVelmelinClass(temp, Start)
        Start.Key = CStr(PositionFrom)
        Me.ResetList()
        current = Me.listClasses.Items(PositionTo - 1)
        current.Selected = True
        current.EnsureVisible()
        Me.listClasses.Focus()
        outbool = True
        Return outbool
    End Function
    ''' <summary>
    ''' Overwrites every field of ClassTo with ClassFrom's, Key included, so callers that move data
    ''' between slots set Key again afterwards; the objects stay in their collection slots, and the
    ''' function always returns True.
    ''' </summary>
    Friend Function CopyVelmelinClass(ByRef ClassFrom As VelmelinClasses, ByRef ClassTo As VelmelinClasses) As Boolean
        Dim Result As Boolean = False
        ClassTo.Key = ClassFrom.Key
        ClassTo.Classifiers = ClassFrom.Classifiers
        ClassTo.Code = ClassFrom.Code
        ClassTo.CodeNoGroup = ClassFrom.CodeNoGroup
        ClassTo.Group = ClassFrom.Group
        ClassTo.VELMELINLabel = ClassFrom.VELMELINLabel
        ClassTo.UserDescription = ClassFrom.UserDescription
        ClassTo.UserLabel = ClassFrom.UserLabel
        ClassTo.LC = ClassFrom.LC
        ClassTo.LPos = ClassFrom.LPos
        ClassTo.MapCode = ClassFrom.MapCode
        Result = True
        Return Result
    End Function
    Private Sub txtRoot_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoot.TextChanged
        ' Cuts the root to six characters; the assignment raises this handler again, which then
        ' leaves the text alone.
        If (Me.txtRoot.Text.Length > 6) Then Me.txtRoot.Text = Me.txtRoot.Text.ToString.Substring(0, 6)
    End Sub
    ''' <summary>
    ''' One legend class. Key holds its 1-based position as a string and must equal the key it was
    ''' added under in workClasses, since list rows find their class through that key. LC and LPos
    ''' are not read from the database.
    ''' </summary>
    Friend Class VelmelinClasses
        Public LC As String
        Public LPos As Integer
        Public Key As String
        Public Code As String
        Public Group As String
        Public CodeNoGroup As String
        Public Classifiers As String
        Public UserLabel As String
        Public UserDescription As String
        Public VELMELINLabel As String
        Public MapCode As String
    End Class
End Class
