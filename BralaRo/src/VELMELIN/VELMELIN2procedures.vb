Option Compare Text

Namespace VELMELIN
''' <summary>
''' Copies a legend database into FolderOut and returns True once the copy is done. If asked, and
''' the user agrees, the legend is simplified on the way: a temporary copy has every unwanted table
''' dropped and is then compacted into FolderOut. The compacted copy keeps or loses its password
''' depending on DeletePwd. Otherwise the file is copied as it is. On every path, the matching .sho
''' files are then copied into ProjectFolder.
''' </summary>
Module VELMELIN2procedures


    '------------------------------------------------------------------------------------
    ' Funzione di shrink
    '------------------------------------------------------------------------------------
    Public Function CopyLegend(ByVal LegendIn As String, ByVal FolderOut As String, ByVal AskToShrinkDB As Boolean, Optional ByVal DeletePwd As Boolean = False) As Boolean
        ' False is returned only for a missing LegendIn. There is no Catch anywhere, so any later
        ' I/O or database error is thrown to the caller instead of giving False.
        CopyLegend = False
        If System.IO.File.Exists(LegendIn) = False Then Exit Function
        Dim JetPathOrig, JetPathTMP As String
        Dim JetTransform As JRO.JetEngine
        Dim MultipleChoice As Microsoft.VisualBasic.Collection
        Dim i As Long
        Dim JetDatabase As System.Data.OleDb.OleDbConnection
        Dim MapDatabase As System.Data.OleDb.OleDbCommand
        Dim MapReader As System.Data.OleDb.OleDbDataReader
        Dim SchemaTable As DataTable, SchemaColumns As DataTable
        Dim SchemaRow As DataRow
        Dim SchemaColumn As DataColumn
        Dim ConnectionString As String, ConnectionTarget As String, CurrentTable As String
        Dim SQLcommand() As String, SQLcommands As Long
        JetPathOrig = LegendIn
        ' When AskToShrinkDB is False, or the user answers No, the database is not simplified and
        ' only a plain file copy is made.
        If AskToShrinkDB = True Then
            If MsgBox(My.Resources.InfoVelmelinDoYouWantToSimplifyLegend, vbYesNo) = vbYes Then
                ' The working copy keeps the original untouched. For example, LegendIn
                ' "C:\L\Legend.mdb" with FolderOut "D:\Out" gives "D:\Out\Legend_TMP.mdb".
                JetPathTMP = FolderOut & "\" & System.IO.Path.GetFileNameWithoutExtension(JetPathOrig) & "_TMP.mdb"
                ' File.Delete does not throw for a missing file, so a leftover _TMP.mdb is cleared
                ' before File.Copy, which would fail on an existing target.
                System.IO.File.Delete(JetPathTMP)
                System.IO.File.Copy(JetPathOrig, JetPathTMP)
                '-------------------------------------------------------------------------------
                ' verifica tabelle
                '-------------------------------------------------------------------------------
                MultipleChoice = New Microsoft.VisualBasic.Collection
                ' SQLcommand is 1-based. The drops are collected during the schema loop and run
                ' after it, so no table is removed while the tables are still being listed.
                ReDim SQLcommand(1)

                JetDatabase = New System.Data.OleDb.OleDbConnection
                ' The connection opens the temporary copy in ReadWrite mode because the DROP TABLE
                ' commands below change it.
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & JetPathTMP & ";Mode=ReadWrite; Jet OLEDB:Database password=<DB_PASSWORD>"
                JetDatabase.ConnectionString = ConnectionString
                Try
                JetDatabase.Open()

                SchemaTable = JetDatabase.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, Nothing})

                For i = 0 To SchemaTable.Rows.Count - 1
                    If SchemaTable.Rows(i)("TABLE_TYPE").ToString = "TABLE" Then
                        CurrentTable = SchemaTable.Rows(i)("TABLE_NAME").ToString
                        MapDatabase = JetDatabase.CreateCommand
                        MapDatabase.CommandText = "SELECT * FROM [" & CurrentTable & "]"
                        MapDatabase.CommandType = CommandType.Text
                        MapReader = MapDatabase.ExecuteReader(CommandBehavior.KeyInfo)
                        SchemaColumns = MapReader.GetSchemaTable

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
                        ' The empty branch keeps tables that have all three columns. Every other
                        ' user table is queued for DROP.
                        If MultipleChoice.Contains("LCCCode") And MultipleChoice.Contains("LCCLevel") And MultipleChoice.Contains("MapCode") Then
                        Else
                            ' SQLcommands starts at 0, so the first drop goes to index 1. ReDim
                            ' Preserve grows the array one slot per table while keeping the
                            ' earlier commands.
                            SQLcommands = SQLcommands + 1
                            ReDim Preserve SQLcommand(SQLcommands)
                            SQLcommand(SQLcommands) = "DROP TABLE [" & CurrentTable & "]"
                        End If
                    End If
                Next
                SchemaTable = Nothing

                ' When every table has the three columns, SQLcommands stays 0 and this loop does
                ' nothing.
                For i = 1 To SQLcommands
                    MapDatabase = New System.Data.OleDb.OleDbCommand(SQLcommand(i), JetDatabase)
                    MapDatabase.ExecuteNonQuery()
                Next

                Finally
                ' MapReader is set to Nothing after each normal close. A reader is still open here
                ' only if an exception occurred partway through a table.
                If MapReader IsNot Nothing Then MapReader.Close()
                ' The connection must be closed before compacting, because CompactDatabase needs
                ' the source free.
                JetDatabase.Close()
                End Try
                JetDatabase = Nothing
                ' From here on JetPathOrig names the trimmed temporary file, which is the source
                ' for compaction and is deleted afterwards.
                JetPathOrig = JetPathTMP
                JetPathTMP = BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings.ProjectFolder & "\" & System.IO.Path.GetFileName(JetPathOrig)

                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & JetPathOrig & ";Mode=ReadWrite; Jet OLEDB:Database password=<DB_PASSWORD>"
                If DeletePwd = True Then
                    ConnectionTarget = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderOut & "\" & System.IO.Path.GetFileName(LegendIn) & ";Mode=ReadWrite; Jet OLEDB:Engine Type=5"
                Else
                    ConnectionTarget = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderOut & "\" & System.IO.Path.GetFileName(LegendIn) & ";Mode=ReadWrite; Jet OLEDB:Engine Type=5; Jet OLEDB:Database password=<DB_PASSWORD>"
                End If
                JetTransform = New JRO.JetEngine
                ' CompactDatabase fails if the target file already exists, so any earlier copy in
                ' FolderOut is deleted first.
                System.IO.File.Delete(FolderOut & "\" & System.IO.Path.GetFileName(LegendIn))
                ' CompactDatabase writes the compacted copy under LegendIn's own file name without
                ' the _TMP suffix, for example "D:\Out\Legend.mdb".
                JetTransform.CompactDatabase(ConnectionString, ConnectionTarget)
                ' The temporary _TMP.mdb is removed once the compacted copy exists.
                System.IO.File.Delete(JetPathOrig)
            Else
                JetPathTMP = FolderOut & "\" & System.IO.Path.GetFileName(JetPathOrig)
                System.IO.File.Delete(JetPathTMP)
                System.IO.File.Copy(JetPathOrig, JetPathTMP)
            End If
        Else
            JetPathTMP = FolderOut & "\" & System.IO.Path.GetFileName(JetPathOrig)
            System.IO.File.Delete(JetPathTMP)
            System.IO.File.Copy(JetPathOrig, JetPathTMP)
        End If

        ' Runs on every branch. .sho files beside LegendIn whose full path contains the legend's
        ' base name are copied into ProjectFolder, not FolderOut, replacing any existing copy.
        For Each FilePath As String In System.IO.Directory.GetFiles(System.IO.Path.GetDirectoryName(LegendIn), "*.sho")
            JetPathOrig = FilePath
            ' String.Contains is case-sensitive and ignores Option Compare Text. It tests the full
            ' path, so legend "Legend" matches "Legend_a.sho", and a folder whose name contains
            ' the base name makes every .sho file in it match.
            If JetPathOrig.Contains(System.IO.Path.GetFileNameWithoutExtension(LegendIn)) Then
                JetPathTMP = BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings.ProjectFolder & "\" & System.IO.Path.GetFileName(JetPathOrig)
                ' A .sho file that already sits in ProjectFolder is skipped, since deleting the
                ' target would delete the source before it could be copied.
                If System.IO.Path.GetFullPath(JetPathTMP) <> System.IO.Path.GetFullPath(JetPathOrig) Then
                System.IO.File.Delete(JetPathTMP)
                System.IO.File.Copy(JetPathOrig, JetPathTMP)
                End If
            End If
        Next
        ' True is returned only after the database copy and every matching .sho copy have
        ' completed.
        CopyLegend = True
    End Function

End Module
End Namespace
