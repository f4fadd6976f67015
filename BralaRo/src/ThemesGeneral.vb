' Mirrors the themes of the editor control in a name-keyed dictionary of Theme objects, using each
' Theme.Index as a 1-based position that the methods keep contiguous. NewTheme, RenameTheme,
' DeleteTheme and MoveTheme first send a command to the control, then update the dictionary,
' shifting neighbouring indexes and re-sorting through SortListByIndex. Positional lookups clamp
' the requested position into 1..Count and scan every entry for a matching Index; name lookups
' scan for a matching InternalName. The dictionary is a shared field, so all instances work on one
' list, and each constructor call starts that list afresh.
Option Compare Text
Imports GeoVISpro

Partial Public Class ThemesPRO
      ''' <summary>
      ''' This class manages information about every theme that is displayed in GVSPro, taking into account the ZOrder.
      ''' </summary>
      Public Class ThemesGeneral
            ''' <summary>
            ''' Editor control that receives every command sent by this class, kept from the
            ''' constructor.
            ''' </summary>
            Private tShArc As AxTNXEDITORLib.AxTNxeditor
            ''' <summary>
            ''' Shared, so every ThemesGeneral instance reads and changes the same dictionary. Key
            ''' lookups are case-sensitive, while the name scans below compare InternalName
            ''' case-insensitively under Option Compare Text.
            ''' </summary>
            Private Shared tListThemes As Dictionary(Of String, Theme)

            Public Sub New(ByRef ShArc As AxTNXEDITORLib.AxTNxeditor)
                  tShArc = ShArc
                  ' Each construction replaces the shared dictionary with an empty one, dropping
                  ' themes recorded through any earlier instance.
                  tListThemes = New Dictionary(Of String, Theme)
            End Sub

            ''' <summary>
            ''' Removes from the list only, never from the control, every theme whose type flag is
            ''' True. Unknown themes always stay. Remaining themes are renumbered in order, so
            ''' removing Index 2 of 1..3 leaves 1 and 2.
            ''' </summary>
            Public Sub Clear(Optional ByVal FlagVector As Boolean = True, Optional ByVal FlagRaster As Boolean = True, Optional ByVal FlagRDE As Boolean = True, Optional ByVal FlagReference As Boolean = True)
                  Dim VariousStuff As Object
                  ' Keys are collected first, because removing entries from a Dictionary while
                  ' enumerating it throws InvalidOperationException.
                  Dim ColThms As New Collection
                  For Each tmpKeyPair As KeyValuePair(Of String, Theme) In tListThemes
                        If tmpKeyPair.Value.ThemeType = GeoVISpro.ThemeType.Vector And FlagVector = True Then
                              ColThms.Add(tmpKeyPair.Key)
                        ElseIf tmpKeyPair.Value.ThemeType = GeoVISpro.ThemeType.Raster And FlagRaster = True Then
                              ColThms.Add(tmpKeyPair.Key)
                        ElseIf tmpKeyPair.Value.ThemeType = GeoVISpro.ThemeType.RDE And FlagRDE = True Then
                              ColThms.Add(tmpKeyPair.Key)
                        ElseIf tmpKeyPair.Value.ThemeType = GeoVISpro.ThemeType.Reference And FlagReference = True Then
                              ColThms.Add(tmpKeyPair.Key)
                        End If
                  Next
                  If ColThms.Count > 0 Then
                        For Each VariousStuff In ColThms
                              ' The index is read after earlier removals have already shifted the
                              ' rest, so each removal closes its own gap. Removing positions 2 and
                              ' 3 of 1..4 leaves the former 4 at 2.
                              Dim RemovedIndex As Integer = tListThemes.Item(VariousStuff).Index
                              tListThemes.Remove(VariousStuff)
                              For Each tmpKeyPair As KeyValuePair(Of String, Theme) In tListThemes
                                    If tmpKeyPair.Value.Index > RemovedIndex Then
                                          ' Changing Index on a Theme object does not modify the
                                          ' dictionary itself, so this enumeration stays valid.
                                          tmpKeyPair.Value.Index = tmpKeyPair.Value.Index - 1
                                    End If
                              Next
                        Next
                  End If
            End Sub

            ''' <summary>
            ''' Unknown themes match no Case and are never counted. With two Vector themes and one
            ''' Raster theme, CountThemes(FlagRaster:=False) returns 2 and the default call returns
            ''' 3.
            ''' </summary>
            Public Function CountThemes(Optional ByVal FlagVector As Boolean = True, Optional ByVal FlagRaster As Boolean = True, Optional ByVal FlagRDE As Boolean = True, Optional ByVal FlagReference As Boolean = True) As Integer
                  Dim iCount As Integer = 0
                  For Each tmpKeyPair As KeyValuePair(Of String, Theme) In tListThemes
                        Select Case tmpKeyPair.Value.ThemeType
                              Case GeoVISpro.ThemeType.Vector
                                    If FlagVector = True Then
                                          iCount += 1
                                    End If
                              Case GeoVISpro.ThemeType.Raster
                                    If FlagRaster = True Then
                                          iCount += 1
                                    End If
                              Case GeoVISpro.ThemeType.RDE
                                    If FlagRDE = True Then
                                          iCount += 1
                                    End If
                              Case GeoVISpro.ThemeType.Reference
                                    If FlagReference = True Then
                                          iCount += 1
                                    End If
                        End Select
                  Next
                  Return iCount
            End Function

            ''' <summary>
            ''' The setter installs the given dictionary itself as the shared list. Positional
            ''' lookups and SortListByIndex expect its Index values to run 1..Count.
            ''' </summary>
            Public Property ListThemes() As Dictionary(Of String, Theme)
                  Get
                        Return tListThemes
                  End Get
                  Set(ByVal Value As Dictionary(Of String, Theme))
                        tListThemes = Value
                  End Set
            End Property

            ''' <summary>
            ''' Index is clamped to 1..Count before the scan: with three themes, Item(0) returns the
            ''' theme at 1 and Item(7) the theme at 3. With an empty list the clamp ends at 0,
            ''' nothing matches and Nothing is returned. If two themes share an index, the one
            ''' enumerated last wins.
            ''' </summary>
            Default Public ReadOnly Property Item(ByVal Index As Integer) As Theme
                  Get
                  Item = Nothing
                  If Index < 1 Then Index = 1
                  If Index > tListThemes.Count Then Index = tListThemes.Count
                  For Each tmpKeyPair As KeyValuePair(Of String, Theme) In tListThemes
                        If tmpKeyPair.Value.Index = Index Then
                              Item = tmpKeyPair.Value
                        End If
                  Next
                  End Get
            End Property

            ''' <summary>
            ''' Scans every entry instead of using the key, so the InternalName match is
            ''' case-insensitive. Returns Nothing when no theme has the name.
            ''' </summary>
            Default Public ReadOnly Property Item(ByVal Name As String) As Theme
                  Get
                  Item = Nothing
                  For Each tmpKeyPair As KeyValuePair(Of String, Theme) In tListThemes
                        If tmpKeyPair.Value.InternalName = Name Then
                              Item = tmpKeyPair.Value
                        End If
                  Next
                  End Get
            End Property

            ''' <summary>
            ''' Same clamping and scan as the positional Item, returning the name or an empty
            ''' string.
            ''' </summary>
            Public Function ItemName(ByVal Index As Integer) As String
                  ItemName = String.Empty
                  If Index < 1 Then Index = 1
                  If Index > tListThemes.Count Then Index = tListThemes.Count
                  For Each tmpKeyPair As KeyValuePair(Of String, Theme) In tListThemes
                        If tmpKeyPair.Value.Index = Index Then
                              ItemName = tmpKeyPair.Value.InternalName
                        End If
                  Next
            End Function

            ''' <summary>
            ''' Returns -1 when no theme's InternalName matches Name.
            ''' </summary>
            Public Function ItemIndex(ByVal Name As String) As Integer
                  ItemIndex = -1
                  For Each tmpKeyPair As KeyValuePair(Of String, Theme) In tListThemes
                        If tmpKeyPair.Value.InternalName = Name Then
                              ItemIndex = tmpKeyPair.Value.Index
                        End If
                  Next
            End Function

            ''' <summary>
            ''' Returns Unknown when the clamped position matches no theme.
            ''' </summary>
            Public Function ItemType(ByVal Index As Integer) As ThemeType
                  ItemType = GeoVISpro.ThemeType.Unknown
                  If Index < 1 Then Index = 1
                  If Index > tListThemes.Count Then Index = tListThemes.Count
                  For Each tmpKeyPair As KeyValuePair(Of String, Theme) In tListThemes
                        If tmpKeyPair.Value.Index = Index Then
                              ItemType = tmpKeyPair.Value.ThemeType
                        End If
                  Next
            End Function

            ''' <summary>
            ''' Returns Unknown when no name matches.
            ''' </summary>
            Public Function ItemType(ByVal Name As String) As ThemeType
                  ItemType = GeoVISpro.ThemeType.Unknown
                  For Each tmpKeyPair As KeyValuePair(Of String, Theme) In tListThemes
                        If tmpKeyPair.Value.InternalName = Name Then
                              ItemType = tmpKeyPair.Value.ThemeType
                        End If
                  Next
            End Function

            ''' <summary>
            ''' Returns an empty string when the clamped position matches no theme.
            ''' </summary>
            Public Function ItemPath(ByVal Index As Integer) As String
                  ItemPath = String.Empty
                  If Index < 1 Then Index = 1
                  If Index > tListThemes.Count Then Index = tListThemes.Count
                  For Each tmpKeyPair As KeyValuePair(Of String, Theme) In tListThemes
                        If tmpKeyPair.Value.Index = Index Then
                              ItemPath = tmpKeyPair.Value.Path
                        End If
                  Next
            End Function

            ''' <summary>
            ''' Returns an empty string when no name matches.
            ''' </summary>
            Public Function ItemPath(ByVal Name As String) As String
                  ItemPath = String.Empty
                  For Each tmpKeyPair As KeyValuePair(Of String, Theme) In tListThemes
                        If tmpKeyPair.Value.InternalName = Name Then
                              ItemPath = tmpKeyPair.Value.Path
                        End If
                  Next
            End Function

            ''' <summary>
            ''' Returns the name actually used, or an empty string when the trimmed name is blank,
            ''' which includes cancelling the InputBox; in that case nothing is sent to the control.
            ''' ThmPosition is the requested 1-based position, and the default of 9999 places the
            ''' theme after the last one.
            ''' </summary>
            Public Function NewTheme(ByVal ThmName As String, ByVal FlagAskUser As Boolean, ByVal ThemeType As ThemeType, Optional ByVal ThmPosition As Long = 9999, Optional ByVal SetFlagRedraw As Boolean = False) As String
                  NewTheme = ""
                  Dim ThmOKName As String
                  If FlagAskUser = True Then
                        ThmOKName = Trim(InputBox(My.Resources.InfoRasterThemeToCreate, "", ThmName))
                  Else
                        ThmOKName = Trim(ThmName)
                  End If
                  If ThmOKName = "" Then Exit Function
                  Dim ThmNewName As String = ThmOKName
                  Dim VariousStuff As Long = 0
                  ' Appends _1, _2 and so on until the key is free: if "Roads" and "Roads_1"
                  ' exist, the new theme is "Roads_2". The key test is case-sensitive, so "roads"
                  ' does not collide with "Roads".
                  While tListThemes.ContainsKey(ThmNewName)
                        VariousStuff = VariousStuff + 1
                        ThmNewName = ThmOKName & "_" & VariousStuff
                  End While

                  ' When SetFlagRedraw is True, redrawing is switched off around creation and
                  ' activation and switched back on afterwards.
                  If SetFlagRedraw Then tShArc.TNLexecute("APPLICATION_FLAGREDRAW OFF")
                  ' The position goes to the control before the clamp below, so the control
                  ' receives the raw value, including 9999.
                  tShArc.TNLexecute("THEME_NEW |" & ThmNewName & "| " & ThmPosition)
                  tShArc.TNLexecute("THEME_ACTIVATE |" & ThmNewName & "|")
                  If SetFlagRedraw Then tShArc.TNLexecute("APPLICATION_FLAGREDRAW ON")

                  ' Themes at or after the requested position move down one place. With positions
                  ' 1..3 and ThmPosition 2, the old 2 and 3 become 3 and 4 and the new theme takes
                  ' 2. With 9999 nothing shifts, and the new theme takes Count+1, here 4.
                  If ThmPosition < 1 Then ThmPosition = 1
                  Dim FlagInsert As Boolean = False
                  For Each MyPair As KeyValuePair(Of String, Theme) In tListThemes
                        If MyPair.Value.Index >= ThmPosition Then
                              FlagInsert = True
                              MyPair.Value.Index = MyPair.Value.Index + 1
                        End If
                  Next
                  If FlagInsert = False Then
                        ThmPosition = tListThemes.Count + 1
                  End If

                  ' An Unknown type matches no Case, so no entry is added, although the name is
                  ' still returned.
                  Select Case ThemeType
                        Case GeoVISpro.ThemeType.Vector
                              tListThemes.Add(ThmNewName, New Theme(ThmNewName, GeoVISpro.ThemeType.Vector, ThmPosition))
                        Case GeoVISpro.ThemeType.Raster
                              tListThemes.Add(ThmNewName, New Theme(ThmNewName, GeoVISpro.ThemeType.Raster, ThmPosition))
                        Case GeoVISpro.ThemeType.RDE
                              tListThemes.Add(ThmNewName, New Theme(ThmNewName, GeoVISpro.ThemeType.RDE, ThmPosition))
                        Case GeoVISpro.ThemeType.Reference
                              tListThemes.Add(ThmNewName, New Theme(ThmNewName, GeoVISpro.ThemeType.Reference, ThmPosition))
                  End Select
                  ' Re-sorts so that the dictionary's entries follow the new positions.
                  SortListByIndex()
                  Return ThmNewName
            End Function

            ''' <summary>
            ''' The comparison is made after trimming the new name and is case-insensitive under
            ''' Option Compare Text. An equal name returns False and sends nothing. Otherwise the
            ''' rename is always sent, and True is returned even when the old name is not in the
            ''' list.
            ''' </summary>
            Public Function RenameTheme(ByVal OldThmName As String, ByVal NewThmName As String) As Boolean
                  NewThmName = Trim(NewThmName)
                  If NewThmName = OldThmName Then Exit Function

                  tShArc.TNLexecute("THEME_RENAME |" & OldThmName & "| |" & NewThmName & "|")
                  Dim VecLTH, VecLTH_new As Theme
                  ' A new Theme is built because the name is both the dictionary key and
                  ' InternalName. Because FillType is copied through its getter,
                  ' FillSymbolDependent becomes FillSolid. The entry keeps its Index, so
                  ' positional lookups still find it after the remove and add.
                  If tListThemes.ContainsKey(OldThmName) Then
                        VecLTH = tListThemes.Item(OldThmName)
                        VecLTH_new = New Theme(NewThmName, VecLTH.ThemeType, VecLTH.Index)
                        VecLTH_new.ChosenBands = VecLTH.ChosenBands
                        VecLTH_new.DateReference = VecLTH.DateReference
                        VecLTH_new.Extents = VecLTH.Extents
                        VecLTH_new.FillType = VecLTH.FillType
                        VecLTH_new.Path = VecLTH.Path
                        VecLTH_new.Portion = VecLTH.Portion
                        VecLTH_new.ShortName = VecLTH.ShortName
                        tListThemes.Remove(OldThmName)
                        tListThemes.Add(NewThmName, VecLTH_new)
                  End If
                  Return True
            End Function

            ''' <summary>
            ''' A blank name returns False with nothing sent. Otherwise the delete command is sent
            ''' and True is returned whether or not the list held the name.
            ''' </summary>
            Public Function DeleteTheme(ByVal ThmName As String) As Boolean
                  DeleteTheme = False
                  If Trim(ThmName) = "" Then Exit Function

                  tShArc.TNLexecute("THEME_DELETE |" & ThmName & "|")
                  If tListThemes.ContainsKey(ThmName) Then
                        ' Closes the gap left by the removed position: deleting 2 of 1..4 turns 3
                        ' and 4 into 2 and 3. This keeps the contiguous indexes that
                        ' SortListByIndex relies on.
                        Dim VariousStuff As Integer = tListThemes.Item(ThmName).Index
                        tListThemes.Remove(ThmName)
                        For Each tmpKeyPair As KeyValuePair(Of String, Theme) In tListThemes
                              If tmpKeyPair.Value.Index > VariousStuff Then
                                    tmpKeyPair.Value.Index = tmpKeyPair.Value.Index - 1
                              End If
                        Next
                        SortListByIndex()
                  End If
                  Return True
            End Function

            ''' <summary>
            ''' Swaps a theme with its neighbour: MoveUp lowers its position by one, otherwise it
            ''' rises by one. ThmName must be a dictionary key, because the Item call throws
            ''' KeyNotFoundException otherwise. Returns False when the name is blank or a guard
            ''' stops the move.
            ''' </summary>
            Public Function MoveTheme(ByVal ThmName As String, ByVal MoveUp As Boolean) As Boolean
                  MoveTheme = False
                  If Trim(ThmName) = "" Then Exit Function
                  Dim ThmCurrent As Integer = tListThemes.Item(ThmName).Index
                  If MoveUp = True And ThmCurrent < 5 Then Exit Function
                  ' A theme already at the last position cannot move further down.
                  If MoveUp = False And ThmCurrent > tListThemes.Count - 1 Then Exit Function
                  Dim tmpThemeReplace As String
                  Dim NewIndex As Integer
                  If MoveUp = True Then
                        NewIndex = ThmCurrent - 1
                        tmpThemeReplace = "THEME_MOVE |" & ThmName & "| " & NewIndex
                  Else
                        NewIndex = ThmCurrent + 1
                        ' When the target is the last position, the command instead moves the
                        ' theme the control reports at NewIndex back to ThmCurrent. With five
                        ' themes, moving the theme at 4 down gives NewIndex 5, which is not below
                        ' 5, so the theme at 5 is moved to 4.
                        If NewIndex < tListThemes.Count Then
                              tmpThemeReplace = "THEME_MOVE |" & ThmName & "| " & NewIndex
                        Else
                              tmpThemeReplace = "THEME_MOVE |" & tShArc.TNLrequest("THEME_NAME " & NewIndex) & "| " & ThmCurrent
                        End If
                  End If
                  tShArc.TNLexecute(tmpThemeReplace)

                  ' Mirrors the swap in the list: the moved theme takes NewIndex, and whichever
                  ' other theme held NewIndex takes ThmCurrent. Moving 6 up makes it 5, and the
                  ' old 5 becomes 6.
                  tListThemes.Item(ThmName).Index = NewIndex
                  For Each MyPair As KeyValuePair(Of String, Theme) In tListThemes
                        If MyPair.Value.Index = NewIndex And Not MyPair.Value.InternalName = ThmName Then
                              MyPair.Value.Index = ThmCurrent
                        End If
                  Next
                  SortListByIndex()
                  Return True
            End Function

            ''' <summary>
            ''' Builds a new dictionary by adding the theme at each position 1..Count in turn
            ''' through the positional Item, then installs it as the shared list. This requires the
            ''' indexes to be exactly 1..Count; a gap gives Nothing from Item, and a duplicate gives
            ''' a repeated key.
            ''' </summary>
            Private Sub SortListByIndex()
                  Dim tmpListSorted As New Dictionary(Of String, Theme)
                  Dim varI As Integer
                  For varI = 1 To tListThemes.Count
                        tmpListSorted.Add(Item(varI).InternalName, Item(varI))
                  Next
                  tListThemes = tmpListSorted
            End Sub

            ''' <summary>
            ''' Writes each key to the debug output in the dictionary's current order. Debug.Print
            ''' calls are compiled only when DEBUG is defined.
            ''' </summary>
            Public Sub DebugListThemes()
                  For Each MyPair As KeyValuePair(Of String, Theme) In tListThemes
                        Debug.Print(MyPair.Key)
                  Next
            End Sub

      End Class
End Class
