' Holds four space-separated setting slots, each naming the code, user-label, percentage and
' optional diameter fields of a polygon theme, plus which slot is active and which is the
' reference, and applies them to a map editor control through its TNLrequest and TNLexecute text
' commands. EditSettings is the one path that writes slots: it normalizes the text and repairs the
' active index, and the constructor and ResetSettings both go through it. IsSet, IsMultipleEnabled
' and the Get* members parse slots on demand by splitting on single spaces, so they depend on that
' normalization. ApplySettings checks the legend file, creates missing fields through
' CreateFieldsFromSettings, rebuilds the theme tooltips and turns legend mode on, while
' LCCSunloadLegend turns it off and resets the slots. The Find*Attribute and Is*LikeAttribute
' helpers match attribute names by prefix and suffix patterns and touch no state. Option Compare
' Text makes every string = and <> in this file ignore case.
Option Compare Text

Public Class LCCSsettings

#Region " Local Variables "

    ''' <summary>
    ''' Several names share one value, so TNLCCSV30 and Version3 are the same as VELMELIN3, and
    ''' NotLoaded and NotSet equal Undefined. The class only ever assigns VELMELIN2,
    ''' VELMELIN2userdefined and VELMELIN3, and a new instance holds 0, which matches no named
    ''' member.
    ''' </summary>
    Public Enum LCCSversionType
        Undefined = -1
        VELMELIN2 = 1
        VELMELIN2userdefined = 2
        VELMELIN3 = 3
        NotLoaded = Undefined
        NotSet = Undefined
        Version2Code = VELMELIN2
        Version2Classifiers = VELMELIN2userdefined
        VELMELIN2minus = VELMELIN2userdefined
        Version3 = VELMELIN3
        TNLCCSV30 = VELMELIN3
    End Enum
    ''' <summary>
    ''' Only LCCSactive and LCCSreference are handled by the selector overloads. Every other member
    ''' equals LCCSactive, so passing Code, Use or ShowCodeLabels to IsSet, GetSetting or GetCode
    ''' reads the active slot.
    ''' </summary>
    Public Enum LCCSsettingType
        LCCSactive = 1
        LCCSreference = 2
        Code = LCCSactive
        Use = LCCSactive
        Modifiers = LCCSactive
        RealDominant = LCCSactive
        ShowCodeLabels = LCCSactive
        LCCSsettingPerc = LCCSactive
        IsLcamCollection = LCCSactive
    End Enum

    Public LCCSpath As String
    Public LCCSlegendName As String
    Private tLCCSversion As LCCSversionType
    ''' <summary>
    ''' Four slots, indexes 0 to 3, each holding "code user perc [diam]" with single spaces between
    ''' fields; an empty string marks an unused slot.
    ''' </summary>
    Private tLCCSsettings(3) As String
    ''' <summary>
    ''' One date per slot, read and written through the default property LCCSdate.
    ''' </summary>
    Private tLCCSdate(3) As Date
    Private tLCCSdiam(3) As String
    ''' <summary>
    ''' Index of the active slot. EditSettings keeps it within 0 to 3, but SetIndexActive can store
    ''' any value.
    ''' </summary>
    Private tLCCSactive As Int32
    ''' <summary>
    ''' Index of the reference slot, where -1 means none; the reference getters return empty for -1.
    ''' </summary>
    Private tLCCSreference As Int32

#End Region

#Region " Functions "

    Public Sub New()

        ' reset settings
        ResetSettings()

    End Sub

    ''' <summary>
    ''' Needs a file that exists at LCCSpath and a non-empty legend name; with the flag, the active
    ''' slot must also pass IsSet. The And operators evaluate every operand, so IsSet runs even when
    ''' the file is missing.
    ''' </summary>
    Public Function IsLoaded(Optional ByVal AlsoActiveVelmelinCode As Boolean = False) As Boolean

        If AlsoActiveVelmelinCode <> False Then
            IsLoaded = (System.IO.File.Exists(LCCSpath) _
                                        And (LCCSlegendName <> String.Empty) _
                                        And IsSet(LCCSsettingType.LCCSactive))
        Else
            IsLoaded = (System.IO.File.Exists(LCCSpath) _
                                        And (LCCSlegendName <> String.Empty))
        End If

    End Function

    ''' <summary>
    ''' Blank arguments fall back to the stored path and legend name. Returns False only when the
    ''' path or the name is still blank or the file does not exist. Otherwise it returns True,
    ''' including when the active slot is not set; in that case the slots are reset and the editor
    ''' is left untouched.
    ''' </summary>
    Public Function ApplySettings(ByRef ShArc As AxTNXEDITORLib.AxTNxeditor, _
                                  ByVal CurTheme As String, Optional ByVal aLCCSpath As String = "", _
                                  Optional ByVal aLCCSlegendName As String = "") As Boolean

        Dim k As System.Windows.Forms.Cursor
        Dim i As Int32
        Dim ObjectAttributes() As String
        Dim CurAttributeName As String
        Dim Tooltips() As String
        Dim CollectionTooltips As New Collection
        Dim CurTooltipName As String

        k = System.Windows.Forms.Cursor.Current

        ' assume failure
        ApplySettings = False

        ' Trim is used only for the blank test; a non-blank argument is kept untrimmed.
        If Trim(aLCCSpath) = String.Empty Then aLCCSpath = Me.LCCSpath
        If Trim(aLCCSlegendName) = String.Empty Then aLCCSlegendName = Me.LCCSlegendName

        If (Trim(aLCCSpath) = String.Empty) Or (Trim(aLCCSlegendName) = String.Empty) Then
            Exit Function
        End If

        If System.IO.File.Exists(aLCCSpath) = False Then
            Exit Function
        End If

        If IsSet(LCCSsettingType.LCCSactive) = False Then

            ' there is no active setting. don't set code
            Call ResetSettings()
            Return True

        End If

        ' The attribute names are requested after CreateFieldsFromSettings has run, so the list
        ' reflects the theme after any fields it added.
        If IsSet(LCCSsettingType.LCCSactive) = True Then

            ' create fields
            Me.CreateFieldsFromSettings(ShArc, CurTheme)

            ' current theme attribute names
            ObjectAttributes = Split(ShArc.TNLrequest("THEME_ATTRIBUTE_NAMES |" & CurTheme & "| POLYGON"), ",")

            ' current theme tooltip names
            Tooltips = Split(ShArc.TNLrequest("THEME_TOOLTIPS |" & CurTheme & "| POLYGON"), ",")

            ' collect Tooltips
            CollectionTooltips.Clear()

            ' Keeps the attributes that are also current tooltips, comparing trimmed names without
            ' regard to case. For example, attributes "CODE,AREA" and tooltips "area" keep only
            ' "AREA". The Contains guard stops Collection.Add from raising on a duplicate key.
            For Each CurAttributeName In ObjectAttributes
                For Each CurTooltipName In Tooltips
                    If LCase(Trim(CurAttributeName)) = LCase(Trim(CurTooltipName)) Then
                        If Not (CollectionTooltips.Contains(CurAttributeName)) Then
                            CollectionTooltips.Add(CurAttributeName, CurAttributeName)
                        End If
                    End If
                Next
            Next

            ' load legend
            If System.IO.Path.GetExtension(aLCCSpath).ToLower = ".velmelin" Then
                ' version 3
                System.Windows.Forms.Cursor.Current = k
                ' A .velmelin file sets version 3 and stores the path exactly as given.
                Me.LCCSpath = aLCCSpath
                Me.LCCSlegendName = aLCCSlegendName
                tLCCSversion = LCCSversionType.VELMELIN3

            ElseIf System.IO.Path.GetExtension(aLCCSpath).ToLower = ".mdb" Then
                ' version 2
                System.Windows.Forms.Cursor.Current = k
                ' An .mdb path is stored expanded to a full path, while an .velmelin path is stored as
                ' given. For any other extension, path, legend name and version stay as they were,
                ' but the tooltips are still rebuilt.
                Me.LCCSpath = System.IO.Path.GetFullPath(aLCCSpath)
                Me.LCCSlegendName = aLCCSlegendName
                ' Starts as plain version 2, and a legend name that begins with userdefinedlegend,
                ' in any case, upgrades it below. Example: "UserDefinedLegend_01" compares its
                ' first 17 characters and matches. A name shorter than 17 characters, such as
                ' "abc", is compared only over its own length and does not match.
                tLCCSversion = LCCSversionType.VELMELIN2

                ' check if userdefined
                If LCase(aLCCSlegendName).Substring(0, _
                          Math.Min(17, aLCCSlegendName.Length)) = "userdefinedlegend" Then
                    tLCCSversion = LCCSversionType.VELMELIN2userdefined
                End If

            End If

            ' reset Tooltips
            ShArc.TNLexecute("THEME_TOOLTIPS_RESET |" & CurTheme & "| POLYGON")

            ' add a field for each Tooltip
            For Each CurAttributeName In CollectionTooltips
                ' After the reset, only names that were tooltips and are still theme attributes
                ' come back, so tooltips that name no attribute are dropped.
                ShArc.TNLexecute("THEME_TOOLTIPS_ADD |" & CurTheme & "| POLYGON " & CurAttributeName)
            Next CurAttributeName

            ' add fields for active or reference set to avoid
            ' no-db-column errors at display time
            For i = 0 To 3
                ' Uses the index overloads, so all four slots are checked by position, not only
                ' the active and reference ones. For each set slot it adds only the user-label and
                ' code fields, and only when they are not among the tooltips kept above.
                If IsSet(i) = True Then
                    If Not CollectionTooltips.Contains(GetUser(i)) Then
                        ShArc.TNLexecute("THEME_TOOLTIPS_ADD |" & CurTheme & "| POLYGON " & GetUser(i))
                    End If
                    If Not CollectionTooltips.Contains(GetCode(i)) Then
                        ShArc.TNLexecute("THEME_TOOLTIPS_ADD |" & CurTheme & "| POLYGON " & GetCode(i))
                    End If
                End If
            Next

        End If

        ' enable VELMELIN3 legend to show tooltips
        ShArc.TNLexecute("VELMELIN3_LEGEND_MODE ON")

        ' Legend mode is switched on whatever the file extension, once the active slot is set.
        ApplySettings = True

    End Function

    ''' <summary>
    ''' Puts the default field string in slot 0, clears slots 1 to 3 and makes slot 0 active. The
    ''' fifth array element is ignored because EditSettings reads only as many elements as there are
    ''' slots. The reference index is not passed, so it keeps its previous value (0 on a new
    ''' instance) unless it pointed at a slot cleared here, in which case it becomes -1.
    ''' </summary>
    Public Function ResetSettings() As Boolean

        EditSettings(New String() _
                {"<default>", "<empty>", "<empty>", _
                 "<empty>", "<empty>"}, 0)

    End Function

    ''' <summary>
    ''' Changes one slot. The other entries of the five-element array stay empty, and the array
    ''' overload skips blank entries. Example: EditSettings(2, "&lt;empty&gt;") clears slot 2 only
    ''' and, if slot 2 was active, moves the active index to the first non-blank slot. An index
    ''' outside 0 to 3 returns False and changes nothing.
    ''' </summary>
    Public Function EditSettings(ByVal Index As Int32, _
                                 ByVal Settings As String) As Boolean

        Dim s() As String

        s = New String() {String.Empty, String.Empty, String.Empty,
                          String.Empty, String.Empty}

        EditSettings = False

        ' check index
        If (Index < 0) Or (Index >= tLCCSsettings.Length) Then
            Exit Function
        End If

        ' assign setting to indexed element
        s(Index) = Settings

        ' wrapper
        EditSettings = EditSettings(s)

    End Function

    ''' <summary>
    ''' Entries that are blank or lie beyond the array leave their slot unchanged. The indexes are
    ''' applied before the loop, so a slot emptied in the same call also clears an index that was
    ''' just passed in. It always returns True.
    ''' </summary>
    Public Function EditSettings(ByVal Settings() As String, _
                                 Optional ByVal ActiveSetting As Int32 = -1, _
                                 Optional ByVal ReferenceSetting As Int32 = -1) As Boolean

        Dim i As Int32

        ' assume failure
        EditSettings = False

        ' check indexes
        If ActiveSetting >= 0 Then tLCCSactive = ActiveSetting
        If ReferenceSetting >= 0 Then tLCCSreference = ReferenceSetting

        ' get new settings
        For i = 0 To tLCCSsettings.Length - 1
            ' Example: with Settings {"", "a b c"}, slot 0 is left as it was, slot 1 is replaced,
            ' and slots 2 and 3 are beyond the array and stay untouched.
            If (Settings.Length > i) AndAlso (Trim(Settings(i)) <> String.Empty) Then

                If LCase(Settings(i)) = "<default>" Then
                    tLCCSsettings(i) = "VELMELINCode UserLabel VELMELINPerc VELMELINDiam"
                ElseIf LCase(Settings(i)) = "<empty>" Then
                    tLCCSsettings(i) = String.Empty
                ElseIf Trim(Settings(i)) <> String.Empty Then
                    ' Collapses runs of spaces because the getters split on single spaces.
                    ' Unnormalized, "c  u p" would split into c, "", u and p, giving an empty user
                    ' label and "u" as the percentage. Worked example: six spaces become three
                    ' after the four-space replace, then one after the three-space replace.
                    tLCCSsettings(i) = Replace(Trim(Settings(i)), "    ", " ")
                    tLCCSsettings(i) = Replace(tLCCSsettings(i), "   ", " ")
                    tLCCSsettings(i) = Replace(tLCCSsettings(i), "  ", " ")
                    tLCCSsettings(i) = Replace(tLCCSsettings(i), "  ", " ")
                End If

                ' reset reference/active index if set by the user
                If tLCCSsettings(i) = String.Empty Then
                    ' Only slots touched by this call can clear an index here.
                    If tLCCSactive = i Then tLCCSactive = -1
                    If tLCCSreference = i Then tLCCSreference = -1
                End If

            End If
        Next

        ' ensure at least setting index active is 0 if no active exists.
        If tLCCSactive < 0 Then
            ' The first non-blank slot wins even if it fails IsSet; for example, a slot holding
            ' only "CodeField" becomes active.
            For i = 0 To tLCCSsettings.Length - 1
                If Trim(tLCCSsettings(i)) <> String.Empty Then
                    tLCCSactive = i
                    Exit For
                End If
            Next
        End If

        ' still no setting active. revert to default
        If tLCCSactive < 0 Then
            ' Reached only when all four slots are blank. The reference index may stay -1.
            tLCCSsettings(0) = "VELMELINCode UserLabel VELMELINPerc VELMELINDiam"
            tLCCSactive = 0
        End If

        EditSettings = True

    End Function

    Public Sub SetIndexActive(ByVal anIndex As Int32)

        ' No range check is made here. The active-slot getters index the slot array with this
        ' value, so it has to stay within 0 to 3.
        tLCCSactive = anIndex

    End Sub

    Public Sub SetIndexReference(ByVal anIndex As Int32)

        ' The reference getters accept -1 as "none", so the value has to be -1 or within 0 to 3.
        tLCCSreference = anIndex

    End Sub

    Public Function IsSet(ByVal aType As LCCSsettingType) As Boolean

        IsSet = False

        ' Maps the type to the stored index and defers to the index overload.
        Select Case aType
            Case LCCSsettingType.LCCSactive
                IsSet = IsSet(tLCCSactive)
            Case LCCSsettingType.LCCSreference
                IsSet = IsSet(tLCCSreference)
        End Select

    End Function

    ''' <summary>
    ''' A slot counts as set when code, user label and percentage are non-empty and none equals
    ''' InfoNone; the diameter is optional. Example: "VELMELINCode UserLabel VELMELINPerc" is set, "VELMELINCode
    ''' UserLabel" is not.
    ''' </summary>
    Public Function IsSet(ByVal anIndex As Int32) As Boolean

        ' The range guard makes a cleared reference (-1) or any stray index simply report False.
        If (anIndex < 0) Or (anIndex > 3) Then
            Return False
        Else
            IsSet = (GetCode(anIndex) <> String.Empty) And (GetUser(anIndex) <> String.Empty) _
                    And (GetPerc(anIndex) <> String.Empty) And (GetCode(anIndex) <> My.Resources.Resources.InfoNone) _
                    And (GetUser(anIndex) <> My.Resources.Resources.InfoNone) And (GetPerc(anIndex) <> My.Resources.Resources.InfoNone)
        End If

    End Function

    ''' <summary>
    ''' Counts set slots by position, independent of which slot is active or reference. Example:
    ''' slots 0 and 2 set gives 2, so True; only slot 0 set gives False.
    ''' </summary>
    Public Function IsMultipleEnabled() As Boolean

        ' if more than one setting is active and/or reference
        Dim NumSet As Int32 = 0

        IsMultipleEnabled = False

        ' check number of settings enabled
        If IsSet(0) Then NumSet += 1
        If IsSet(1) Then NumSet += 1
        If IsSet(2) Then NumSet += 1
        If IsSet(3) Then NumSet += 1

        If NumSet > 1 Then IsMultipleEnabled = True

    End Function

    Public Function GetVersion() As LCCSversionType

        Return tLCCSversion

    End Function

    Public Function GetIndexActive() As Int32

        Return tLCCSactive

    End Function

    Public Function GetIndexReference() As Int32

        Return tLCCSreference

    End Function

    Public Function GetSetting(ByVal aType As LCCSsettingType) As String

        ' default
        GetSetting = String.Empty

        ' Returns the whole slot string of the active or reference slot, and empty when that slot
        ' fails IsSet.
        Select Case aType
            Case LCCSsettingType.LCCSactive
                GetSetting = GetSetting(tLCCSactive)
            Case LCCSsettingType.LCCSreference
                GetSetting = GetSetting(tLCCSreference)
        End Select

    End Function

    Public Function GetSetting(ByVal anIndex As Int32) As String

        ' Out-of-range indexes are handled here because IsSet checks the range first. A slot that
        ' exists but lacks a code, user label or percentage returns empty.
        If IsSet(anIndex) = True Then
            Return tLCCSsettings(anIndex)
        End If

        Return String.Empty

    End Function

    Public Function GetCodeActive() As String

        Return GetCode(LCCSsettingType.LCCSactive)

    End Function

    Public Function GetCodeReference() As String

        Return GetCode(LCCSsettingType.LCCSreference)

    End Function

    Public Function GetCode(ByVal aType As LCCSsettingType) As String

        ' default
        GetCode = String.Empty

        ' The reference branch returns empty when no reference is set (-1). The active branch
        ' relies on the active index being within 0 to 3, which EditSettings maintains.
        Select Case aType
            Case LCCSsettingType.LCCSactive
                GetCode = GetCode(tLCCSsettings(tLCCSactive))
            Case LCCSsettingType.LCCSreference
                If tLCCSreference >= 0 Then GetCode = GetCode(tLCCSsettings(tLCCSreference))
        End Select

    End Function

    Public Function GetCode(ByVal anIndex As Int32) As String

        ' Reads the slot even when IsSet is False, so a partial slot still yields its code. The
        ' index has to be within 0 to 3.
        Return GetCode(tLCCSsettings(anIndex))

    End Function

    ''' <summary>
    ''' Field positions in a slot string are 0 code, 1 user label, 2 percentage, 3 diameter.
    ''' Example: "VELMELINCode UserLabel VELMELINPerc VELMELINDiam" gives "VELMELINCode" here and "VELMELINDiam" from
    ''' GetDiam.
    ''' </summary>
    Public Function GetCode(ByVal aSetting As String) As String

        Dim ASplit() As String

        ' default
        GetCode = String.Empty

        ' Splitting an empty slot yields one empty element, so an empty slot returns empty.
        ASplit = Split(aSetting, " ")

        If ASplit.Length > 0 Then Return ASplit(0)

    End Function

    Public Function GetUser(ByVal aType As LCCSsettingType) As String

        ' default
        GetUser = String.Empty

        ' Same dispatch as GetCode(LCCSsettingType): the reference branch is skipped for -1.
        Select Case aType
            Case LCCSsettingType.LCCSactive
                GetUser = GetUser(tLCCSsettings(tLCCSactive))
            Case LCCSsettingType.LCCSreference
                If tLCCSreference >= 0 Then GetUser = GetUser(tLCCSsettings(tLCCSreference))
        End Select

    End Function

    Public Function GetUser(ByVal anIndex As Int32) As String

        Return GetUser(tLCCSsettings(anIndex))

    End Function

    Public Function GetUser(ByVal aSetting As String) As String

        Dim ASplit() As String

        ' default
        GetUser = String.Empty

        ASplit = Split(aSetting, " ")

        ' Example: "CodeField UserField" gives "UserField", while a one-field slot gives empty.
        If ASplit.Length > 1 Then Return ASplit(1)

    End Function

    Public Function GetPerc(ByVal aType As LCCSsettingType) As String

        ' default
        GetPerc = String.Empty

        ' Same dispatch as GetCode(LCCSsettingType).
        Select Case aType
            Case LCCSsettingType.LCCSactive
                GetPerc = GetPerc(tLCCSsettings(tLCCSactive))
            Case LCCSsettingType.LCCSreference
                If tLCCSreference >= 0 Then GetPerc = GetPerc(tLCCSsettings(tLCCSreference))
        End Select

    End Function

    Public Function GetPerc(ByVal anIndex As Int32) As String

        Return GetPerc(tLCCSsettings(anIndex))

    End Function

    Public Function GetPerc(ByVal aSetting As String) As String

        Dim ASplit() As String

        ' default
        GetPerc = String.Empty

        ASplit = Split(aSetting, " ")

        ' Takes the third field; "CodeField UserField" has only two fields and gives empty.
        If ASplit.Length > 2 Then Return ASplit(2)

    End Function

    Public Function GetDiam(ByVal aType As LCCSsettingType) As String

        ' default
        GetDiam = String.Empty

        ' Same dispatch as GetCode(LCCSsettingType).
        Select Case aType
            Case LCCSsettingType.LCCSactive
                GetDiam = GetDiam(tLCCSsettings(tLCCSactive))
            Case LCCSsettingType.LCCSreference
                If tLCCSreference >= 0 Then GetDiam = GetDiam(tLCCSsettings(tLCCSreference))
        End Select

    End Function

    Public Function GetDiam(ByVal anIndex As Int32) As String

        Return GetDiam(tLCCSsettings(anIndex))

    End Function

    ''' <summary>
    ''' Empty when the slot has fewer than four fields or its diameter is InfoNone (the dialog's
    ''' choice of no diameter), since the diameter field is optional.
    ''' </summary>
    Public Function GetDiam(ByVal aSetting As String) As String

        Dim ASplit() As String

        ' default
        GetDiam = String.Empty

        ASplit = Split(aSetting, " ")

        ' The comparison with InfoNone ignores case because of Option Compare Text.
        If ASplit.Length > 3 AndAlso ASplit(3) <> My.Resources.Resources.InfoNone Then Return ASplit(3)

    End Function

    Public Function LCCSunloadLegend(ByRef ShArc As AxTNXEDITORLib.AxTNxeditor) As Boolean

        Dim k As System.Windows.Forms.Cursor

        ' The path and legend name are cleared first, so IsLoaded returns False afterwards, even
        ' before the editor command and the slot reset.
        Me.LCCSpath = String.Empty
        Me.LCCSlegendName = String.Empty

        ' reset VELMELIN3 legend to default VELMELIN-code visualization mode
        k = System.Windows.Forms.Cursor.Current

        ' disable VELMELIN3 legend to show Tooltips
        ShArc.TNLexecute("VELMELIN3_LEGEND_MODE OFF")

        ' The cursor read before the editor command is put back afterwards.
        System.Windows.Forms.Cursor.Current = k

        ' reset storage
        ResetSettings()

    End Function

#End Region

#Region " VELMELIN UserDate "

    ''' <summary>
    ''' Untyped (Object) default indexed property over the four slot dates, so an instance can be
    ''' indexed directly. Reading outside 0 to 3 returns Nothing. The setter converts with CDate,
    ''' which raises an error when the value cannot be converted to a date.
    ''' </summary>
    Default Public Property LCCSdate(ByVal Index As Int32)
        Get
            If (Index >= 0) And (Index <= UBound(tLCCSdate)) Then
                Return tLCCSdate(Index)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value)
            If (Index >= 0) And (Index <= UBound(tLCCSdate)) Then
                tLCCSdate(Index) = CDate(value)
            Else
                tLCCSdate(Index) = Nothing
            End If
        End Set
    End Property

    Public ReadOnly Property LCCSdataDays(ByVal Index As Int32) As Long
        Get
            If (Index >= 0) And (Index <= UBound(tLCCSdate)) Then
                ' Counts every year as 365 days and ignores leap days: year 2, day-of-year 10
                ' gives 740. An unassigned date (year 1, day 1) gives 366, and an out-of-range
                ' index gives 0.
                Return (tLCCSdate(Index).Year * 365) + tLCCSdate(Index).DayOfYear
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property LCCSdataYears(ByVal Index As Int32) As Single
        Get
            If (Index >= 0) And (Index <= UBound(tLCCSdate)) Then
                ' Example: day 73 of year 10 gives 10.2. An out-of-range index gives 0.
                Return tLCCSdate(Index).Year + (tLCCSdate(Index).DayOfYear / 365)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Works by fixed slot position 0 to 3, not by the active and reference indexes. For each slot
    ''' that passes IsSet, it adds each of the code, percentage, user and diameter fields that is
    ''' non-empty and not already a theme attribute. Comparing a string with Nothing treats Nothing
    ''' as empty, so an absent diameter, or one set to InfoNone, is skipped.
    ''' </summary>
    Public Function CreateFieldsFromSettings(ByRef ShArc As AxTNXEDITORLib.AxTNxeditor, ByVal ThemeName As String) As Boolean

        Dim fields As New Microsoft.VisualBasic.Collection
        Dim str As String

        ' collect fields attributes
        For Each str In Split(ShArc.TNLrequest("THEME_ATTRIBUTE_NAMES |" & ThemeName & "| POLYGON"), ",")
            ' Keyed by name so that Contains can look up existing attributes.
            fields.Add(str, str)
        Next str

        ' add fields for active setting
        If IsSet(0) Then

            str = GetCode(0)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 100 0")
            End If

            str = GetPerc(0)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 255 0")
            End If

            str = GetUser(0)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 255 0")
            End If

            str = GetDiam(0)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 100 0")
            End If

        End If

        ' add fields for first(!) reference setting
        If IsSet(1) Then

            str = GetCode(1)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 100 0")
            End If

            str = GetPerc(1)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 255 0")
            End If

            str = GetUser(1)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 255 0")
            End If

            str = GetDiam(1)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 210 0")
            End If

        End If

        ' add fields for second(!) reference setting
        If IsSet(2) Then

            str = GetCode(2)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 100 0")
            End If

            str = GetPerc(2)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 255 0")
            End If

            str = GetUser(2)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 255 0")
            End If

            str = GetDiam(2)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 100 0")
            End If

        End If

        ' add fields for third(!) reference setting
        If IsSet(3) Then

            str = GetCode(3)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 100 0")
            End If

            str = GetPerc(3)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 255 0")
            End If

            str = GetUser(3)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 255 0")
            End If

            str = GetDiam(3)
            If (str <> Nothing) And Not fields.Contains(str) Then
                ShArc.TNLexecute("ADDITEM |" & ThemeName & "| POLYGON " & str & " C 100 0")
            End If

        End If

    End Function

    ''' <summary>
    ''' Tries the candidates in order and returns the first list entry equal to one, ignoring case.
    ''' For names over four characters it replaces the last four characters with USER, then the
    ''' first four, then does both again with USLB. For names over three it tries UL_ for the first
    ''' three and _UL for the last three, and finally USERLABEL. Example: LANDCODE gives LANDUSER
    ''' and CO_LAND gives UL_LAND. InfoNone returns InfoNone; no match returns empty.
    ''' </summary>
    Public Function FindUserlabelAttribute(ByVal CodeAttribute As String, _
                                        ByVal ListAttributes As String()) As String

        Dim ToMatch As String
        Dim aString As String
        Dim NoneFound As String = String.Empty

        ' handle special case
        If CodeAttribute = My.Resources.Resources.InfoNone Then Return My.Resources.Resources.InfoNone

        ' special case prefix/suffix
        If CodeAttribute.Length > 4 Then

            ' check for suffix and prefix
            ToMatch = CodeAttribute.Substring(0, CodeAttribute.Length - 4) & "USER"
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next
            ToMatch = "USER" & CodeAttribute.Substring(4, CodeAttribute.Length - 4)
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next

            ' check for suffix and prefix
            ToMatch = CodeAttribute.Substring(0, CodeAttribute.Length - 4) & "USLB"
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next
            ToMatch = "USLB" & CodeAttribute.Substring(4, CodeAttribute.Length - 4)
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next

        End If

        ' special case prefix/suffix
        If CodeAttribute.Length > 3 Then

            ' check for prefix
            ToMatch = "UL_" & CodeAttribute.Substring(3, CodeAttribute.Length - 3)
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next

            ' check for suffix
            ToMatch = CodeAttribute.Substring(0, CodeAttribute.Length - 3) & "_UL"
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next

        End If

        ' check for full version
        ToMatch = "USERLABEL"
        For Each aString In ListAttributes
            If LCase(aString) = LCase(ToMatch) Then Return aString
        Next

        Return NoneFound

    End Function

    ''' <summary>
    ''' Same search order as FindUserlabelAttribute but with MODS, MO_ and _MO, and no final
    ''' fallback. Example: CODELAND gives MODSLAND.
    ''' </summary>
    Public Function FindModsAttribute(ByVal CodeAttribute As String, _
                                      ByVal ListAttributes As String()) As String

        Dim ToMatch As String
        Dim aString As String
        Dim NoneFound As String = String.Empty

        ' handle special case
        If CodeAttribute = My.Resources.Resources.InfoNone Then Return My.Resources.Resources.InfoNone

        ' special case prefix/suffix
        If CodeAttribute.Length > 4 Then

            ' check for suffix and prefix
            ToMatch = CodeAttribute.Substring(0, CodeAttribute.Length - 4) & "MODS"
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next
            ToMatch = "MODS" & CodeAttribute.Substring(4, CodeAttribute.Length - 4)
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next

        End If

        ' special case prefix/suffix
        If CodeAttribute.Length > 3 Then

            ' check for prefix
            ToMatch = "MO_" & CodeAttribute.Substring(3, CodeAttribute.Length - 3)
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next

            ' check for suffix
            ToMatch = CodeAttribute.Substring(0, CodeAttribute.Length - 3) & "_MO"
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next

        End If

        Return NoneFound

    End Function

    ''' <summary>
    ''' Same search order with PERC, PE_ and _PE. Example: LAND_CO gives LAND_PE.
    ''' </summary>
    Public Function FindPercAttribute(ByVal CodeAttribute As String, _
                                     ByVal ListAttributes As String()) As String

        Dim ToMatch As String
        Dim aString As String
        Dim NoneFound As String = String.Empty

        ' handle special case
        If CodeAttribute = My.Resources.Resources.InfoNone Then Return My.Resources.Resources.InfoNone

        ' special case prefix/suffix
        If CodeAttribute.Length > 4 Then

            ' check for suffix and prefix
            ToMatch = CodeAttribute.Substring(0, CodeAttribute.Length - 4) & "PERC"
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next
            ToMatch = "PERC" & CodeAttribute.Substring(4, CodeAttribute.Length - 4)
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next

        End If

        ' special case prefix/suffix
        If CodeAttribute.Length > 3 Then

            ' check for prefix
            ToMatch = "PE_" & CodeAttribute.Substring(3, CodeAttribute.Length - 3)
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next

            ' check for suffix
            ToMatch = CodeAttribute.Substring(0, CodeAttribute.Length - 3) & "_PE"
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next

        End If

        Return NoneFound

    End Function

    ''' <summary>
    ''' Same search order with DIAM, DI_ and _DI. Example: LANDCODE gives LANDDIAM.
    ''' </summary>
    Public Function FindDiamAttribute(ByVal CodeAttribute As String, _
                                      ByVal ListAttributes As String()) As String

        Dim ToMatch As String
        Dim aString As String
        Dim NoneFound As String = String.Empty

        ' handle special case
        If CodeAttribute = My.Resources.Resources.InfoNone Then Return My.Resources.Resources.InfoNone

        ' special case prefix/suffix
        If CodeAttribute.Length > 4 Then

            ' check for suffix and prefix
            ToMatch = CodeAttribute.Substring(0, CodeAttribute.Length - 4) & "DIAM"
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next
            ToMatch = "DIAM" & CodeAttribute.Substring(4, CodeAttribute.Length - 4)
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next

        End If

        ' special case prefix/suffix
        If CodeAttribute.Length > 3 Then

            ' check for prefix
            ToMatch = "DI_" & CodeAttribute.Substring(3, CodeAttribute.Length - 3)
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next

            ' check for suffix
            ToMatch = CodeAttribute.Substring(0, CodeAttribute.Length - 3) & "_DI"
            For Each aString In ListAttributes
                If LCase(aString) = LCase(ToMatch) Then Return aString
            Next

        End If

        Return NoneFound

    End Function

    ''' <summary>
    ''' Lowercases the name, then accepts names over four characters that start or end with code or
    ''' with co_ or _co. For names over three characters, exactly code or the co_ and _co patterns
    ''' also match. Example: landcode, code and x_co are code-like, and cod is not.
    ''' </summary>
    Public Function IsCodeLikeAttribute(ByVal anAttribute As String) As Boolean

        IsCodeLikeAttribute = False

        anAttribute = LCase(anAttribute)

        If anAttribute.Length > 4 Then
            If ((anAttribute.Substring(anAttribute.Length - 4, 4) = "code") Or _
                (anAttribute.Substring(0, 4) = "code") Or _
                (anAttribute.Substring(anAttribute.Length - 3, 3) = "_co")) Or _
                (anAttribute.Substring(0, 3) = "co_") Then
                Return True
            End If
        End If

        ' handle exactly "code"
        If anAttribute.Length > 3 Then
            If (anAttribute = "code") Or _
               (anAttribute.Substring(anAttribute.Length - 3, 3) = "_co") Or _
               (anAttribute.Substring(0, 3) = "co_") Then Return True
        End If

    End Function

    ''' <summary>
    ''' Accepts the user, uslb, ul_ and _ul prefixes and suffixes, plus exactly user or uslb.
    ''' userlabel already matches through its user prefix.
    ''' </summary>
    Public Function IsUserlabelLikeAttribute(ByVal anAttribute As String) As Boolean

        IsUserlabelLikeAttribute = False

        anAttribute = LCase(anAttribute)

        If anAttribute.Length > 4 Then
            If ((anAttribute.Substring(anAttribute.Length - 4, 4) = "uslb") Or _
                (anAttribute.Substring(0, 4) = "uslb") Or _
                (anAttribute.Substring(anAttribute.Length - 4, 4) = "user") Or _
                (anAttribute.Substring(0, 4) = "user") Or _
                (anAttribute = "userlabel") Or _
                (anAttribute.Substring(anAttribute.Length - 3, 3) = "_ul")) Or _
                (anAttribute.Substring(0, 3) = "ul_") Then
                Return True
            End If
        End If

        ' handle exactly "uslb" and "user"
        If anAttribute.Length > 3 Then
            If (anAttribute = "user") Or _
               (anAttribute = "uslb") Or _
               (anAttribute.Substring(anAttribute.Length - 3, 3) = "_ul") Or _
               (anAttribute.Substring(0, 3) = "ul_") Then Return True
        End If

    End Function

    ''' <summary>
    ''' Also accepts modifier-style names: the mods, mo_ and _mo patterns are checked before perc,
    ''' pe_ and _pe, so landmods counts as percentage-like.
    ''' </summary>
    Public Function IsPercLikeAttribute(ByVal anAttribute As String) As Boolean

        IsPercLikeAttribute = False

        anAttribute = LCase(anAttribute)

        If anAttribute.Length > 4 Then
            If ((anAttribute.Substring(anAttribute.Length - 4, 4) = "mods") Or _
                (anAttribute.Substring(0, 4) = "mods") Or _
                (anAttribute.Substring(anAttribute.Length - 3, 3) = "_mo")) Or _
                (anAttribute.Substring(0, 3) = "mo_") Then
                Return True
            End If
        End If

        ' handle exactly "mods"
        If anAttribute.Length > 3 Then
            If (anAttribute = "mods") Or _
               (anAttribute.Substring(anAttribute.Length - 3, 3) = "_mo") Or _
               (anAttribute.Substring(0, 3) = "mo_") Then Return True
        End If

        If anAttribute.Length > 4 Then
            If ((anAttribute.Substring(anAttribute.Length - 4, 4) = "perc") Or _
                (anAttribute.Substring(0, 4) = "perc") Or _
                (anAttribute.Substring(anAttribute.Length - 3, 3) = "_pe")) Or _
                (anAttribute.Substring(0, 3) = "pe_") Then
                Return True
            End If
        End If

        ' handle exactly "perc"
        If anAttribute.Length > 3 Then
            If (anAttribute = "perc") Or _
               (anAttribute.Substring(anAttribute.Length - 3, 3) = "_pe") Or _
               (anAttribute.Substring(0, 3) = "pe_") Then Return True
        End If

    End Function

    ''' <summary>
    ''' Accepts the diam, di_ and _di prefixes and suffixes, and exactly diam through the second
    ''' block.
    ''' </summary>
    Public Function IsDiamLikeAttribute(ByVal anAttribute As String) As Boolean

        IsDiamLikeAttribute = False

        anAttribute = LCase(anAttribute)

        If anAttribute.Length > 4 Then
            If ((anAttribute.Substring(anAttribute.Length - 4, 4) = "diam") Or _
                (anAttribute.Substring(0, 4) = "diam") Or _
                (anAttribute.Substring(0, 3) = "di_")) Or _
                (anAttribute.Substring(anAttribute.Length - 3, 3) = "_di") Then
                Return True
            End If
        End If

        ' handle exactly "diam"
        If anAttribute.Length > 3 Then
            If (anAttribute = "diam") Or _
               (anAttribute.Substring(anAttribute.Length - 3, 3) = "_di") Or _
               (anAttribute.Substring(0, 3) = "di_") Then Return True
        End If

    End Function

End Class
