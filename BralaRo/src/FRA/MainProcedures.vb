' Prepares the attribute table of the main polygon layer for the land cover or land use workflow,
' entirely through text commands sent to MainForm.ShArcMF. ProjectInitialize lets the user choose
' the kind of project in a dialog, can clear the layers' items, and adds three empty text fields
' with an FRAC_ or FRAU_ prefix when no themes are counted. FRAstandardizeStructure picks the
' fields to fix and hands each to FRAnormalizeAttr, which rebuilds a field as text of width 100
' for codes or 255 otherwise, or adds it when it is missing. FRAgetCodeAttributes lists the code
' fields of one type together with their years. Option Compare Text makes each = between strings
' here ignore case.
Option Compare Text

Imports BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings

Namespace FRA
Module MainProcedures
    ''' <summary>
    ''' AskUser is the only value that makes ProjectInitialize do any work; LandCover or LandUse
    ''' passed in skip the dialog and the function returns True straight away.
    ''' </summary>
    Enum FRAconfig
        AskUser
        LandCover
        LandUse
    End Enum

#Region "GeoVIS settings"
    ''' <summary>
    ''' Returns False when the dialog is not closed with OK or when neither radio button is checked.
    ''' Settings is ByVal, so the caller never sees the user's choice; the choice only decides
    ''' whether the FRAC_ or FRAU_ fields are added.
    ''' </summary>
    Function ProjectInitialize(ByVal ResetAll As Boolean, ByVal Settings As FRAconfig) As Boolean

        ProjectInitialize = False
        If Settings = FRAconfig.AskUser Then
            ' Both time combo boxes are disabled before the dialog is shown.
            fraSettings.cmbTime1.Enabled = False
            fraSettings.cmbTime2.Enabled = False
            If fraSettings.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then
                If fraSettings.radioLandCover.Checked Then
                    Settings = FRAconfig.LandCover
                ElseIf fraSettings.radioLandUse.Checked Then
                    Settings = FRAconfig.LandUse
                Else
                    Exit Function
                End If
                ' The clearing has to happen before the fields are added below, because it drops
                ' every polygon and point item of the main layer and every polygon item of the
                ' samples and extra layers.
                If ResetAll Then
                    GeoVIS.Pro.VELMELIN.ResetSettings()
                    MainForm.ShArcMF.TNLexecute("DROPITEM_ALL |" & DichiarazioniGeoVIS.Settings.LayerMain & "| POLYGON")
                    MainForm.ShArcMF.TNLexecute("DROPITEM_ALL |" & DichiarazioniGeoVIS.Settings.LayerMain & "| POINT")
                    MainForm.ShArcMF.TNLexecute("DROPITEM_ALL |" & DichiarazioniGeoVIS.Settings.LayerSamples & "| POLYGON")
                    MainForm.ShArcMF.TNLexecute("DROPITEM_ALL |" & DichiarazioniGeoVIS.Settings.LayerExtra & "| POLYGON")
                End If
                ' The three fields are added only when the count is zero or less, so an existing
                ' project keeps its table unchanged.
                If DichiarazioniGeoVIS.Settings.GeneralThemes.CountThemes(False, True, True, False) <= 0 Then
                    If Settings = FRAconfig.LandCover Then
                        MainForm.ShArcMF.TNLexecute("ADDITEM |" & DichiarazioniGeoVIS.Settings.LayerMain & "| POLYGON FRAC_code C 100 0")
                        MainForm.ShArcMF.TNLexecute("ADDITEM |" & DichiarazioniGeoVIS.Settings.LayerMain & "| POLYGON FRAC_perc C 255 0")
                        MainForm.ShArcMF.TNLexecute("ADDITEM |" & DichiarazioniGeoVIS.Settings.LayerMain & "| POLYGON FRAC_user C 255 0")
                    Else
                        MainForm.ShArcMF.TNLexecute("ADDITEM |" & DichiarazioniGeoVIS.Settings.LayerMain & "| POLYGON FRAU_code C 100 0")
                        MainForm.ShArcMF.TNLexecute("ADDITEM |" & DichiarazioniGeoVIS.Settings.LayerMain & "| POLYGON FRAU_perc C 255 0")
                        MainForm.ShArcMF.TNLexecute("ADDITEM |" & DichiarazioniGeoVIS.Settings.LayerMain & "| POLYGON FRAU_user C 255 0")
                    End If
                End If

            Else
                Exit Function
            End If
        End If

        ProjectInitialize = True
    End Function

#End Region

#Region "Standardization procedures"
    Function FRAnormalizeAttr(ByVal IsLandCoverOrLandUseCode As Boolean, ByVal Attr As String, ByVal ListAttrStr As String) As Boolean
        Dim attrInfo, attrDef As String
        Dim attrSize, attrDec As Integer

        attrInfo = String.Empty
        ' The list is lowercased and split on commas, so the match ignores case. The position in the
        ' layer's current list (earlier calls add and move fields), counted from 1, is the attribute
        ' index in the THEME_ATTRIBUTE request below.
        If Array.IndexOf(Split(ListAttrStr.ToLower, ",", , CompareMethod.Text), Attr.ToLower) >= 0 Then

            attrInfo = UCase(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE |" & Settings.LayerMain & "| POLYGON " & (Array.IndexOf(Split(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & Settings.LayerMain & "| POLYGON").ToLower, ",", , CompareMethod.Text), Attr.ToLower) + 1).ToString))
            ' The reply is uppercased and split on commas; it must have at least three fields, or
            ' indexing (1) or (2) throws.
            attrDef = Split(attrInfo, ",")(1)
            attrSize = Split(attrInfo, ",")(2)
            ' A code field is left as it is only when the second reply field is "0" and the size
            ' is at least 100. For example, a reply ending in ",0,50" rebuilds the field, while
            ' one ending in ",0,100" does not.
            If IsLandCoverOrLandUseCode And (attrDef <> "0" Or attrSize < 100) Then 'LandCover or Landuse Code
                ' Each temporary field is dropped before it is added, which clears anything left
                ' by an earlier run. The value passes through a 4-wide numeric field before it
                ' reaches the 100-wide text copy.
                MainForm.ShArcMF.TNLexecute("DROPITEM |" & Settings.LayerMain & "| POLYGON £tmpNORM1£")
                MainForm.ShArcMF.TNLexecute("ADDITEM |" & Settings.LayerMain & "| POLYGON £tmpNORM1£ N 4 0")
                MainForm.ShArcMF.TNLexecute("THEME_ATTRIBCOPY |" & Settings.LayerMain & "| POLYGON " & Attr & " £tmpNORM1£")
                MainForm.ShArcMF.TNLexecute("DROPITEM |" & Settings.LayerMain & "| POLYGON £tmpNORM2£")
                MainForm.ShArcMF.TNLexecute("ADDITEM |" & Settings.LayerMain & "| POLYGON £tmpNORM2£ C 100 0")
                MainForm.ShArcMF.TNLexecute("THEME_ATTRIBCOPY |" & Settings.LayerMain & "| POLYGON £tmpNORM1£ £tmpNORM2£")

                ' The original field is dropped and re-added under the same name, now as text, and
                ' then filled back from the text copy. Both temporaries are removed afterwards.
                MainForm.ShArcMF.TNLexecute("DROPITEM |" & Settings.LayerMain & "| POLYGON " & Attr)
                MainForm.ShArcMF.TNLexecute("ADDITEM |" & Settings.LayerMain & "| POLYGON " & UCase(Attr) & " C 100 0")
                MainForm.ShArcMF.TNLexecute("THEME_ATTRIBCOPY |" & Settings.LayerMain & "| POLYGON £tmpNORM2£ " & Attr)
                MainForm.ShArcMF.TNLexecute("DROPITEM |" & Settings.LayerMain & "| POLYGON £tmpNORM1£")
                MainForm.ShArcMF.TNLexecute("DROPITEM |" & Settings.LayerMain & "| POLYGON £tmpNORM2£")

            ElseIf Not IsLandCoverOrLandUseCode And (attrDef <> "0" Or attrSize < 255) Then
                MainForm.ShArcMF.TNLexecute("DROPITEM |" & Settings.LayerMain & "| POLYGON £tmpNORM£")
                MainForm.ShArcMF.TNLexecute("ADDITEM |" & Settings.LayerMain & "| POLYGON £tmpNORM£ C 255 0")
                MainForm.ShArcMF.TNLexecute("THEME_ATTRIBCOPY |" & Settings.LayerMain & "| POLYGON " & Attr & " £tmpNORM£")

                MainForm.ShArcMF.TNLexecute("DROPITEM |" & Settings.LayerMain & "| POLYGON " & Attr)
                MainForm.ShArcMF.TNLexecute("ADDITEM |" & Settings.LayerMain & "| POLYGON " & Attr & " C 255 0")
                MainForm.ShArcMF.TNLexecute("THEME_ATTRIBCOPY |" & Settings.LayerMain & "| POLYGON £tmpNORM£ " & Attr)
                MainForm.ShArcMF.TNLexecute("DROPITEM |" & Settings.LayerMain & "| POLYGON £tmpNORM£")

            End If
        Else
            ' An attribute that is missing from the list is added empty at the target width, with
            ' no copying.
            If IsLandCoverOrLandUseCode Then 'LandCover or Landuse Code
                MainForm.ShArcMF.TNLexecute("ADDITEM |" & Settings.LayerMain & "| POLYGON " & Attr & " C 100 0")
            Else
                MainForm.ShArcMF.TNLexecute("ADDITEM |" & Settings.LayerMain & "| POLYGON " & Attr & " C 255 0")
            End If
        End If
        ' Always True; failures inside the commands are not reported back.
        Return True
    End Function

    ''' <summary>
    ''' For LC or LU, the names are prefix + type + year, so aType "LU" gives "co_lu_1990" first.
    ''' Each of the four years gets one code field (co_) and three text fields (ul_, pe_, di_). The
    ''' name list is read once from aTheme, but FRAnormalizeAttr always works on Settings.LayerMain.
    ''' </summary>
    Function FRAstandardizeStructure(ByVal aTheme As String, ByVal aType As String) As Boolean
        Dim attrList, attribute As String
        FRAstandardizeStructure = False

        ' The wait cursor set here is put back to the default just before the function returns.
        Cursor.Current = Cursors.WaitCursor
        attrList = Trim(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & aTheme & "| POLYGON"))

        If UCase(aType) = "LC" Or UCase(aType) = "LU" Then

            MainForm.StatusMessage.Text = My.Resources.InfoNormalizingAttribute & "1990"
            attribute = "co_" & LCase(aType) & "_1990"
            FRAnormalizeAttr(True, attribute, attrList)

            attribute = "ul_" & LCase(aType) & "_1990"
            FRAnormalizeAttr(False, attribute, attrList)

            attribute = "pe_" & LCase(aType) & "_1990"
            FRAnormalizeAttr(False, attribute, attrList)

            attribute = "di_" & LCase(aType) & "_1990"
            FRAnormalizeAttr(False, attribute, attrList)


            MainForm.StatusMessage.Text = My.Resources.InfoNormalizingAttribute & "2000"
            attribute = "co_" & LCase(aType) & "_2000"
            FRAnormalizeAttr(True, attribute, attrList)

            attribute = "ul_" & LCase(aType) & "_2000"
            FRAnormalizeAttr(False, attribute, attrList)

            attribute = "pe_" & LCase(aType) & "_2000"
            FRAnormalizeAttr(False, attribute, attrList)

            attribute = "di_" & LCase(aType) & "_2000"
            FRAnormalizeAttr(False, attribute, attrList)

            MainForm.StatusMessage.Text = My.Resources.InfoNormalizingAttribute & "2005"
            attribute = "co_" & LCase(aType) & "_2005"
            FRAnormalizeAttr(True, attribute, attrList)

            attribute = "ul_" & LCase(aType) & "_2005"
            FRAnormalizeAttr(False, attribute, attrList)

            attribute = "pe_" & LCase(aType) & "_2005"
            FRAnormalizeAttr(False, attribute, attrList)

            attribute = "di_" & LCase(aType) & "_2005"
            FRAnormalizeAttr(False, attribute, attrList)

            MainForm.StatusMessage.Text = My.Resources.InfoNormalizingAttribute & "2010"
            attribute = "co_" & LCase(aType) & "_2010"
            FRAnormalizeAttr(True, attribute, attrList)

            attribute = "ul_" & LCase(aType) & "_2010"
            FRAnormalizeAttr(False, attribute, attrList)

            attribute = "pe_" & LCase(aType) & "_2010"
            FRAnormalizeAttr(False, attribute, attrList)

            attribute = "di_" & LCase(aType) & "_2010"
            FRAnormalizeAttr(False, attribute, attrList)

        ElseIf UCase(aType) = "EXISTING" Then
            ' EXISTING reads the names from the main layer itself and tests each field with the
            ' VELMELIN predicates. A field that passes both the code-like test and one of the
            ' other tests is normalized twice, at code width first.
            attrList = Trim(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & Settings.LayerMain & "| POLYGON"))
            Dim attributes As String() = Split(Trim(attrList), ",", , CompareMethod.Text)
            For Each attribute In attributes
                MainForm.StatusMessage.Text = My.Resources.InfoNormalizingAttribute & attribute
                If GeoVIS.Pro.VELMELIN.IsCodeLikeAttribute(attribute) Then
                    FRAnormalizeAttr(True, UCase(attribute), attrList)
                End If
                If GeoVIS.Pro.VELMELIN.IsUserlabelLikeAttribute(attribute) Or GeoVIS.Pro.VELMELIN.IsPercLikeAttribute(attribute) Or GeoVIS.Pro.VELMELIN.IsDiamLikeAttribute(attribute) Then
                    FRAnormalizeAttr(False, UCase(attribute), attrList)
                End If
            Next
        End If

        Cursor.Current = Cursors.Default

        ' Returns True whenever the body completes, whatever aType was; an unmatched aType changes
        ' nothing.
        FRAstandardizeStructure = True
    End Function

#End Region

#Region "Codes procedures"

    ''' <summary>
    ''' Both ByRef arrays are reset to indices 0 and 1. Matches are stored from index 1 upward in
    ''' the layer's attribute order, and index 0 stays unused. For example, co_lc_1990 and
    ''' co_lc_2005 give YearArray(1) = "1990", YearArray(2) = "2005", with an upper bound of 2. With
    ''' no match, both arrays keep two empty slots and the function returns False.
    ''' </summary>
    Function FRAgetCodeAttributes(ByVal aTheme As String, ByRef YearArray() As String, ByRef NameArray() As String, ByVal aType As String) As Boolean
        Dim attrList, attribute As String
        Dim count As Integer = 0

        FRAgetCodeAttributes = False
        ReDim YearArray(1)
        ReDim NameArray(1)

        attrList = Trim(MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & aTheme & "| POLYGON"))
        Dim attributes As String() = Split(Trim(attrList), ",", , CompareMethod.Text)
        For Each attribute In attributes
            If GeoVIS.Pro.VELMELIN.IsCodeLikeAttribute(attribute) Then
                ' A name such as "co_lc_1990" is 10 characters, of type "lc" (aType, LC or LU), and
                ' Substring(6, 4) gives "1990".
                If attribute.Length = 10 AndAlso attribute.Substring(3, 2) = aType Then
                    ' Val must give more than 999, so "abcd" (0) or "19x0" (19) is rejected, while
                    ' any four-digit year from 1000 upward is kept.
                    If Val(attribute.Substring(6, 4)) > 999 Then
                        count = count + 1
                        ReDim Preserve YearArray(count)
                        YearArray(count) = attribute.Substring(6, 4)
                        ReDim Preserve NameArray(count)
                        NameArray(count) = attribute
                        FRAgetCodeAttributes = True
                    End If
                End If
            End If
        Next
    End Function
#End Region

End Module
End Namespace
