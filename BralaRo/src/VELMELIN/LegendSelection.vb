' Opens a land-cover legend file for a theme. A .velmelin file is read through VELMELIN3procedures
' and loaded into the control, while an .mdb file is scanned over OLE DB for tables that qualify
' as legends. The collected names and class counts are kept in 1-based arrays and fed to the
' velmelinOpenLegend dialog through locResetLegends and locResetFields. The chosen fields are then
' pushed to the VELMELIN settings in the order reset, edit, apply. The editor's owner is set to
' the dialog before it opens and reset after it closes, and Option Compare Text makes the module's
' = and <> string comparisons case-insensitive.
Option Compare Text

Namespace VELMELIN
Module LegendSelection

    ''' <summary>
    ''' Loads a legend from a .velmelin or .mdb file, lets the user choose the legend and its code,
    ''' label, percentage and diameter fields, then applies them to aCurrentTheme. aLCCSlegend is
    ''' written only when the result is OK, and only after the settings have been applied.
    ''' </summary>
    Public Function LCCSloadLegendFromFile(ByRef ShArc As AxTNXEDITORLib.AxTNxeditor, ByVal aLCCSfile As String, ByRef aLCCSlegend As String, ByVal aCurrentTheme As String, Optional ByVal ForceAskUser As Boolean = False) As DialogResult
        Dim Vcheck As Boolean
        Dim VmyCursor As Cursor = System.Windows.Forms.Cursor.Current   ' salva current cursor
        Dim VCODEfield, VUSERLABELfield, VPERCfield, VDIAMfield As String
        Dim aDialogResult As DialogResult = DialogResult.Abort
        Dim ListaLegends() As String, LegendsClasses() As Long
        Dim NumeroLegende As Long, NumeroClassi As Long
        Dim CurrentTable As String
        Dim CurrentLegend As String
        Dim MultipleChoice As New Microsoft.VisualBasic.Collection
        Dim i As Integer
        Dim MapTable() As String
        Dim JetDatabase As System.Data.OleDb.OleDbConnection
        Dim MapDatabase As System.Data.OleDb.OleDbCommand
        Dim MapReader As System.Data.OleDb.OleDbDataReader
        Dim SchemaTable As DataTable, SchemaColumns As DataTable
        Dim SchemaRow As DataRow
        Dim SchemaColumn As DataColumn
        ' Index 0 of these three arrays is never used and entries start at 1, so when nothing is
        ' found the upper bound stays 0 and the dialog list stays empty.
        ReDim MapTable(0)
        ReDim ListaLegends(0)
        ReDim LegendsClasses(0)
        Dim myForm As velmelinOpenLegend
        Dim LegendType As String = String.Empty

        '//////////////////////////////////////////////////////////////////////////////////////////////////////////
        ' verifica se esistono legende
        '//////////////////////////////////////////////////////////////////////////////////////////////////////////
        LCCSloadLegendFromFile = DialogResult.Abort

        NumeroLegende = 0 : NumeroClassi = 0 : Vcheck = False
        VCODEfield = "" : VUSERLABELfield = "" : VPERCfield = "" : VDIAMfield = ""
        CurrentLegend = ""
        ' A missing file returns Abort, the value set just above, before any dialog or database
        ' work.
        If Not System.IO.File.Exists(aLCCSfile) Then Exit Function

        '//////////////////////////////////////////////////////////////////////////////////////////////////////////
        ' copy into executable folder -> file hao cambiato path
        '   + verifica esistenza shapes richieste e campi assenti
        '//////////////////////////////////////////////////////////////////////////////////////////////////////////
        If System.IO.Path.GetExtension(aLCCSfile).ToLower = ".velmelin" Then
            ' A .velmelin file holds one legend, so both arrays get exactly one used slot, index
            ' 1.
            ReDim ListaLegends(1)
            ReDim LegendsClasses(1)
            Dim VELMELIN3_name As String = VELMELIN3procedures.LegendInfo(aLCCSfile, VELMELIN3procedures.VELMELIN3legendInfoType.Name)
            ' The class count comes back as text and is converted here; LegendInfo sums the lines
            ' of the elements and LC_MixedClasses keys.
            Dim VELMELIN3_elements As Long = CType(VELMELIN3procedures.LegendInfo(aLCCSfile, VELMELIN3procedures.VELMELIN3legendInfoType.CountClasses), Long)
            ' The legend is loaded into the control whether or not the checks below pass.
            VELMELIN3procedures.Load(aLCCSfile)
            ' Only a named legend with at least one class sets Vcheck, which opens the dialog
            ' unless ForceAskUser already forces it.
            If Not VELMELIN3_name = String.Empty And VELMELIN3_elements > 0 Then
                System.Windows.Forms.Cursor.Current = VmyCursor
                ListaLegends(1) = VELMELIN3_name
                LegendsClasses(1) = VELMELIN3_elements
                Vcheck = True
                CurrentLegend = ListaLegends(1)
                LegendType = "LCS3"
            End If
        ElseIf System.IO.Path.GetExtension(aLCCSfile).ToLower = ".mdb" Then
            '-------------------------------------------------------------------------------
            ' verifica tabelle
            '-------------------------------------------------------------------------------

            JetDatabase = New System.Data.OleDb.OleDbConnection
            JetDatabase.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & aLCCSfile & ";Mode=Read; Jet OLEDB:Database password=<DB_PASSWORD>"
            JetDatabase.Open()

            ' With every restriction Nothing, the schema lists tables, views and system tables
            ' alike; the TABLE_TYPE test below keeps only user tables.
            SchemaTable = JetDatabase.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, Nothing})

            For i = 0 To SchemaTable.Rows.Count - 1

                If SchemaTable.Rows(i)("TABLE_TYPE").ToString = "TABLE" Then
                    CurrentTable = SchemaTable.Rows(i)("TABLE_NAME").ToString
                    NumeroClassi = NumeroClassi + 1
                    ' NumeroClassi counts every user table, qualifying or not, so
                    ' MapTable(1..NumeroClassi) lets the single-legend case find its _fields table
                    ' later.
                    ReDim Preserve MapTable(NumeroClassi)
                    MapTable(NumeroClassi) = CurrentTable
                    '------------------------------
                    'verifica esistenza campi
                    '------------------------------
                    MapDatabase = JetDatabase.CreateCommand
                    MapDatabase.CommandText = "SELECT * FROM [" & CurrentTable & "]"
                    MapDatabase.CommandType = CommandType.Text
                    MapReader = MapDatabase.ExecuteReader(CommandBehavior.KeyInfo)
                    ' The schema table has one row per column of the queried table, and its
                    ' ColumnName column carries that column's name.
                    SchemaColumns = MapReader.GetSchemaTable

                    ' The collection is reused for each table, so it is cleared before this
                    ' table's column names are added as keys.
                    MultipleChoice.Clear()
                    For Each SchemaRow In SchemaColumns.Rows
                        For Each SchemaColumn In SchemaColumns.Columns
                            If String.Compare(SchemaColumn.ColumnName, "ColumnName", True) = 0 Then
                                MultipleChoice.Add(SchemaRow(SchemaColumn).ToString, SchemaRow(SchemaColumn).ToString)
                            End If
                        Next
                    Next

                    MapReader.Close()
                    MapReader = Nothing
                    ' A table counts as a legend only if it has the LPos, LCCCode, LCCLevel and
                    ' MapCode columns and at least one row; Collection key lookup ignores case.
                    If MultipleChoice.Contains("LPos") And MultipleChoice.Contains("LCCCode") And MultipleChoice.Contains("LCCCode") And MultipleChoice.Contains("LCCLevel") And MultipleChoice.Contains("MapCode") Then
                        MapDatabase.CommandText = "SELECT COUNT(*) FROM [" & CurrentTable & "]"
                        If Int(MapDatabase.ExecuteScalar) > 0 Then
                            NumeroLegende = NumeroLegende + 1
                            ReDim Preserve ListaLegends(NumeroLegende)
                            ListaLegends(NumeroLegende) = CurrentTable
                            ReDim Preserve LegendsClasses(NumeroLegende)
                            ' The row count is shown as the legend's class count, so a qualifying
                            ' table with 25 rows is listed with 25.
                            LegendsClasses(NumeroLegende) = Int(MapDatabase.ExecuteScalar)
                        End If
                    End If
                End If
            Next

            ' Vcheck is set for any opened .mdb; the no-legend case below still leaves with
            ' Cancel.
            Vcheck = True

            ' With no legend the user is told and nothing is shown. With exactly one, it is
            ' preselected and its type is read from its _fields table. With several, the type
            ' stays VELMELIN and the user chooses.
            Select Case NumeroLegende
                Case 0
                    MsgBox(My.Resources.ErrorVelmelinNoLegend)
                    LCCSloadLegendFromFile = DialogResult.Cancel
                    SchemaTable = Nothing
                    JetDatabase.Close() : JetDatabase = Nothing
                    Exit Function
                Case 1
                    CurrentLegend = ListaLegends(1)
                    If LCase(ListaLegends(1)) = "userdefinedlegend" Then
                        LegendType = "USER"
                    Else
                        LegendType = "VELMELIN"
                    End If
                    For i = 1 To NumeroClassi
                        ' The companion table is matched by name in lower case, so a legend table
                        ' Forest pairs with forest_fields.
                        If LCase(MapTable(i)) = LCase(ListaLegends(1)) & "_fields" Then
                            MapDatabase = JetDatabase.CreateCommand
                            MapDatabase.CommandText = "SELECT * FROM [" & MapTable(i) & "]"
                            MapDatabase.CommandType = CommandType.Text
                            MapReader = MapDatabase.ExecuteReader(CommandBehavior.KeyInfo)
                            MapReader.Read()
                            ' If the _fields table has no row or no CODEfield column, the error is
                            ' ignored and LegendType keeps USER or VELMELIN.
                            On Error Resume Next
                            LegendType = UCase(MapReader("CODEfield").ToString)
                            On Error GoTo 0
                            aDialogResult = DialogResult.OK
                            Exit For
                        End If
                    Next
                    GoTo padella
                Case Else
            End Select

            Vcheck = True
            ' With several legends no single _fields table is read, so the VELMELIN field set is
            ' assumed.
            LegendType = "VELMELIN"
' The single-legend case jumps here, past the VELMELIN default, so the type read from _fields is kept.
' The connection is closed on both paths.
padella:
            SchemaTable = Nothing
            JetDatabase.Close() : JetDatabase = Nothing
        End If
        '-------------------------------------------------------------------------------
        ' apre la finestra per selezionare la legenda
        '-------------------------------------------------------------------------------
        If Vcheck = True Or ForceAskUser Then

            myForm = New velmelinOpenLegend
            ' The form's window handle is passed to the editor as owner before the dialog opens;
            ' the matching reset runs after it closes.
            ShArc.TNLexecute("GOOGLE_SET_OWNER " & myForm.Handle.ToString)

            myForm.txtFile.Text = aLCCSfile
            locResetLegends(myForm, ListaLegends, LegendsClasses)

            ' .velmelin legends have no diameter field, so those controls are hidden and the diameter
            ' is later sent empty.
            If System.IO.Path.GetExtension(aLCCSfile).ToLower = ".velmelin" Then
                myForm.lblPERC.Tag = "VELMELIN3"
                myForm.lblDIAM.Visible = False
                myForm.cmbDIAM.Visible = False
            Else
                myForm.lblPERC.Tag = "VELMELIN2"
                myForm.lblDIAM.Visible = True
                myForm.cmbDIAM.Visible = True
            End If

            ' LegendType is handed on as RootFields together with the theme's polygon attribute
            ' names.
            locResetFields(ShArc, myForm, aCurrentTheme, LegendType)
            myForm.ResetButtons()

            ' The dialog is modal and owned by MainForm; its result replaces any value set while
            ' scanning the database.
            aDialogResult = myForm.ShowDialog(My.Forms.MainForm)

            If aDialogResult = Windows.Forms.DialogResult.OK Then
                VCODEfield = myForm.cmbCODE.Text
                VUSERLABELfield = myForm.cmbUSERLABEL.Text
                VPERCfield = myForm.cmbPERC.Text
                If System.IO.Path.GetExtension(aLCCSfile).ToLower = ".velmelin" Then
                    VDIAMfield = String.Empty
                Else
                    VDIAMfield = myForm.cmbDIAM.Text
                End If
                ' Only the first selected row gives the legend name, so a row must be selected
                ' when the dialog returns OK.
                CurrentLegend = myForm.lstLegends.SelectedItems(0).Text
            End If
            ShArc.TNLexecute("GOOGLE_RESET_OWNER " & myForm.Handle.ToString)
        Else
            ' Without a usable legend and without ForceAskUser nothing is shown and Abort is
            ' returned.
            Return DialogResult.Abort
        End If
        ' Only OK continues to the settings below; Cancel or any other result is returned as is,
        ' so no settings change.
        Select Case aDialogResult
            Case DialogResult.OK
            Case Windows.Forms.DialogResult.Abort
                Return DialogResult.Abort
            Case Else
                Return aDialogResult
        End Select

        '-------------------------------------------------------------------------------
        ' fields in tabella
        '-------------------------------------------------------------------------------

        BralaRo.GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.ResetSettings()
        ' The fields are sent as one space-separated string in the order code, label, percentage,
        ' diameter. An .velmelin legend yields a trailing space, for example "CODE LABEL PERC ".
        BralaRo.GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.EditSettings(0, VCODEfield & " " & VUSERLABELfield & " " & VPERCfield & " " & VDIAMfield)
        '-------------------------------------------------------------------------------
        ' set legenda e tema
        '-------------------------------------------------------------------------------
        BralaRo.GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.ApplySettings(ShArc, aCurrentTheme, aLCCSfile, CurrentLegend)

        LCCSloadLegendFromFile = DialogResult.OK
        aLCCSlegend = CurrentLegend
        ' Once a legend is applied, the labels box on the legend form starts unchecked and the
        ' editor is switched to legend mode.
        My.Forms.velmelinLegend.chkLabels.Checked = False
        ShArc.TNLexecute("VELMELIN3_LEGEND_MODE ON")
    End Function
    ''' <summary>
    ''' Fills the dialog list with one row per legend, its name and class count, reading both arrays
    ''' from index 1 so slot 0 is skipped; arrays with upper bound 0 give an empty list.
    ''' </summary>
    Private Sub locResetLegends(ByRef myForm As velmelinOpenLegend, ByVal ListaLegends() As String, ByVal LegendsClasses() As Long)
        Dim i As Long
        myForm.lstLegends.Items.Clear()
        myForm.lstLegends.Columns.Clear()
        myForm.lstLegends.Columns.Add(My.Resources.InfoVelmelinLegendName)
        myForm.lstLegends.Columns.Add(My.Resources.InfoVelmelinNumberOfClasses)
        myForm.lstLegends.Columns(0).Width = 200
        myForm.lstLegends.Columns(1).Width = 130

        ' HideSelection False keeps the chosen row highlighted when the list loses focus.
        myForm.lstLegends.HideSelection = False
        myForm.lstLegends.CheckBoxes = False
        Dim newItemLIST As System.Windows.Forms.ListViewItem
        For i = 1 To ListaLegends.GetUpperBound(0)
            newItemLIST = myForm.lstLegends.Items.Add(ListaLegends(i))
            ' The Long count is converted to text for the subitem.
            newItemLIST.SubItems.Add(LegendsClasses(i))
        Next
    End Sub
    ''' <summary>
    ''' Asks the editor for the polygon attribute names of CurrentTheme, with the theme name between
    ''' pipes, passes them and RootFields to the form, and then fills its combo boxes.
    ''' </summary>
    Public Sub locResetFields(ByRef ShArc As AxTNXEDITORLib.AxTNxeditor, ByRef myForm As velmelinOpenLegend, ByVal CurrentTheme As String, ByVal RootFields As String)
        myForm.FillFieldsCollection(ShArc.TNLrequest("THEME_ATTRIBUTE_NAMES |" & CurrentTheme & "| POLYGON"), RootFields)
        myForm.FillFieldsComboBoxes()

        ' The first code field is preselected only when fields exist and the code list has
        ' entries, so a theme with no attributes leaves it blank.
        If myForm.FieldsCollection.Count >= 1 And myForm.cmbCODE.Items.Count > 0 Then
            myForm.cmbCODE.SelectedIndex = 0
        End If
    End Sub

End Module
End Namespace
