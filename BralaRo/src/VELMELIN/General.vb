' Holds legend state shared across the program and the model of one land-cover legend class with
' its mixed components, structure objects and modifications. A VelmelinClasses instance is filled
' either by FillByDll, which reads dotted keys through VELMELIN3procedures.Read, or by FillByXml
' from a file; FillByXmlString writes a string to a temporary file first. Both fill methods build
' ModifiableObjects as a flat list and register mixed components through MixedCompAdd into private
' parallel arrays. The tree builders, the Verbosely display properties and the ShpDbf export
' properties then read that state, branching on VelmelinVersion: VELMELIN2 classes use
' slash-separated code, percentage and diameter strings, while VELMELIN3 classes use '#'-separated
' modification triples parsed into VelmelinClassesModFromString. Option Compare Text makes every =
' and Select Case on strings in this file case-insensitive, including the version checks.
Option Compare Text

Imports System.Xml

Namespace VELMELIN
Module General
    ''' <summary>
    ''' MakeStructureTree walks this collection with a For Each typed as VelmelinClasses, so every
    ''' item must be one. It is read there only for user-mixed classes that carry modifications, and
    ''' it must have been assigned by then.
    ''' </summary>
    Public LCCSlegendClasses As Collection
    Public LCCSlegendUserGroups As Collection
    ''' <summary>
    ''' Created when the module is first used, so it is not Nothing unless a caller assigns Nothing
    ''' to it.
    ''' </summary>
    Public LCCScurrentClass As New VelmelinClasses

    Public LCCSclassSymbol As VelmelinSymbol
    Public LegendSavingRunning As Boolean = False

    ''' <summary>
    ''' The current type starts as StandardSingle. The last type starts at 0, which is no member of
    ''' VELMELINLegendType, until a non-standard type has been set through either property.
    ''' </summary>
    Dim tVELMELINCurLegendType As VELMELINLegendType = VELMELINLegendType.StandardSingle
    Dim tVELMELINLastLegendType As VELMELINLegendType

    ''' <summary>
    ''' The property is untyped, so values are converted to VELMELINLegendType. Setting a non-standard
    ''' type also records it as the last type, so switching back to StandardSingle keeps the
    ''' previous VELMELIN type.
    ''' </summary>
    Public Property VELMELINCurLegendType()
        Get
            Return tVELMELINCurLegendType
        End Get
        Set(ByVal value)
            ' The last type is written before the current one, so both hold the same VELMELIN type
            ' afterwards. For example, setting 11 and then 1 leaves the last type at
            ' VelmelinMultiple and the current one at StandardSingle. The comparison is late-bound
            ' because value is untyped, so an Integer or an enum member both work here.
            If value <> VELMELINLegendType.StandardSingle Then tVELMELINLastLegendType = CType(value, VELMELINLegendType)
            tVELMELINCurLegendType = CType(value, VELMELINLegendType)
        End Set
    End Property
    Public Property VELMELINLastLegendType()
        Get
            Return tVELMELINLastLegendType
        End Get
        Set(ByVal value)
            ' Writes the last type directly, without touching the current type.
            tVELMELINLastLegendType = CType(value, VELMELINLegendType)
        End Set
    End Property

    ''' <summary>
    ''' The result is empty when no project folder is set. A ".velmelin" legend reuses its file name;
    ''' otherwise the trimmed legend name with spaces changed to underscores is used, and as a last
    ''' resort the project file name. For example, "My Legend" gives "My_Legend.lccus" in the
    ''' project folder.
    ''' </summary>
    Public ReadOnly Property LCCUSpath(ByVal LegendPath As String, ByVal LegendName As String) As String
        Get
            Dim Result As String = String.Empty
            ' Without this check the joined path would start with a backslash, and GetFullPath
            ' would place the file at the root of the current drive.
            If GeoVIS.Settings.ProjectFolder = String.Empty Then
                Return Result
            End If

            Dim tFileExt As String = IO.Path.GetExtension(LegendPath)
            ' GetExtension returns the extension with its leading dot, and Option Compare Text
            ' lets this test match '.VELMELIN' as well. Only the file name is reused, so a legend
            ' stored in another folder still maps into the project folder.
            If tFileExt = ".velmelin" Then
                ' GetFullPath normalises the joined path, collapsing segments such as '..' that
                ' come from the project folder setting.
                Result = IO.Path.GetFullPath(GeoVIS.Settings.ProjectFolder & "\" & IO.Path.GetFileNameWithoutExtension(LegendPath) & ".lccus")
            ElseIf Trim(LegendName) <> String.Empty Then
                ' Only the spaces of the trimmed name become underscores; every other character is
                ' kept as typed in the file name.
                Result = IO.Path.GetFullPath(GeoVIS.Settings.ProjectFolder & "\" & Replace(Trim(LegendName), " ", "_") & ".lccus")
            Else
                ' For example, a project file named 'Survey.prj' gives 'Survey.lccus' in the
                ' project folder.
                Result = IO.Path.GetFullPath(GeoVIS.Settings.ProjectFolder & "\" & IO.Path.GetFileNameWithoutExtension(GeoVIS.Settings.ProjectPath) & ".lccus")
            End If

            Return Result
        End Get
    End Property

    Private Enum LCCSversionType As Integer
        none = 0
        VELMELIN2 = 2
        VELMELIN3 = 3
    End Enum

#Region "Legend and classes classification types and objects"

    ''' <summary>
    ''' StandardSingle is the only value that the VELMELINCurLegendType setter leaves out of the
    ''' last type; the setter records any other value there.
    ''' </summary>
    Public Enum VELMELINLegendType As Integer
        StandardSingle = 1
        VelmelinSingle = 10
        VelmelinMultiple = 11
    End Enum

    Public Enum LCCStoggleType As Integer
        Toggle = 1
        Show = 2
        Hide = 3
    End Enum

    Public Enum LCCSrandomizeColorsType As Integer
        Normal = 0
        Light = 10
        Medium = 20
        Dark = 30
        GrayScale = 40
    End Enum

    ''' <summary>
    ''' Selects the lookup key for ClassCollection.ClassCollectionGetClassByInfo. This file searches
    ''' by code in FillByDll, by map code in VerboselyClassifiersXml and by UUID in FillByXml.
    ''' </summary>
    Public Enum VelmelinCollFindType As Integer
        ByCode = 1
        ByMapCode = 2
        ByUUID = 3
    End Enum

    ''' <summary>
    ''' Fill and border colours are kept as separate channels, plus two images. ClassCopy hands the
    ''' same instance to the copy, so changing a copied class's colours also changes the source's.
    ''' </summary>
    Public Class VelmelinSymbol
        Public FillR As Short
        Public FillG As Short
        Public FillB As Short
        Public BorderR As Short
        Public BorderG As Short
        Public BorderB As Short
        Public BitmapNormal As Image
        Public BitmapOutlines As Image
    End Class

    ''' <summary>
    ''' One legend class. Public fields describe it, and the private arrays hold its mixed
    ''' components at indexes 1 to tMixedNumber; index 0 is allocated but never written by
    ''' MixedCompAdd. The component count and VelmelinVersion decide what most properties below
    ''' return.
    ''' </summary>
    Public Class VelmelinClasses
        Public LC As String
        Public LPos As Integer
        Public Key As String
        Public Code As String
        Public Group As String
        Public CodeNoGroup As String
        Public Classifiers As String
        Public Xml As String
        Public UserLabel As String
        Public UserDescription As String
        Public VELMELINLabel As String
        Public MapCode As String
        Public UUID As String
        Public ID As String
        ''' <summary>
        ''' Defaults to VELMELIN3. A value matching neither version is handled as VELMELIN2 by the
        ''' tree and array methods that test only for VELMELIN3, and it yields nothing from the
        ''' Select Case blocks that name both versions.
        ''' </summary>
        Public VelmelinVersion As String = "VELMELIN3"
        ''' <summary>
        ''' Flat list of every mixed component, horizontal pattern and element, in the order
        ''' FillByDll or FillByXml read them, grown one slot at a time with ReDim Preserve. It
        ''' starts as Nothing. MakeStructureTree reads its Length for non-mixed classes, and
        ''' GetIDfromUUID and GetUUIDfromID loop over it, so it has to be filled before those run.
        ''' </summary>
        Public ModifiableObjects() As VelmelinClassesModifiableObject
        ''' <summary>
        ''' Text of '#'-separated triples: target, alias such as ECOV, and value. A 36-character
        ''' target is read as a UUID and anything shorter as an ID; for example, 'e7#ECRD#4' names
        ''' the object whose ID is e7.
        ''' </summary>
        Public ModificationString As String
        Public Percentage As String
        Public Size As String
        Public Symbol As New VelmelinSymbol
        Public TimesUsed As Integer
        Public IsUserClass As Boolean
        Public IsMixed As Boolean
        ''' <summary>
        ''' When True, MakeStructureTree resolves modification targets against LCCSlegendClasses
        ''' instead of this class's own objects. It is also treated like IsMixed in the tree, the
        ''' HTML fragment and ModificationFormattedString.
        ''' </summary>
        Public IsMixedByUser As Boolean = False

        ''' <summary>
        ''' Parallel arrays with one slot per mixed component at indexes 1 to tMixedNumber.
        ''' MixedCompAdd keeps them all the same length and every reader indexes them together, so
        ''' any new array must be resized alongside the others.
        ''' </summary>
        Private tMixedCodeArray() As String
        Private tMixedNameArray() As String
        Private tMixedDescriptionArray() As String
        Private tMixedMapCodeArray() As String
        Private tMixedUuidArray() As String
        Private tMixedPercArray() As String
        Private tMixedClassifiersArray() As String
        ''' <summary>
        ''' Highest filled index of the arrays above, so 0 means no components. Appending through
        ''' MixedCompAdd stops at 3.
        ''' </summary>
        Private tMixedNumber As Integer

        ''' <summary>
        ''' Copies field by field into the target. Arrays, ModifiableObjects and Symbol are assigned
        ''' by reference, so the two classes share them until one side replaces an array, as
        ''' MixedCompAdd's ReDim does; after that they diverge. ID and TimesUsed are not copied and
        ''' keep the target's values.
        ''' </summary>
        Public Sub ClassCopy(ByRef TargetClass As VelmelinClasses)
            ' ByRef lets a Nothing target receive a fresh instance that the caller then sees.
            If TargetClass Is Nothing Then TargetClass = New VelmelinClasses
            TargetClass.LC = LC
            TargetClass.LPos = LPos
            TargetClass.Key = Key
            TargetClass.Code = Code
            TargetClass.Group = Group
            TargetClass.CodeNoGroup = CodeNoGroup
            TargetClass.Classifiers = Classifiers
            TargetClass.Xml = Xml
            TargetClass.UserLabel = UserLabel
            TargetClass.UserDescription = UserDescription
            TargetClass.VELMELINLabel = VELMELINLabel
            TargetClass.MapCode = MapCode
            TargetClass.UUID = UUID
            TargetClass.VelmelinVersion = VelmelinVersion
            TargetClass.ModifiableObjects = ModifiableObjects
            TargetClass.ModificationString = ModificationString
            TargetClass.Percentage = Percentage
            TargetClass.Size = Size
            TargetClass.Symbol = Symbol
            TargetClass.IsUserClass = IsUserClass
            TargetClass.IsMixed = IsMixed
            TargetClass.IsMixedByUser = IsMixedByUser
            ' The target's private arrays are reachable here because access in VB applies per
            ' class, not per instance.
            TargetClass.tMixedCodeArray = tMixedCodeArray
            TargetClass.tMixedNameArray = tMixedNameArray
            TargetClass.tMixedDescriptionArray = tMixedDescriptionArray
            TargetClass.tMixedMapCodeArray = tMixedMapCodeArray
            TargetClass.tMixedUuidArray = tMixedUuidArray
            TargetClass.tMixedPercArray = tMixedPercArray
            TargetClass.tMixedClassifiersArray = tMixedClassifiersArray
            TargetClass.tMixedNumber = tMixedNumber
        End Sub

        ''' <summary>
        ''' This applies to VELMELIN2 classes only. The tree is cleared and then left empty for VELMELIN3.
        ''' </summary>
        Public Sub VELMELIN2makeStructureTree(ByRef aTreeControl As TreeView, ByVal aCodeString As String, ByVal aPercString As String, ByVal aDiamString As String, ByVal aDefaultSelectUUID As String)
            Dim tMixNode As TreeNode
            Dim tChildNode As TreeNode
            Dim tRootNode As TreeNode
            Dim tSelectNode As TreeNode = Nothing

            ' Clearing comes before the version test, so a VELMELIN3 class leaves the tree empty
            ' instead of still showing the previous class.
            aTreeControl.Nodes.Clear()
            If VelmelinVersion = "VELMELIN3" Then Exit Sub

            Dim tCodeArray(0) As String
            Dim tPercArray(0) As String
            Dim tDiamArray(0) As String
            ' The one-slot arrays are passed ByRef and replaced by the splitter; a UBound of 0
            ' afterwards means a single code.
            VELMELIN2makeArrayFromString(aCodeString, aPercString, aDiamString, tCodeArray, tPercArray, tDiamArray)

            If UBound(tCodeArray) = 0 Then
                ' Single code, for example 'A12': the root shows the code and holds it in Tag,
                ' with gray Cover and Diameter children keyed Cov0 and Dia0. Selection here
                ' compares the code itself with aDefaultSelectUUID.
                tRootNode = aTreeControl.Nodes.Add("$$ROOT$$", aCodeString, "VELMELIN2SINGLE")
                tRootNode.Tag = aCodeString
                If tRootNode.Tag = aDefaultSelectUUID Then tSelectNode = tRootNode
                tChildNode = tRootNode.Nodes.Add("Cov0", "Cover: " & aPercString, "VELMELIN2COVER")
                tChildNode.Tag = aPercString
                tChildNode.ForeColor = Color.Gray
                tChildNode = tRootNode.Nodes.Add("Dia0", "Diameter: " & aDiamString, "VELMELIN2DIAMETER")
                tChildNode.Tag = aDiamString
                tChildNode.ForeColor = Color.Gray
            Else
                ' Mixed code, for example 'A/B': a gray root with one node per component keyed
                ' Mix0, Mix1 and so on. Each component has its own Cov and Dia children, taken
                ' from the same index of the parallel arrays.
                tRootNode = aTreeControl.Nodes.Add("$$ROOT$$", aCodeString, "ROOT")
                tRootNode.ForeColor = Color.Gray
                If tRootNode.Tag = aDefaultSelectUUID Then tSelectNode = tRootNode
                For i As Integer = 0 To UBound(tCodeArray)
                    tMixNode = tRootNode.Nodes.Add("Mix" & i, tCodeArray(i), "VELMELIN2MIXED")
                    tMixNode.Tag = tCodeArray(i)
                    tChildNode = tMixNode.Nodes.Add("Cov" & i, "Cover: " & tPercArray(i), "VELMELIN2COVER")
                    tChildNode.Tag = tPercArray(i)
                    tChildNode.ForeColor = Color.Gray
                    tChildNode = tMixNode.Nodes.Add("Dia" & i, "Diameter: " & tDiamArray(i), "VELMELIN2DIAMETER")
                    tChildNode.Tag = tDiamArray(i)
                    tChildNode.ForeColor = Color.Gray
                Next
            End If

            ' Expanding first means the selected node is already visible when SelectedNode is set.
            aTreeControl.ExpandAll()
            If tSelectNode IsNot Nothing Then aTreeControl.SelectedNode = tSelectNode
        End Sub

        ''' <summary>
        ''' Rebuilds the slash-separated percentage string, putting aPerc in every slot whose code
        ''' equals aCode and the split or defaulted value in every other slot. For example, codes
        ''' 'A/B', percentages '60/40', aCode 'B' and aPerc '25' give '60/25'. When the percentage
        ''' string has a different part count, the other slots stay empty: 'A/B' with '60', aCode
        ''' 'A' and aPerc '70' gives '70/'. A single code comes back normalised, so '150' returns as
        ''' '100' when aCode does not match.
        ''' </summary>
        Public Function VELMELIN2modifyPercString(ByVal aCodeString As String, ByVal aPercString As String, ByVal aDiamString As String, ByVal aCode As String, ByVal aPerc As String) As String
            Dim tCodeArray(0) As String
            Dim tPercArray(0) As String
            Dim tDiamArray(0) As String
            Dim i As Integer
            Dim Result As String

            VELMELIN2makeArrayFromString(aCodeString, aPercString, aDiamString, tCodeArray, tPercArray, tDiamArray)
            Result = String.Empty
            For i = 0 To UBound(tCodeArray)
                If tCodeArray(i) = aCode Then
                    If i = 0 Then
                        Result = aPerc
                    Else
                        Result = Result & "/" & aPerc
                    End If
                ElseIf i = 0 Then
                    Result = tPercArray(i)
                Else
                    Result = Result & "/" & tPercArray(i)
                End If
            Next
            Return Result
        End Function

        ''' <summary>
        ''' This works like VELMELIN2modifyPercString, but on the diameter string.
        ''' </summary>
        Public Function VELMELIN2modifyDiamString(ByVal aCodeString As String, ByVal aPercString As String, ByVal aDiamString As String, ByVal aCode As String, ByVal aDiam As String) As String
            Dim tCodeArray(0) As String
            Dim tPercArray(0) As String
            Dim tDiamArray(0) As String
            Dim i As Integer
            Dim Result As String

            VELMELIN2makeArrayFromString(aCodeString, aPercString, aDiamString, tCodeArray, tPercArray, tDiamArray)
            Result = String.Empty
            ' Same slot walk as the percentage version. Diameters are copied as split, so for a
            ' mixed code an empty diameter stays empty instead of getting a default.
            For i = 0 To UBound(tCodeArray)
                If tCodeArray(i) = aCode Then
                    If i = 0 Then
                        Result = aDiam
                    Else
                        Result = Result & "/" & aDiam
                    End If
                ElseIf i = 0 Then
                    Result = tDiamArray(i)
                Else
                    Result = Result & "/" & tDiamArray(i)
                End If
            Next
            Return Result
        End Function

        ''' <summary>
        ''' This splits slash-separated VELMELIN2 code, percentage and diameter strings into parallel
        ''' arrays of equal length. For VELMELIN3 it returns at once and leaves the arrays as the caller
        ''' passed them.
        ''' </summary>
        Public Sub VELMELIN2makeArrayFromString(ByVal aCodeString As String, ByVal aPercString As String, ByVal aDiamString As String, ByRef aCodeArray() As String, ByRef aPercArray() As String, ByRef aDiamArray() As String)
            If VelmelinVersion = "VELMELIN3" Then Exit Sub

            Dim tIsMixed As Boolean
            Dim i As Integer
            Dim tSplit() As String
            Dim tValue As Integer
            ' Double and triple slashes are swapped for backslashes before splitting, so only a
            ' single '/' separates components. The triple is replaced first so it is not read as
            ' '//' plus '/'. For example, 'A//B/C' becomes 'A\\B' and 'C', and the backslashes
            ' stay in the returned codes.
            Dim tCodeString As String = aCodeString.Replace("///", "\\\").Replace("//", "\\")

            ' A test of IndexOf greater than 0 ignores a slash in the first position, so '/A' is
            ' handled as a single code.
            tIsMixed = tCodeString.IndexOf("/") > 0
            If tIsMixed Then
                tSplit = Split(tCodeString, "/")
                ' ReDim replaces the caller's arrays with new ones sized to the component count;
                ' every entry is Nothing until filled.
                ReDim aCodeArray(UBound(tSplit))
                ReDim aPercArray(UBound(tSplit))
                ReDim aDiamArray(UBound(tSplit))
                For i = 0 To UBound(tSplit)
                    aCodeArray(i) = tSplit(i)
                Next

                tSplit = Split(aPercString, "/")
                ' Percentages and diameters are copied only when their part count equals the code
                ' count; otherwise every slot of that array stays Nothing.
                If UBound(tSplit) = UBound(aCodeArray) Then
                    For i = 0 To UBound(tSplit)
                        aPercArray(i) = tSplit(i)
                        ' Empty slots get defaults by component count: two components take 60 and
                        ' 40, and three take 40, 30 and 30. For example, 'A/B' with '50/' gives 50
                        ' and 40. Four or more components keep their empty slots.
                        If aPercArray(i) = String.Empty Then
                            Select Case UBound(aCodeArray)
                                Case 0
                                    aPercArray(i) = CStr(100)
                                Case 1
                                    Select Case i
                                        Case 0
                                            aPercArray(i) = CStr(60)
                                        Case 1
                                            aPercArray(i) = CStr(40)
                                    End Select
                                Case 2
                                    Select Case i
                                        Case 0
                                            aPercArray(i) = CStr(40)
                                        Case 1, 2
                                            aPercArray(i) = CStr(30)
                                    End Select
                            End Select
                        End If
                    Next
                End If

                tSplit = Split(aDiamString, "/")
                ' Diameters are copied as written, with no default and no range check.
                If UBound(tSplit) = UBound(aCodeArray) Then
                    For i = 0 To UBound(tSplit)
                        aDiamArray(i) = tSplit(i)
                    Next
                End If
            Else
                ReDim aCodeArray(0)
                ReDim aPercArray(0)
                ReDim aDiamArray(0)
                ' A single code is kept as passed, without the slash substitution above.
                aCodeArray(0) = aCodeString
                If aPercString = String.Empty Then
                    aPercArray(0) = "100"
                Else
                    ' A non-empty percentage goes through QUARELIO.Utilities.ToLong, is clamped to
                    ' 0 to 100 and is written without decimals: '150' gives '100' and '-5' gives
                    ' '0'. An empty percentage means the whole cover, '100'.
                    tValue = CInt(QUARELIO.Utilities.ToLong(aPercString))
                    If tValue < 0 Then tValue = 0
                    If tValue > 100 Then tValue = 100
                    aPercArray(0) = Format(tValue, "0")
                End If
                If aDiamString = String.Empty Then
                    aDiamArray(0) = String.Empty
                Else
                    ' The diameter has a lower bound of 0 only; an empty diameter stays empty.
                    tValue = CInt(QUARELIO.Utilities.ToLong(aDiamString))
                    If tValue < 0 Then tValue = 0
                    aDiamArray(0) = Format(tValue, "0")
                End If
            End If
        End Sub

        ''' <summary>
        ''' This applies to VELMELIN3 classes only. Mixed classes list their components; other classes
        ''' list pattern, stratum and element nodes. Matching modifications from aModString hang
        ''' below each node in blue.
        ''' </summary>
        Public Sub MakeStructureTree(ByRef aTreeControl As TreeView, ByVal aModString As String, ByVal aDefaultSelectUUID As String)
            Dim tFound As Boolean
            Dim i, j As Integer
            Dim k As Integer = 0
            Dim tHasMods As Boolean = False
            Dim tSelectNode As TreeNode = Nothing

            ' Cleared before the version test, so classes that are not VELMELIN3 get an empty
            ' tree.
            aTreeControl.Nodes.Clear()
            If VelmelinVersion <> "VELMELIN3" Then Exit Sub

            Dim tModArray(0) As VelmelinClassesModFromString
            Dim tClass As VelmelinClasses
            Dim tPos As Integer
            Dim tSplit() As String
            Dim tKey As String
            Dim tMixNode, tModNode As TreeNode
            Dim tModKey As String
            Dim tRootNode As TreeNode
            Dim tObj As VelmelinClassesModifiableObject
            Dim tNode As TreeNode
            Dim tObjKey As String
            Dim tStratNode, tHorzNode As TreeNode
            Dim tHorzKey As String
            Dim tStratKey As String

            ' Each modification takes three '#' parts: target, alias and value. For example,
            ' 'u1#ECOV#30#u2#ECRD#4' gives two entries. The array size is the part count divided
            ' by three, rounded by CInt.
            If aModString <> String.Empty Then
                tSplit = Split(aModString, "#")
                ReDim tModArray(CInt(tSplit.Length / 3) - 1)
                For k = 0 To UBound(tModArray)
                    tPos = k * 3
                    ' For user-built mixes the target names a legend class. A 36-character target
                    ' is matched against each class's UUID and a shorter one against its ID, and
                    ' the entry takes both values from the class it finds. With no match the slot
                    ' stays Nothing, which the mixed branch below skips.
                    If IsMixedByUser Then
                        For Each tClass In LCCSlegendClasses
                            If tSplit(tPos).Length = 36 And tClass.UUID = tSplit(tPos) Then
                                tModArray(k) = New VelmelinClassesModFromString(tClass.UUID, tClass.ID, tSplit(tPos + 1), tSplit(tPos + 2))
                                Exit For
                            End If
                            If tSplit(tPos).Length < 36 And tClass.ID = tSplit(tPos) Then
                                tModArray(k) = New VelmelinClassesModFromString(tClass.UUID, tClass.ID, tSplit(tPos + 1), tSplit(tPos + 2))
                                Exit For
                            End If
                        Next
                    ElseIf tSplit(tPos).Length = 36 Then
                        tModArray(k) = New VelmelinClassesModFromString(tSplit(tPos), GetIDfromUUID(tSplit(tPos)), tSplit(tPos + 1), tSplit(tPos + 2))
                    Else
                        tModArray(k) = New VelmelinClassesModFromString(GetUUIDfromID(tSplit(tPos)), tSplit(tPos), tSplit(tPos + 1), tSplit(tPos + 2))
                    End If
                Next
                tHasMods = True
            End If

            ' Mixed classes get one node per component from the private arrays, keyed MX1, MX2 and
            ' so on. Each node is tagged with the component's UUID and uses the component name as
            ' its tooltip.
            If IsMixed Or IsMixedByUser Then
                tRootNode = aTreeControl.Nodes.Add("$$ROOT$$", MapCode, "ROOTMIX")
                tRootNode.Tag = UUID
                tRootNode.ToolTipText = UserLabel
                tRootNode.ForeColor = Color.Gray
                For i = 1 To tMixedNumber
                    tKey = "MX"
                    If aTreeControl.Nodes(tKey) Is Nothing Then
                        tMixNode = tRootNode.Nodes.Add(tKey & i, tMixedMapCodeArray(i), tKey)
                        tMixNode.Tag = tMixedUuidArray(i)
                        tMixNode.ToolTipText = tMixedNameArray(i)
                        If tMixNode.Tag = aDefaultSelectUUID Then tSelectNode = tMixNode
                        tFound = False
                        If tHasMods Then
                            ' Only the first modification whose UUID equals the component's tag is
                            ' shown, in blue, with the entry object as its Tag. A component
                            ' without one shows its stored percentage in gray instead, so a
                            ' component gets one child either way.
                            For j = 0 To UBound(tModArray)
                                tModKey = "Mod" & i & "_" & j
                                If tModArray(j) IsNot Nothing AndAlso tModArray(j).ModUUID = tMixNode.Tag Then
                                    tModNode = tMixNode.Nodes.Add(tModKey, tModArray(j).Description, "Mod" & tMixNode.ImageKey)
                                    tModNode.Tag = tModArray(j)
                                    tModNode.ForeColor = Color.Blue
                                    tFound = True
                                    Exit For
                                End If
                            Next
                        End If
                        If Not tFound Then
                            tModKey = "Mod" & i
                            tModNode = tMixNode.Nodes.Add(tModKey, "Cover: " & tMixedPercArray(i), "Cls" & tMixNode.ImageKey)
                            tModNode.Tag = tMixedUuidArray(i)
                            tModNode.ForeColor = Color.Gray
                        End If
                    End If
                Next
            End If

            ' Non-mixed classes are drawn in three passes over ModifiableObjects: patterns, then
            ' strata, then elements. Later passes find their parent by key ('HP' plus HorzIndex,
            ' 'ST' plus VertIndex), so the passes must run in this order.
            If Not IsMixed And Not IsMixedByUser And ModifiableObjects.Length > 0 Then
                tHorzKey = "HP"
                tStratKey = "ST"
                tRootNode = aTreeControl.Nodes.Add("$$ROOT$$", MapCode, "ROOT")
                tRootNode.Tag = UUID
                tRootNode.ToolTipText = UserLabel
                tRootNode.ForeColor = Color.Gray

                For Each tObj In ModifiableObjects
                    ' Many objects share a pattern index. The key check adds each pattern node
                    ' once, from the first object that carries that index.
                    If tObj.HorzIndex >= 0 AndAlso tRootNode.Nodes(tHorzKey & tObj.HorzIndex) Is Nothing Then
                        tNode = tRootNode.Nodes.Add(tHorzKey & tObj.HorzIndex, tObj.HorzPatternName, tHorzKey)
                        tNode.Tag = tObj.HorzPatternUUID
                        tNode.ToolTipText = tObj.HorzPatternDescription
                        If tNode.Tag = aDefaultSelectUUID Then tSelectNode = tNode
                        If tHasMods Then
                            For i = 0 To UBound(tModArray)
                                tModKey = "Mod" & i
                                ' Unlike the mixed branch, every matching modification is added
                                ' here. Entries are never Nothing on this path, because each
                                ' triple was constructed while IsMixedByUser was False.
                                If tModArray(i).ModUUID = tNode.Tag Then
                                    tModNode = tNode.Nodes.Add(tModKey, tModArray(i).Description, "Mod" & tNode.ImageKey)
                                    tModNode.Tag = tModArray(i)
                                    tModNode.ForeColor = Color.Blue
                                End If
                            Next
                        End If
                    End If
                Next

                For Each tObj In ModifiableObjects
                    ' Pattern objects carry VertIndex -1 and are skipped here. FillByDll and
                    ' FillByXml number strata across the whole class rather than per pattern, so
                    ' 'ST' keys do not repeat between patterns.
                    If tObj.HorzIndex >= 0 And tObj.VertIndex >= 0 Then
                        tHorzNode = tRootNode.Nodes(tHorzKey & tObj.HorzIndex)
                        If tHorzNode IsNot Nothing AndAlso tHorzNode.Nodes(tStratKey & tObj.VertIndex) Is Nothing Then
                            tNode = tHorzNode.Nodes.Add(tStratKey & tObj.VertIndex, tObj.VertPatternName, tStratKey)
                            tNode.Tag = tObj.VertPatternUUID
                            tNode.ToolTipText = tObj.VertPatternDescription
                            tNode.ForeColor = Color.Gray
                            If tNode.Tag = aDefaultSelectUUID Then tSelectNode = tNode
                            If tHasMods Then
                                For i = 0 To UBound(tModArray)
                                    tModKey = "Mod" & i
                                    If tModArray(i).ModUUID = tNode.Tag Then
                                        tModNode = tNode.Nodes.Add(tModKey, tModArray(i).Description, "Mod" & tNode.ImageKey)
                                        tModNode.Tag = tModArray(i)
                                        tModNode.ForeColor = Color.Blue
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next

                For Each tObj In ModifiableObjects
                    ' Element nodes are keyed and imaged by kind: 'EV' in dark green for
                    ' diameter-enabled objects, 'EB' in red for size-enabled ones and 'EL' in gray
                    ' for the rest. The object's Index follows the kind in the key.
                    If tObj.HorzIndex >= 0 And tObj.VertIndex >= 0 And tObj.Index >= 0 Then
                        If tObj.EnableDiameterSingleObject Then
                            tObjKey = "EV"
                        ElseIf tObj.EnableSizeSingleObject Then
                            tObjKey = "EB"
                        Else
                            tObjKey = "EL"
                        End If
                        tHorzNode = tRootNode.Nodes(tHorzKey & tObj.HorzIndex)
                        If tHorzNode IsNot Nothing Then
                            tStratNode = tHorzNode.Nodes(tStratKey & tObj.VertIndex)
                            If tStratNode IsNot Nothing AndAlso tStratNode.Nodes(tObjKey) Is Nothing Then
                                tNode = tStratNode.Nodes.Add(tObjKey & tObj.Index, tObj.Name, tObjKey)
                                tNode.Tag = tObj.UUID
                                tNode.ToolTipText = tObj.Description
                                If tObj.EnableDiameterSingleObject Then
                                    tNode.ForeColor = Color.DarkGreen
                                ElseIf tObj.EnableSizeSingleObject Then
                                    tNode.ForeColor = Color.Red
                                Else
                                    tNode.ForeColor = Color.Gray
                                End If
                                If tNode.Tag = aDefaultSelectUUID Then tSelectNode = tNode
                                If tHasMods Then
                                    For i = 0 To UBound(tModArray)
                                        tModKey = "Mod" & i
                                        If tModArray(i).ModUUID = tNode.Tag Then
                                            tModNode = tNode.Nodes.Add(tModKey, tModArray(i).Description, "Mod" & tNode.ImageKey)
                                            tModNode.Tag = tModArray(i)
                                            tModNode.ForeColor = Color.Blue
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            aTreeControl.ExpandAll()
            If tSelectNode IsNot Nothing Then aTreeControl.SelectedNode = tSelectNode
        End Sub

        ''' <summary>
        ''' Starts a new component list when FlagNew is set; otherwise appends while fewer than
        ''' three components exist. It returns False and leaves every array unchanged when the list
        ''' is full. ReDim Preserve on arrays that are still Nothing creates them, so appending to
        ''' an empty list also works.
        ''' </summary>
        Public Function MixedCompAdd(ByVal FlagNew As Boolean, ByVal aCode As String, ByVal aName As String, ByVal aDescription As String, ByVal aPerc As String, ByVal aMapCode As String, Optional ByVal aUUID As String = "", Optional ByVal aClassifiers As String = "") As Boolean
            Dim Result As Boolean = False
            If FlagNew Or tMixedNumber < 3 Then
                If FlagNew Then
                    tMixedNumber = 1
                    ReDim tMixedCodeArray(tMixedNumber)
                    ReDim tMixedNameArray(tMixedNumber)
                    ReDim tMixedDescriptionArray(tMixedNumber)
                    ReDim tMixedMapCodeArray(tMixedNumber)
                    ReDim tMixedUuidArray(tMixedNumber)
                    ReDim tMixedPercArray(tMixedNumber)
                    ReDim tMixedClassifiersArray(tMixedNumber)
                Else
                    tMixedNumber += 1
                    ReDim Preserve tMixedCodeArray(tMixedNumber)
                    ReDim Preserve tMixedNameArray(tMixedNumber)
                    ReDim Preserve tMixedDescriptionArray(tMixedNumber)
                    ReDim Preserve tMixedMapCodeArray(tMixedNumber)
                    ReDim Preserve tMixedUuidArray(tMixedNumber)
                    ReDim Preserve tMixedPercArray(tMixedNumber)
                    ReDim Preserve tMixedClassifiersArray(tMixedNumber)
                End If
                tMixedCodeArray(tMixedNumber) = aCode
                tMixedNameArray(tMixedNumber) = aName
                tMixedDescriptionArray(tMixedNumber) = aDescription
                tMixedMapCodeArray(tMixedNumber) = aMapCode
                tMixedUuidArray(tMixedNumber) = aUUID
                ' An empty percentage resets the defaults of all slots, not just the new one:
                ' adding A with '70' and then B with '' gives 60.0 and 40.0. Formatting with one
                ' decimal and then replacing ',' with '.' gives '60.0' under either a comma or a
                ' dot decimal separator.
                If aPerc <> String.Empty Then
                    tMixedPercArray(tMixedNumber) = aPerc
                Else
                    Select Case tMixedNumber
                        Case 1
                            tMixedPercArray(1) = Replace(Format(100, "0.0"), ",", ".")
                        Case 2
                            tMixedPercArray(1) = Replace(Format(60, "0.0"), ",", ".")
                            tMixedPercArray(2) = Replace(Format(40, "0.0"), ",", ".")
                        Case 3
                            tMixedPercArray(1) = Replace(Format(40, "0.0"), ",", ".")
                            tMixedPercArray(2) = Replace(Format(30, "0.0"), ",", ".")
                            tMixedPercArray(3) = Replace(Format(30, "0.0"), ",", ".")
                        Case Else
                            For i As Long = 1 To tMixedNumber
                                tMixedPercArray(i) = Replace(Format(100 / tMixedNumber, "0.0"), ",", ".")
                            Next
                    End Select
                End If
                tMixedClassifiersArray(tMixedNumber) = aClassifiers
                Result = True
            End If
            Return Result
        End Function

        ''' <summary>
        ''' Matches aCode case-insensitively against each component code: first the whole stored
        ''' code, then its parts split on '//' or '///', each trimmed. For example, a stored 'A//B'
        ''' matches aCode 'B'. A single '/' does not split, so 'A/B' only matches 'A/B'.
        ''' </summary>
        Public Function MixedCompIsPresent(ByVal aCode As String) As Boolean
            Dim tSplit() As String
            Dim i, j As Integer
            Dim Result As Boolean = False
            For i = 1 To tMixedNumber
                If tMixedCodeArray(i) = aCode Then Return True
                Dim tCode As String = tMixedCodeArray(i)
                tCode = tCode.Replace("///", "$$/$$")
                tCode = tCode.Replace("//", "$$/$$")
                tCode = tCode.Replace("///", "$$/$$")
                tSplit = Split(tCode, "$$/$$")
                For j = 0 To tSplit.Length - 1
                    If Trim(tSplit(j)) = Trim(aCode) Then Return True
                Next
            Next
            Return Result
        End Function

        Public ReadOnly Property HasMixedComponents() As Boolean
            Get
                ' A single component does not count, so this is True only from two components on.
                Return tMixedNumber > 1
            End Get
        End Property

        Public ReadOnly Property MixedOnTheFlyParameters() As Object
            Get
                Dim i As Integer
                ' Typed Object but always built as a string: VerboselyCode followed by
                ' '_onthefly#code#percentage' for each component. For example, two components at
                ' 60.0 and 40.0 give 'A/B_onthefly#A#60.0_onthefly#B#40.0'.
                Dim Result As Object = VerboselyCode
                If tMixedNumber > 0 Then
                    For i = 1 To tMixedNumber
                        Result = Result & "_onthefly#" & tMixedCodeArray(i) & "#" & tMixedPercArray(i)
                    Next
                End If
                Return Result
            End Get
        End Property

        Public ReadOnly Property VerboselyCode() As String
            Get
                Dim Result As String = String.Empty
                ' Classes mixed by definition use their own code. Otherwise, zero components give
                ' Code, one gives that component's code, and two or three are joined by '/'. A
                ' count above three returns an empty string.
                If IsMixed Then
                    Result = Code
                Else
                    Select Case tMixedNumber
                        Case 0
                            Result = Code
                        Case 1
                            Result = tMixedCodeArray(1)
                        Case 2, 3
                            Result = tMixedCodeArray(1)
                            For i As Integer = 2 To tMixedNumber
                                Result = Result & "/" & tMixedCodeArray(i)
                            Next
                    End Select
                End If
                Return Result
            End Get
        End Property

        Public ReadOnly Property VerboselyName() As String
            Get
                Dim Result As String = String.Empty
                ' Same component rule as VerboselyCode, with VELMELINLabel for no components, but
                ' IsMixed is not consulted.
                Select Case tMixedNumber
                    Case 0
                        Result = VELMELINLabel
                    Case 1
                        Result = tMixedNameArray(1)
                    Case 2, 3
                        Result = tMixedNameArray(1)
                        For i As Integer = 2 To tMixedNumber
                            Result = Result & "/" & tMixedNameArray(i)
                        Next
                End Select
                Return Result
            End Get
        End Property

        ''' <summary>
        ''' The result is an HTML fragment for display, even though the name says Xml. VELMELIN3 lists
        ''' objects coloured by measurement type; VELMELIN2 lists classifiers separated by "&lt;br&gt;".
        ''' </summary>
        Public ReadOnly Property VerboselyClassifiersXml() As String
            Get
                Dim tClass As VelmelinClasses
                Dim tFontBold As String = "<font face='arial narrow' size='2'><b>"
                Dim tFontNormal As String = "<font face='arial narrow' size='2'>"
                Dim tFontGreen As String = "<font face='arial narrow' size='2' color='green'>"
                Dim tFontRed As String = "<font face='arial anrrow' size='2' color='red'>"
                Dim tFontGray As String = "<font face='arial anrrow' size='2' color='gray'>"
                Dim tFontEnd As String = "</font>"
                Dim i As Integer
                Dim tObj As VelmelinClassesModifiableObject

                ' The table opens here; each version branch below only appends rows or text to it.
                Dim Result As String = "<BODY leftmargin=""0"" topmargin=""0"">" & vbCrLf
                Result &= "<TABLE cellpadding=""0"" cellspacing=""0"">" & vbCrLf
                Select Case VelmelinVersion
                    Case "VELMELIN3"
                        If IsMixed Or IsMixedByUser Then
                            If IsMixed Then
                                Result = Result & "<tr><td colspan='3'>" & tFontNormal & "Mixed elements:" & tFontEnd & "</td</tr>" & vbCrLf
                            Else
                                Result = Result & "<tr><td colspan='3'>" & tFontNormal & "User-mixed elements:" & tFontEnd & "</td</tr>" & vbCrLf
                            End If
                            ' Each component class is looked up by its map code. Its first two
                            ' cells span one row per modifiable object of that class and hold the
                            ' map code in bold and the component percentage in gray.
                            For i = 1 To UBound(tMixedMapCodeArray)
                                tClass = ClassCollection.ClassCollectionGetClassByInfo(VelmelinCollFindType.ByMapCode, tMixedMapCodeArray(i))
                                Result = Result & "<tr><td rowspan='" & tClass.ModifiableObjects.Length & "' valign='top'>" & tFontBold & tClass.MapCode & tFontEnd & "&nbsp;&nbsp;&nbsp;</td>" & vbCrLf
                                Result = Result & "<td rowspan='" & tClass.ModifiableObjects.Length & "' valign='top'>" & tFontGray & tMixedPercArray(i) & tFontEnd & "&nbsp;&nbsp;&nbsp;</td>" & vbCrLf
                                For Each tObj In tClass.ModifiableObjects
                                    Result &= "<td valign='top'>"
                                    If tObj.EnableDiameterSingleObject Then
                                        Result &= tFontGreen
                                    ElseIf tObj.EnableSizeSingleObject Then
                                        Result &= tFontRed
                                    Else
                                        Result &= tFontGray
                                    End If
                                    ' Each object cell closes the current row and opens the next,
                                    ' so the objects stack beside the spanning cells.
                                    Result = Result & tObj.Name & tFontEnd & "</td></tr><tr>" & vbCrLf
                                Next
                            Next
                        Else
                            Result = Result & "<tr><td>" & tFontNormal & "Basic objects:" & tFontEnd & "</td</tr>" & vbCrLf
                            ' Each basic object gets its own row: green when diameter-enabled, red
                            ' when size-enabled and gray otherwise, a scheme similar to the
                            ' element nodes in MakeStructureTree.
                            For Each tObj In ModifiableObjects
                                If tObj.EnableDiameterSingleObject Then
                                    Result = Result & "<tr><td valign='top'>- " & tFontGreen & tObj.Name & tFontEnd & "</td></tr>"
                                ElseIf tObj.EnableSizeSingleObject Then
                                    Result = Result & "<tr><td valign='top'>- " & tFontRed & tObj.Name & tFontEnd & "</td></tr>"
                                Else
                                    Result = Result & "<tr><td valign='top'>- " & tFontGray & tObj.Name & tFontEnd & "</td></tr>"
                                End If
                            Next
                        End If
                    Case "VELMELIN2"
                        ' VELMELIN2 classes show classifier text, one component per line, joined
                        ' with '<br>' inside one bold font run.
                        Select Case tMixedNumber
                            Case 0
                                Result = Result & tFontBold & Classifiers & tFontEnd
                            Case 1
                                Result = Result & tFontBold & tMixedClassifiersArray(1) & tFontEnd
                            Case 2
                                Result = Result & tFontBold & tMixedClassifiersArray(1) & "<br>" & tMixedClassifiersArray(2) & tFontEnd
                            Case Else
                                Result = Result & tFontBold & tMixedClassifiersArray(1)
                                For i = 2 To tMixedNumber
                                    Result = Result & "<br>" & tMixedClassifiersArray(i)
                                Next
                                Result &= tFontEnd
                        End Select
                End Select
                Return Result
            End Get
        End Property

        Public ReadOnly Property VerboselyDescription() As String
            Get
                Dim Result As String = String.Empty
                ' Zero components use UserDescription; otherwise the component descriptions are
                ' joined with '/', for any count.
                Select Case tMixedNumber
                    Case 0
                        Result = UserDescription
                    Case 1
                        Result = tMixedDescriptionArray(1)
                    Case 2
                        Result = tMixedDescriptionArray(1) & "/" & tMixedDescriptionArray(2)
                    Case Else
                        Result = tMixedDescriptionArray(1)
                        For i As Integer = 2 To tMixedNumber
                            Result = Result & "/" & tMixedDescriptionArray(i)
                        Next
                End Select
                Return Result
            End Get
        End Property

        Public ReadOnly Property ShpDbfCode() As String
            Get
                Dim Result As String = String.Empty
                ' Same selection as VerboselyCode: IsMixed keeps Code, and one to three components
                ' give their codes joined by '/'.
                If IsMixed Then
                    Result = Code
                Else
                    Select Case tMixedNumber
                        Case 0
                            Result = Code
                        Case 1
                            Result = tMixedCodeArray(1)
                        Case 2, 3
                            Result = tMixedCodeArray(1)
                            For i As Integer = 2 To tMixedNumber
                                Result = Result & "/" & tMixedCodeArray(i)
                            Next
                    End Select
                End If
                Return Result
            End Get
        End Property

        Public ReadOnly Property ShpDbfUserLabel() As String
            Get
                Dim Result As String = String.Empty
                Dim i, j As Integer
                Select Case VelmelinVersion
                    Case "VELMELIN3"
                        ' VELMELIN3 exports component names, or UserLabel when there are no
                        ' components; more than three components return an empty string.
                        Select Case tMixedNumber
                            Case 0
                                Result = UserLabel
                            Case 1
                                Result = tMixedNameArray(1)
                            Case 2, 3
                                Result = tMixedNameArray(1)
                                For i = 2 To tMixedNumber
                                    Result = Result & "/" & tMixedNameArray(i)
                                Next
                        End Select
                    ' VELMELIN2 exports map codes here instead of labels.
                    Case "VELMELIN2"
                        Select Case tMixedNumber
                            Case 0
                                Result = MapCode
                            Case 1
                                Result = tMixedMapCodeArray(1)
                            Case 2, 3
                                Result = tMixedMapCodeArray(1)
                                For j = 2 To tMixedNumber
                                    Result = Result & "/" & tMixedMapCodeArray(j)
                                Next
                        End Select
                End Select
                Return Result
            End Get
        End Property

        Public ReadOnly Property ShpDbfPerc() As String
            Get
                Dim Result As String = String.Empty
                Select Case VelmelinVersion
                    ' VELMELIN3 exports the raw modification triples unchanged. An unset string
                    ' becomes empty.
                    Case "VELMELIN3"
                        If ModificationString Is Nothing Then
                            Result = String.Empty
                        Else
                            Result = ModificationString
                        End If
                    Case "VELMELIN2"
                        ' VELMELIN2 export: no components means 100; otherwise the stored
                        ' percentages are joined by '/', and only the first three are written.
                        Select Case tMixedNumber
                            Case 0
                                Result = CStr(100)
                            Case 1
                                Result = tMixedPercArray(1)
                            Case 2
                                Result = tMixedPercArray(1) & "/" & tMixedPercArray(2)
                            Case Else
                                Result = tMixedPercArray(1) & "/" & tMixedPercArray(2) & "/" & tMixedPercArray(3)
                        End Select
                End Select
                Return Result
            End Get
        End Property

        Public ReadOnly Property ModificationArray() As VelmelinClassesModFromString()
            Get
                Dim i, tPos As Integer
                Dim tArray() As VelmelinClassesModFromString
                Dim Result() As VelmelinClassesModFromString = Nothing
                ' An empty or unset ModificationString returns Nothing rather than an empty array,
                ' and ModificationFormattedString tests for that.
                If ModificationString <> String.Empty Then
                    Dim tSplit() As String = Split(ModificationString, "#")
                    ReDim tArray(CInt(tSplit.Length / 3) - 1)
                    For i = 0 To UBound(tArray)
                        tPos = i * 3
                        ' A 36-character target is taken as a UUID, with its ID looked up in
                        ' ModifiableObjects; a shorter one is taken as an ID, with its UUID looked
                        ' up. For example, 'e7#ECOV#30' gives the UUID from GetUUIDfromID('e7'),
                        ' ID 'e7', alias ECOV and value '30'.
                        If tSplit(tPos).Length = 36 Then
                            tArray(i) = New VelmelinClassesModFromString(tSplit(tPos), GetIDfromUUID(tSplit(tPos)), tSplit(tPos + 1), tSplit(tPos + 2))
                        Else
                            tArray(i) = New VelmelinClassesModFromString(GetUUIDfromID(tSplit(tPos)), tSplit(tPos), tSplit(tPos + 1), tSplit(tPos + 2))
                        End If
                    Next
                    Result = tArray
                End If
                Return Result
            End Get
        End Property

        Public ReadOnly Property ModificationFormattedString() As String
            Get
                Dim tFound As Boolean
                Dim tMod As VelmelinClassesModFromString
                Dim i As Integer
                Dim tModArray() As VelmelinClassesModFromString = ModificationArray
                If tModArray Is Nothing Then Return String.Empty

                Dim Result As String = String.Empty
                ' Mixed output starts with MapCode plus '_modified' and lists each component as
                ' '#mapcode#value'. It uses the value of every matching modification, and the
                ' stored percentage only when none matches. For example, map code 'M1' with A
                ' modified to 25 and B unmodified at 40.0 gives 'M1_modified#A#25#B#40.0'.
                If IsMixed Or IsMixedByUser Then
                    Result = MapCode & "_modified"
                    For i = 1 To tMixedNumber
                        tFound = False
                        For Each tMod In tModArray
                            If tMod.ModUUID = tMixedUuidArray(i) Then
                                Result = Result & "#" & tMixedMapCodeArray(i) & "#" & tMod.ModValue
                                tFound = True
                            End If
                        Next
                        If Not tFound Then
                            Result = Result & "#" & tMixedMapCodeArray(i) & "#" & tMixedPercArray(i)
                        End If
                    Next
                Else
                    ' Other classes write one group per modification: 'id#' and the ID, then the
                    ' parent and characteristic for the alias, then the value, with groups joined
                    ' by '#'. For example, ECRD on ID e7 with value 4 gives
                    ' 'id#e7#LC_AllometricMeasurements#crown_diameter#4'. ECOV gives
                    ' 'id#e7##cover#30' with an empty parent, and MCOV adds nothing between the ID
                    ' and the value.
                    For Each tMod In tModArray
                        If Result <> String.Empty Then Result &= "#"
                        Result = Result & "id#" & tMod.ModID & "#"
                        Select Case tMod.ModAlias
                            Case VelmelinClassesModFromStringType.MCOV
                            Case VelmelinClassesModFromStringType.HCOV
                                Result &= "#cover#"
                            Case VelmelinClassesModFromStringType.HOCC
                                Result &= "#occurrence#"
                            Case VelmelinClassesModFromStringType.ECOV
                                Result &= "#cover#"
                            Case VelmelinClassesModFromStringType.ECRD
                                Result &= "LC_AllometricMeasurements#crown_diameter#"
                            Case VelmelinClassesModFromStringType.ETRK
                                Result &= "LC_AllometricMeasurements#trunk_diameter#"
                            Case VelmelinClassesModFromStringType.EHGT
                                Result &= "#height#"
                            Case VelmelinClassesModFromStringType.EAVS
                                Result &= "LC_ConstructionMeasurements#avg_size#"
                        End Select
                        Result &= tMod.ModValue
                    Next
                End If
                Return Result
            End Get
        End Property

        ''' <summary>
        ''' Returns the ID of the first match in list order, checking each object's own UUID, then
        ''' its pattern's, then its stratum's; an unknown UUID gives an empty string. Every element
        ''' repeats its pattern and stratum UUIDs, so a shared UUID resolves through the first
        ''' object that carries it.
        ''' </summary>
        Public Function GetIDfromUUID(ByVal aUUID As String) As String
            Dim tObj As VelmelinClassesModifiableObject
            Dim Result As String = String.Empty
            For Each tObj In ModifiableObjects
                If tObj.UUID = aUUID Then Return tObj.ID
                If tObj.HorzPatternUUID = aUUID Then Return tObj.HorzPatternID
                If tObj.VertPatternUUID = aUUID Then Return tObj.VertPatternID
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Mirror of GetIDfromUUID, with the same checking order and the same empty result for an
        ''' unknown ID.
        ''' </summary>
        Public Function GetUUIDfromID(ByVal aID As String) As String
            Dim tObj As VelmelinClassesModifiableObject
            Dim Result As String = String.Empty
            For Each tObj In ModifiableObjects
                If tObj.ID = aID Then Return tObj.UUID
                If tObj.HorzPatternID = aID Then Return tObj.HorzPatternUUID
                If tObj.VertPatternID = aID Then Return tObj.VertPatternUUID
            Next
            Return Result
        End Function

        Public Function FillByXmlString(ByVal XMLstring As String) As Boolean
            Dim tWriter As IO.StreamWriter
            Dim tFilePath As String
            Dim Result As Boolean = False

            ' The string goes through a temporary file because FillByXml loads from a path; the
            ' file is deleted after parsing.
            tFilePath = GeoVIS.Settings.FileTemp("tmpGV", ".xml")
            tWriter = New IO.StreamWriter(tFilePath)
            tWriter.WriteLine(XMLstring)
            tWriter.Close()
            tWriter.Dispose()
            ' The return value is False when the temporary file is missing.
            Result = False
            If IO.File.Exists(tFilePath) Then
                Result = FillByXml(tFilePath)
                IO.File.Delete(tFilePath)
            End If
            Return Result
        End Function

        ''' <summary>
        ''' IsMixed must already be set, because it chooses the key prefix and whether the map code
        ''' is read as a mixed class or as a land-cover class with patterns, strata and elements.
        ''' Every value comes from VELMELIN3procedures.Read with a dotted key built from
        ''' ClassMapCode. Returns False only for an empty map code, and then leaves the class
        ''' untouched.
        ''' </summary>
        Public Function FillByDll(ByVal ClassMapCode As String) As Boolean
            Dim tClass As VelmelinClasses
            Dim tObj As VelmelinClassesModifiableObject
            Dim tPrefix As String
            Dim Result As Boolean
            Dim tObjIdx As Integer
            Dim tIndex As Integer = -1
            Dim tHorzIdx As Integer = -1
            Dim tMixIdx, tArrIdx, tVertIdx As Integer
            Dim tElemSplit(), tHorzSplit(), tMixSplit(), tStratSplit() As String
            Dim q, r As Integer
            Dim tHorzDesc, tHorzID, tHorzName As String
            Dim tHorzUUID As String = String.Empty
            tHorzID = String.Empty
            tHorzName = String.Empty
            tHorzDesc = String.Empty
            tVertIdx = -1
            Dim w As Integer
            Dim tPerc As Single
            Dim y As Integer
            Dim tVertDesc, tVertID, tVertName, tElemList, tHorzList, tMixList, tPercString, tStratList As String
            Dim tVertUUID As String = String.Empty
            tVertID = String.Empty
            tVertName = String.Empty
            tVertDesc = String.Empty
            tArrIdx = -1
            tObj = Nothing
            tMixIdx = -1
            tObjIdx = -1

            If IsMixed Then
                tPrefix = "LC_MixedClasses."
            Else
                tPrefix = "elements."
            End If
            Result = False
            If ClassMapCode <> String.Empty Then
                ' Labels, UUID and ID are read under the prefix; Key and Code both become the map
                ' code.
                UserLabel = VELMELIN3procedures.Read(tPrefix & ClassMapCode & ".name")
                VELMELINLabel = UserLabel
                UserDescription = VELMELIN3procedures.Read(tPrefix & ClassMapCode & ".description")
                UUID = VELMELIN3procedures.Read(tPrefix & ClassMapCode & ".UUID")
                ID = VELMELIN3procedures.Read(tPrefix & ClassMapCode & ".ID")
                Key = ClassMapCode
                Code = ClassMapCode

                If IsMixed Then
                    tMixList = VELMELIN3procedures.Read("LC_MixedClasses." & ClassMapCode & ".elements")
                    ' Lists from VELMELIN3procedures are separated by vbLf, one entry per line.
                    tMixSplit = Split(tMixList, vbLf)
                    For w = 0 To UBound(tMixSplit)
                        ' Empty lines, such as one after a trailing vbLf, are skipped without
                        ' advancing the component index.
                        If tMixSplit(w) = String.Empty Then Continue For
                        tMixIdx += 1
                        ' Cover is read as a minimum and a maximum and shown with one decimal and
                        ' a dot. Equal bounds give one number and different bounds give both,
                        ' separated by a space: 20 and 40 give '20.0 40.0', while 30 and 30 give
                        ' '30.0'.
                        tPerc = CSng(VELMELIN3procedures.Read("LC_MixedClasses." & ClassMapCode & ".elements." & tMixSplit(w) & ".percentage.min"))
                        tPercString = Replace(Format(tPerc, "0.0"), ",", ".")
                        tPerc = CSng(VELMELIN3procedures.Read("LC_MixedClasses." & ClassMapCode & ".elements." & tMixSplit(w) & ".percentage.max"))
                        If tPercString <> Replace(Format(tPerc, "0.0"), ",", ".") Then
                            tPercString = tPercString & " " & Replace(Format(tPerc, "0.0"), ",", ".")
                        End If
                        tClass = ClassCollection.ClassCollectionGetClassByInfo(VelmelinCollFindType.ByCode, tMixSplit(w))
                        ' The component class is looked up by code in ClassCollection. The first
                        ' list line (w = 0) restarts the component arrays and later lines append,
                        ' which stops after three components while ModifiableObjects still gets an
                        ' entry for each one.
                        MixedCompAdd(w = 0, tClass.Code, tClass.UserLabel, tClass.UserDescription, tPercString, tClass.MapCode, tClass.UUID)

                        ' Mixed components become MixedClass objects with no pattern or stratum,
                        ' so both indexes are -1. Their Description holds the cover string, and
                        ' their ID is read from the 'elements.' key of the component code.
                        tObj = New VelmelinClassesModifiableObject
                        tObj.ObjectType = VelmelinClassesModifyObjectType.MixedClass
                        tObj.HorzIndex = -1
                        tObj.HorzPatternUUID = String.Empty
                        tObj.HorzPatternID = String.Empty
                        tObj.HorzPatternName = String.Empty
                        tObj.HorzPatternDescription = String.Empty
                        tObj.VertIndex = -1
                        tObj.VertPatternUUID = String.Empty
                        tObj.VertPatternID = String.Empty
                        tObj.VertPatternName = String.Empty
                        tObj.VertPatternDescription = String.Empty
                        tObj.ShapeSingleObject = VelmelinClassesModifyObjectShape.Undefined
                        tObj.EnableDiameterSingleObject = False
                        tObj.EnableSizeSingleObject = False
                        tObj.Measurements = VelmelinClassesMaodifyObjectMeasurements.None
                        tObj.ObjectIndex = -1
                        tObj.MixedIndex = tMixIdx
                        tObj.MixedMapCode = VELMELIN3procedures.Read("LC_MixedClasses." & ClassMapCode & ".elements." & tMixSplit(w) & ".map_code")
                        tObj.UUID = VELMELIN3procedures.Read("LC_MixedClasses." & ClassMapCode & ".elements." & tMixSplit(w) & ".uuid")
                        tObj.ID = VELMELIN3procedures.Read("elements." & tMixSplit(w) & ".ID")
                        tObj.Name = VELMELIN3procedures.Read("LC_MixedClasses." & ClassMapCode & ".elements." & tMixSplit(w) & ".name")
                        tObj.Description = tPercString
                        tIndex += 1
                        tObj.Index = tIndex
                        tArrIdx += 1
                        ' ModifiableObjects grows one slot per object from index 0, so a class
                        ' filled again is rewritten from the start and ends exactly as long as the
                        ' new list. When no entries are read, the earlier array stays in place.
                        ReDim Preserve ModifiableObjects(tArrIdx)
                        ModifiableObjects(tArrIdx) = tObj
                    Next
                Else
                    ' Non-mixed classes are read as a tree: a vbLf list of pattern UUIDs, each
                    ' with a list of strata, each with a list of element UUIDs. Patterns become
                    ' HorizontalPattern objects; strata only supply fields to their elements and
                    ' get no object of their own.
                    tHorzList = VELMELIN3procedures.Read("LC_LandCoverClass." & ClassMapCode & ".LC_HorizontalPattern_uuid")
                    tHorzSplit = Split(tHorzList, vbLf)
                    For r = 0 To UBound(tHorzSplit)
                        If tHorzSplit(r) <> String.Empty Then
                            ' tHorzIdx numbers patterns, tVertIdx numbers strata across the whole
                            ' class, tObjIdx numbers elements and tIndex numbers every object
                            ' added. For example, one pattern with strata of two elements and one
                            ' element gives objects H, E, E, E. Their Index runs 0 to 3, the
                            ' elements' ObjectIndex runs 0 to 2, and the elements' VertIndex is 0,
                            ' 0, 1.
                            tHorzIdx += 1
                            tHorzUUID = tHorzSplit(r)
                            tHorzID = VELMELIN3procedures.Read("LC_LandCoverClass." & ClassMapCode & ".LC_HorizontalPattern_uuid." & tHorzSplit(r) & ".id")
                            tHorzDesc = VELMELIN3procedures.Read("LC_LandCoverClass." & ClassMapCode & ".LC_HorizontalPattern_uuid." & tHorzSplit(r) & ".description")
                            tHorzName = VELMELIN3procedures.Read("LC_LandCoverClass." & ClassMapCode & ".LC_HorizontalPattern_uuid." & tHorzSplit(r) & ".name")

                            tObj = New VelmelinClassesModifiableObject
                            tObj.ObjectType = VelmelinClassesModifyObjectType.HorizontalPattern
                            tObj.HorzIndex = tHorzIdx
                            tObj.HorzPatternUUID = tHorzUUID
                            tObj.HorzPatternID = tHorzID
                            tObj.HorzPatternName = tHorzName
                            tObj.HorzPatternDescription = tHorzDesc
                            ' VertIndex -1 keeps pattern objects out of the stratum and element
                            ' passes of MakeStructureTree.
                            tObj.VertIndex = -1
                            tObj.VertPatternUUID = String.Empty
                            tObj.VertPatternName = String.Empty
                            tObj.VertPatternDescription = String.Empty
                            tObj.ShapeSingleObject = VelmelinClassesModifyObjectShape.Undefined
                            tObj.EnableDiameterSingleObject = False
                            tObj.EnableSizeSingleObject = False
                            tObj.Measurements = VelmelinClassesMaodifyObjectMeasurements.None
                            tObj.ObjectIndex = -1
                            tObj.MixedIndex = -1
                            tObj.MixedMapCode = String.Empty
                            tObj.UUID = tHorzUUID
                            tObj.ID = tHorzID
                            tObj.Name = tHorzName
                            tObj.Description = tHorzDesc
                            tIndex += 1
                            tObj.Index = tIndex
                            tArrIdx += 1
                            ReDim Preserve ModifiableObjects(tArrIdx)
                            ModifiableObjects(tArrIdx) = tObj

                            tStratList = VELMELIN3procedures.Read("LC_LandCoverClass." & ClassMapCode & ".LC_HorizontalPattern_uuid." & tHorzSplit(r) & ".LC_Stratum_uuid")
                            tStratSplit = Split(tStratList, vbLf)
                            For y = 0 To UBound(tStratSplit)
                                If tStratSplit(y) <> String.Empty Then
                                    tVertIdx += 1
                                    tVertUUID = tStratSplit(y)
                                    tVertID = VELMELIN3procedures.Read("LC_LandCoverClass." & ClassMapCode & ".LC_HorizontalPattern_uuid." & tHorzSplit(r) & ".LC_Stratum_uuid." & tStratSplit(y) & ".id")
                                    tVertDesc = VELMELIN3procedures.Read("LC_LandCoverClass." & ClassMapCode & ".LC_HorizontalPattern_uuid." & tHorzSplit(r) & ".LC_Stratum_uuid." & tStratSplit(y) & ".description")
                                    tVertName = VELMELIN3procedures.Read("LC_LandCoverClass." & ClassMapCode & ".LC_HorizontalPattern_uuid." & tHorzSplit(r) & ".LC_Stratum_uuid." & tStratSplit(y) & ".name")
                                    tElemList = VELMELIN3procedures.Read("LC_LandCoverClass." & ClassMapCode & ".LC_HorizontalPattern_uuid." & tHorzSplit(r) & ".LC_Stratum_uuid." & tStratSplit(y) & ".elements_uuid")
                                    tElemSplit = Split(tElemList, vbLf)
                                    For q = 0 To UBound(tElemSplit)
                                        If tElemSplit(q) <> String.Empty Then
                                            tObj = New VelmelinClassesModifiableObject
                                            tObj.ObjectType = VelmelinClassesModifyObjectType.BasicObject
                                            tObj.HorzIndex = tHorzIdx
                                            tObj.HorzPatternUUID = tHorzUUID
                                            tObj.HorzPatternID = tHorzID
                                            tObj.HorzPatternName = tHorzName
                                            tObj.HorzPatternDescription = tHorzDesc
                                            tObj.VertIndex = tVertIdx
                                            tObj.VertPatternUUID = tVertUUID
                                            tObj.VertPatternID = tVertID
                                            tObj.VertPatternName = tVertName
                                            tObj.VertPatternDescription = tVertDesc
                                            tObj.ShapeSingleObject = VelmelinClassesModifyObjectShape.Undefined
                                            tObj.EnableDiameterSingleObject = False
                                            tObj.EnableSizeSingleObject = False
                                            tObj.Measurements = VelmelinClassesMaodifyObjectMeasurements.None
                                            tObjIdx += 1
                                            tObj.ObjectIndex = tObjIdx
                                            tObj.MixedIndex = -1
                                            tObj.MixedMapCode = String.Empty
                                            tObj.UUID = tElemSplit(q)
                                            tObj.ID = VELMELIN3procedures.Read("LC_LandCoverClass." & ClassMapCode & ".LC_HorizontalPattern_uuid." & tHorzSplit(r) & ".LC_Stratum_uuid." & tStratSplit(y) & ".elements_uuid." & tElemSplit(q) & ".id")
                                            tObj.Name = VELMELIN3procedures.Read("LC_LandCoverClass." & ClassMapCode & ".LC_HorizontalPattern_uuid." & tHorzSplit(r) & ".LC_Stratum_uuid." & tStratSplit(y) & ".elements_uuid." & tElemSplit(q) & ".name")
                                            tObj.Description = VELMELIN3procedures.Read("LC_LandCoverClass." & ClassMapCode & ".LC_HorizontalPattern_uuid." & tHorzSplit(r) & ".LC_Stratum_uuid." & tStratSplit(y) & ".elements_uuid." & tElemSplit(q) & ".description")

                                            ' The kind is decided by the lower-cased element name.
                                            ' Woody growth forms, trees and shrubs get a round
                                            ' shape with crown diameter. Non-linear surfaces,
                                            ' buildings and other constructions get a rectangle
                                            ' with construction measurements. The listed
                                            ' vegetation and abiotic names, like any unlisted
                                            ' name, keep the defaults set above.
                                            Select Case LCase(tObj.Name)
                                                Case "woody growth forms", "trees", "shrubs"
                                                    tObj.EnableDiameterSingleObject = True
                                                    tObj.ShapeSingleObject = VelmelinClassesModifyObjectShape.Round
                                                    tObj.Measurements = VelmelinClassesMaodifyObjectMeasurements.CrownDiameter
                                                Case "vegetation", "growth forms", "herbaceous growth forms", "graminae", "forbs", "lichen and mosses", "lichen", "mosses", "algae"
                                                Case "non-linear surface", "building", "other constructions", "other artificial surface"
                                                    tObj.EnableSizeSingleObject = True
                                                    tObj.ShapeSingleObject = VelmelinClassesModifyObjectShape.Rectangle
                                                    tObj.Measurements = VelmelinClassesMaodifyObjectMeasurements.ConstructionMeasurements
                                                Case "abiotic surface", "artificial surface", "built-up surface", "linear surface", "road", "railway", "communications and other", "non built-up surface", "deposit", "extraction", "natural surface", "consolidated surface", "bare rocks and coarse fragments", "bare rocks", "coarse fragments", "hard pans", "unconsolidated surface", "bare soil", "loose and shifting sand", "dune", "beach", "salt flat", "water body and associated surface", "water body", "snow", "ice", "terrestrial ice", "floating ice", "sea ice", "lake ice", "river ice", "permafrost"
                                            End Select

                                            tIndex += 1
                                            tObj.Index = tIndex
                                            tArrIdx += 1
                                            ReDim Preserve ModifiableObjects(tArrIdx)
                                            ModifiableObjects(tArrIdx) = tObj
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
                Result = True
            End If
            Return Result
        End Function

        ''' <summary>
        ''' Fills the class from an XML file by reading the first name, description and map_code
        ''' elements anywhere in the document. It then collects structure from 'elements' nodes and,
        ''' for mixed classes, components from 'LandCoverClass' nodes. Load errors propagate; once
        ''' the file is loaded the result is True.
        ''' </summary>
        Public Function FillByXml(ByVal XMLpath As String) As Boolean
            Dim tNodeList As XmlNodeList
            Dim Result As Boolean = False
            Dim tXmlDoc As New XmlDocument
            ' With no resolver set, DTDs and external entities referenced by the file are not
            ' fetched.
            tXmlDoc.XmlResolver = Nothing
            tXmlDoc.Load(XMLpath)

            tNodeList = tXmlDoc.GetElementsByTagName("name")
            If tNodeList.Count > 0 Then
                UserLabel = tNodeList(0).InnerText
            Else
                UserLabel = String.Empty
            End If
            VELMELINLabel = UserLabel
            tNodeList = tXmlDoc.GetElementsByTagName("description")
            If tNodeList.Count > 0 Then
                UserDescription = tNodeList(0).InnerText
            Else
                UserDescription = String.Empty
            End If
            tNodeList = tXmlDoc.GetElementsByTagName("map_code")
            If tNodeList.Count > 0 Then
                ' Without a map_code element the previous MapCode is kept, and Key and Code still
                ' copy it.
                MapCode = tNodeList(0).InnerText
            End If
            Key = MapCode
            Code = MapCode
            tNodeList = tXmlDoc.GetElementsByTagName("LC_MixedClass")
            ' Any LC_MixedClass element anywhere makes the class mixed, which decides whether the
            ' LandCoverClass pass below runs.
            If tNodeList.Count > 0 Then
                IsMixed = True
            Else
                IsMixed = False
            End If

            tNodeList = tXmlDoc.GetElementsByTagName("elements")
            Dim tObj As VelmelinClassesModifiableObject
            Dim tNode As XmlNode
            Dim tStart As Long
            Dim tHorzIdx, tArrIdx As Integer
            Dim tEnd As Long
            Dim tVertIdx As Integer
            Dim tHorzDesc, tHorzName, tHorzUUID, tVertDesc, tVertName, tVertUUID, tXml As String
            Dim tClassNode As XmlNode
            Dim tClassStart As Long
            Dim tMixIdx As Integer
            Dim tClassEnd As Long
            Dim tClassXml As String
            Dim tClass As VelmelinClasses
            Dim tCode, tDesc, tMapCode, tMax, tMin, tUUID, tName As String

            If tNodeList.Count > 0 Then
                tObj = Nothing
                tHorzIdx = -1
                tVertIdx = -1
                tHorzUUID = String.Empty
                tHorzName = String.Empty
                tHorzDesc = String.Empty
                tVertUUID = String.Empty
                tVertName = String.Empty
                tVertDesc = String.Empty
                tArrIdx = -1
                ' GetElementsByTagName also returns nested nodes, in document order. Each node is
                ' classified by the first tag text its InnerXml contains, checked in the order
                ' pattern, stratum, element. A node whose content includes a pattern is therefore
                ' read as a pattern even when elements lie inside it.
                For Each tNode In tNodeList
                    If tNode.InnerXml.Contains("<LC_HorizontalPattern ") Then
                        tHorzIdx += 1
                        tXml = tNode.InnerXml
                        ' Values are cut from the raw InnerXml text: 6 is the length of 'uuid="',
                        ' 13 the length of '<description>' and 6 the length of '<name>'. For
                        ' example, '<LC_HorizontalPattern uuid="u1">' yields 'u1'. Because
                        ' InnerXml is markup, character entities such as '&amp;' stay encoded in
                        ' the extracted text.
                        tStart = tXml.IndexOf("uuid=""")
                        If tStart > 0 Then
                            tStart += 6
                            tEnd = tXml.IndexOf("""", CInt(tStart))
                            If tEnd > 0 Then tHorzUUID = tXml.Substring(CInt(tStart), CInt(tEnd - tStart))
                        End If
                        tStart = tXml.IndexOf("<description>")
                        If tStart > 0 Then
                            tStart += 13
                            tEnd = tXml.IndexOf("</description>", CInt(tStart))
                            If tEnd > 0 Then tHorzDesc = tXml.Substring(CInt(tStart), CInt(tEnd - tStart))
                        End If
                        tStart = tXml.IndexOf("<name>")
                        If tStart > 0 Then
                            tStart += 6
                            tEnd = tXml.IndexOf("</name>", CInt(tStart))
                            If tEnd > 0 Then tHorzName = tXml.Substring(CInt(tStart), CInt(tEnd - tStart))
                        End If
                    ElseIf tNode.InnerXml.Contains("<LC_Stratum ") Then
                        ' The stratum counter is not reset per pattern, matching FillByDll.
                        tVertIdx += 1
                        tXml = tNode.InnerXml
                        tStart = tXml.IndexOf("uuid=""")
                        If tStart > 0 Then
                            tStart += 6
                            tEnd = tXml.IndexOf("""", CInt(tStart))
                            If tEnd > 0 Then tVertUUID = tXml.Substring(CInt(tStart), CInt(tEnd - tStart))
                        End If
                        tStart = tXml.IndexOf("<description>")
                        If tStart > 0 Then
                            tStart += 13
                            tEnd = tXml.IndexOf("</description>", CInt(tStart))
                            If tEnd > 0 Then tVertDesc = tXml.Substring(CInt(tStart), CInt(tEnd - tStart))
                        End If
                        tStart = tXml.IndexOf("<name>")
                        If tStart > 0 Then
                            tStart += 6
                            tEnd = tXml.IndexOf("</name>", CInt(tStart))
                            If tEnd > 0 Then tVertName = tXml.Substring(CInt(tStart), CInt(tEnd - tStart))
                        End If
                    ElseIf tNode.InnerXml.Contains("<LC_LandCoverElement ") Then
                        ' An element takes the pattern and stratum fields last seen before it in
                        ' document order, so element nodes must follow their pattern and stratum
                        ' nodes.
                        tObj = New VelmelinClassesModifiableObject
                        tXml = tNode.InnerXml
                        tStart = tXml.IndexOf("uuid=""")
                        If tStart > 0 Then
                            tStart += 6
                            tEnd = tXml.IndexOf("""", CInt(tStart))
                            If tEnd > 0 Then tObj.UUID = tXml.Substring(CInt(tStart), CInt(tEnd - tStart))
                        End If
                        tXml = tNode.InnerXml
                        tStart = tXml.IndexOf("<description>")
                        If tStart > 0 Then
                            tStart += 13
                            tEnd = tXml.IndexOf("</description>", CInt(tStart))
                            If tEnd > 0 Then tObj.Description = tXml.Substring(CInt(tStart), CInt(tEnd - tStart))
                        End If
                        tXml = tNode.InnerXml
                        tStart = tXml.IndexOf("<name>")
                        If tStart > 0 Then
                            tStart += 6
                            tEnd = tXml.IndexOf("</name>", CInt(tStart))
                            If tEnd > 0 Then tObj.Name = tXml.Substring(CInt(tStart), CInt(tEnd - tStart))
                        End If
                        tObj.HorzIndex = tHorzIdx
                        tObj.HorzPatternUUID = tHorzUUID
                        tObj.HorzPatternName = tHorzName
                        tObj.HorzPatternDescription = tHorzDesc
                        tObj.VertIndex = tVertIdx
                        tObj.VertPatternUUID = tVertUUID
                        tObj.VertPatternName = tVertName
                        tObj.VertPatternDescription = tVertDesc
                        tObj.ShapeSingleObject = VelmelinClassesModifyObjectShape.Undefined
                        tObj.EnableDiameterSingleObject = False
                        tObj.EnableSizeSingleObject = False
                        tObj.Measurements = VelmelinClassesMaodifyObjectMeasurements.None

                        ' Same name-based kind rules as in FillByDll.
                        Select Case LCase(tObj.Name)
                            Case "woody growth forms", "trees", "shrubs"
                                tObj.EnableDiameterSingleObject = True
                                tObj.ShapeSingleObject = VelmelinClassesModifyObjectShape.Round
                                tObj.Measurements = VelmelinClassesMaodifyObjectMeasurements.CrownDiameter
                            Case "vegetation", "growth forms", "herbaceous growth forms", "graminae", "forbs", "lichen and mosses", "lichen", "mosses", "algae"
                            Case "non-linear surface", "building", "other constructions", "other artificial surface"
                                tObj.EnableSizeSingleObject = True
                                tObj.ShapeSingleObject = VelmelinClassesModifyObjectShape.Rectangle
                                tObj.Measurements = VelmelinClassesMaodifyObjectMeasurements.ConstructionMeasurements
                            Case "abiotic surface", "artificial surface", "built-up surface", "linear surface", "road", "railway", "communications and other", "non built-up surface", "deposit", "extraction", "natural surface", "consolidated surface", "bare rocks and coarse fragments", "bare rocks", "coarse fragments", "hard pans", "unconsolidated surface", "bare soil", "loose and shifting sand", "dune", "beach", "salt flat", "water body and associated surface", "water body", "snow", "ice", "terrestrial ice", "floating ice", "sea ice", "lake ice", "river ice", "permafrost"
                        End Select

                        ' The list is rewritten from index 0, as in FillByDll; when no element
                        ' nodes are found the previous array is left as it was.
                        tArrIdx += 1
                        ReDim Preserve ModifiableObjects(tArrIdx)
                        ModifiableObjects(tArrIdx) = tObj
                    End If
                Next
            End If

            ' Mixed components come from LandCoverClass nodes. Only nodes whose OuterXml contains
            ' '<LandCoverClass ', the opening tag with attributes, count, and each one gets the
            ' next tMixIdx.
            tNodeList = tXmlDoc.GetElementsByTagName("LandCoverClass")
            If tNodeList.Count > 0 Then
                tMixIdx = -1
                If IsMixed Then
                    tMax = String.Empty
                    tMin = String.Empty
                    tCode = String.Empty
                    tName = String.Empty
                    tMapCode = String.Empty
                    tDesc = String.Empty
                    tUUID = String.Empty
                    For Each tClassNode In tNodeList
                        If tClassNode.OuterXml.Contains("<LandCoverClass ") Then
                            tMixIdx += 1
                            tClassXml = tClassNode.OuterXml
                            ' The min, max and uuid values come from the first matching attribute
                            ' text in the node's markup; 5 is the length of 'max="' and of
                            ' 'min="'.
                            tClassStart = tClassXml.IndexOf("max=""")
                            If tClassStart > 0 Then
                                tClassStart += 5
                                tClassEnd = tClassXml.IndexOf("""", CInt(tClassStart))
                                If tClassEnd > 0 Then tMax = tClassXml.Substring(CInt(tClassStart), CInt(tClassEnd - tClassStart))
                            End If
                            tClassXml = tClassNode.OuterXml
                            tClassStart = tClassXml.IndexOf("min=""")
                            If tClassStart > 0 Then
                                tClassStart += 5
                                tClassEnd = tClassXml.IndexOf("""", CInt(tClassStart))
                                If tClassEnd > 0 Then tMin = tClassXml.Substring(CInt(tClassStart), CInt(tClassEnd - tClassStart))
                            End If
                            tClassXml = tClassNode.OuterXml
                            tClassStart = tClassXml.IndexOf("uuid=""")
                            If tClassStart > 0 Then
                                tClassStart += 6
                                tClassEnd = tClassXml.IndexOf("""", CInt(tClassStart))
                                If tClassEnd > 0 Then tUUID = tClassXml.Substring(CInt(tClassStart), CInt(tClassEnd - tClassStart))
                            End If

                            ' A UUID not found in ClassCollection yields placeholder fields
                            ' numbered by position; for example, the component at position 0
                            ' becomes comp0, name0, desc0 and mapcode0.
                            tClass = ClassCollection.ClassCollectionGetClassByInfo(VelmelinCollFindType.ByUUID, tUUID)
                            If tClass Is Nothing Then
                                tCode = "comp" & tMixIdx
                                tName = "name" & tMixIdx
                                tDesc = "desc" & tMixIdx
                                tMapCode = "mapcode" & tMixIdx
                            Else
                                tCode = tClass.Code
                                tName = tClass.VELMELINLabel
                                tDesc = tClass.UserDescription
                                tMapCode = tClass.MapCode
                            End If
                            ' Cover is the midpoint of min and max with one decimal, so 20 and 40
                            ' give '30.0'. Val reads digits with a dot regardless of locale and
                            ' gives 0 for an empty attribute. The list restarts only while no
                            ' component exists yet, so components already held are kept and new
                            ' ones are appended up to three.
                            MixedCompAdd(tMixedNumber = 0, tCode, tName, tDesc, Replace(Format((Val(tMin) + Val(tMax)) / 2, "0.0"), ",", "."), tMapCode, tUUID)
                        End If
                    Next
                End If
            End If

            Result = True
            Return Result
        End Function
    End Class

#End Region

#Region "Mixed class structure"
    ''' <summary>
    ''' Level of a modifiable object or modification; ModificationString and GetFormattedTitle map
    ''' 0, 1 and 2 to M/MIX, H/HOR and E/OBJ.
    ''' </summary>
    Public Enum VelmelinClassesModifyObjectType As Integer
        MixedClass = 0
        HorizontalPattern = 1
        BasicObject = 2
    End Enum
    ''' <summary>
    ''' Property that a basic-object modifier changes; its constructor turns each value into the
    ''' parent and characteristic names used in the query.
    ''' </summary>
    Public Enum VelmelinClassesModifyObjectProperty As Integer
        CoverPercentage = 0
        CrownDiameter = 1
        TrunkDiameter = 2
        AvgSize = 3
        Height = 4
    End Enum
    ''' <summary>
    ''' FillByDll and FillByXml assign only Undefined, Round and Rectangle.
    ''' </summary>
    Public Enum VelmelinClassesModifyObjectShape As Integer
        UserDefined = -1
        Undefined = 0
        Round = 1
        Rectangle = 2
    End Enum
    ''' <summary>
    ''' The first letter gives the object level (M mixed, H horizontal, E element) and the remaining
    ''' three letters give the property. VelmelinClassesModifier.ModificationString builds the same
    ''' codes.
    ''' </summary>
    Public Enum VelmelinClassesModFromStringType As Integer
        MCOV = 0
        HCOV = 10
        HOCC = 11
        ECOV = 21
        ECRD = 22
        ETRK = 23
        EHGT = 24
        EAVS = 30
        VELMELIN2_PERC = 1000
        VELMELIN2_DIAM = 1001
    End Enum
    ''' <summary>
    ''' Chosen from the element name in FillByDll and FillByXml, alongside the shape.
    ''' </summary>
    Public Enum VelmelinClassesMaodifyObjectMeasurements As Integer
        None = 0
        ConstructionMeasurements = 1
        CrownDiameter = 2
    End Enum

    ''' <summary>
    ''' Describes one requested change to a class object: a query on 'elements.' plus the map code,
    ''' the object UUID, the parent and characteristic to change, and the new value.
    ''' ModificationString renders it as the same '#' triple that VelmelinClassesModFromString
    ''' parses.
    ''' </summary>
    Public Class VelmelinClassesModifier
        Public Sub New(ByVal aModificationType As VelmelinClassesModifyObjectType, ByVal aClassMapCode As String, ByVal aObjectUUID As String, ByVal aValueString As String)
            ModificationType = aModificationType
            ModificationProperty = VelmelinClassesModifyObjectProperty.CoverPercentage
            Select Case ModificationType
                Case VelmelinClassesModifyObjectType.MixedClass
                    MsgBox("TO DO")
                Case VelmelinClassesModifyObjectType.HorizontalPattern
                    MsgBox("TO DO")
            End Select
            Query = String.Empty
            ObjProperty = String.Empty
            ObjValue = String.Empty
            Parent = String.Empty
            Characteristic = String.Empty
            Value = String.Empty
        End Sub
        ''' <summary>
        ''' Builds a basic-object modifier. For example, CrownDiameter, map code 'A1', object 'u1'
        ''' and value '4' give Query 'elements.A1', Parent 'LC_AllometricMeasurements' and
        ''' Characteristic 'crown_diameter', and ModificationString then returns 'u1#ECRD#4'. Cover
        ''' and height have no parent.
        ''' </summary>
        Public Sub New(ByVal aModificationProperty As VelmelinClassesModifyObjectProperty, ByVal aClassMapCode As String, ByVal aObjectUUID As String, ByVal aValueString As String)
            ModificationType = VelmelinClassesModifyObjectType.BasicObject
            ModificationProperty = aModificationProperty
            Query = "elements." & aClassMapCode
            ObjProperty = "uuid"
            ObjValue = aObjectUUID
            Value = aValueString
            Select Case ModificationProperty
                Case VelmelinClassesModifyObjectProperty.CoverPercentage
                    Parent = String.Empty
                    Characteristic = "cover"
                Case VelmelinClassesModifyObjectProperty.CrownDiameter
                    Parent = "LC_AllometricMeasurements"
                    Characteristic = "crown_diameter"
                Case VelmelinClassesModifyObjectProperty.TrunkDiameter
                    Parent = "LC_AllometricMeasurements"
                    Characteristic = "trunk_diameter"
                Case VelmelinClassesModifyObjectProperty.Height
                    Parent = ""
                    Characteristic = "height"
                Case VelmelinClassesModifyObjectProperty.AvgSize
                    Parent = "LC_ConstructionMeasurements"
                    Characteristic = "avg_size"
            End Select
        End Sub
        Public ModificationType As VelmelinClassesModifyObjectType
        Public ModificationProperty As VelmelinClassesModifyObjectProperty
        Public Query As String
        Public ObjProperty As String
        Public ObjValue As String
        Public Parent As String
        Public Characteristic As String
        Public Value As String
        Public CollectionIndex As Integer = -1

        ''' <summary>
        ''' Default property, so m(other) compares two modifiers. Type, property, query, object
        ''' property, object value, parent and characteristic must all be equal, case-insensitively.
        ''' Value and CollectionIndex are left out, so two changes to the same characteristic with
        ''' different values count as equal.
        ''' </summary>
        Default Public ReadOnly Property IsEqual(ByVal aComparingModifier As VelmelinClassesModifier) As Boolean
            Get
                Dim Result As Boolean = True
                If Not ModificationType = aComparingModifier.ModificationType Or Not ModificationProperty = aComparingModifier.ModificationProperty Or Not Query = aComparingModifier.Query Or Not ObjProperty = aComparingModifier.ObjProperty Or Not ObjValue = aComparingModifier.ObjValue Or Not Parent = aComparingModifier.Parent Or Not Characteristic = aComparingModifier.Characteristic Then
                    Result = False
                End If
                Return Result
            End Get
        End Property

        Public ReadOnly Property ModificationString As String
            Get
                Dim tObjType, tChar As String
                Select Case ModificationType
                    Case VelmelinClassesModifyObjectType.MixedClass
                        tObjType = "M"
                    Case VelmelinClassesModifyObjectType.HorizontalPattern
                        tObjType = "H"
                    Case VelmelinClassesModifyObjectType.BasicObject
                        tObjType = "E"
                    Case Else
                        tObjType = "_"
                End Select
                ' Characteristic names map to three-letter codes; an unknown one gives '_'.
                Select Case Characteristic
                    Case "cover"
                        tChar = "COV"
                    Case "occurrance"
                        tChar = "OCC"
                    Case "crown_diameter"
                        tChar = "CRD"
                    Case "trunk_diameter"
                        tChar = "TRK"
                    Case "avg_size"
                        tChar = "AVS"
                    Case "height"
                        tChar = "HGT"
                    Case Else
                        tChar = "_"
                End Select

                Dim Result As String = String.Empty
                ' Only basic objects yield a triple, written as object UUID, level letter plus
                ' code, and value; other levels return an empty string.
                Select Case Me.ModificationType
                    Case VelmelinClassesModifyObjectType.MixedClass
                        MsgBox("TO DO")
                    Case VelmelinClassesModifyObjectType.HorizontalPattern
                        MsgBox("TO DO")
                    Case VelmelinClassesModifyObjectType.BasicObject
                        Result = ObjValue & "#" & tObjType & tChar & "#" & Value
                End Select
                Return Result
            End Get
        End Property
    End Class
    ''' <summary>
    ''' One parsed modification: target UUID and ID, alias and value.
    ''' </summary>
    Public Class VelmelinClassesModFromString
        Sub New(ByVal aModUUID As String, ByVal aModID As String, ByVal aModAlias As VelmelinClassesModFromStringType, ByVal aModValue As String)
            ModUUID = aModUUID
            ModID = aModID
            ModAlias = aModAlias
            ModValue = aModValue
        End Sub
        ''' <summary>
        ''' Parses the alias text case-insensitively; an alias not listed leaves ModAlias at its
        ''' default 0, which is MCOV.
        ''' </summary>
        Sub New(ByVal aModUUID As String, ByVal aModID As String, ByVal aModAlias As String, ByVal aModValue As String)
            ModUUID = aModUUID
            ModID = aModID
            Select Case aModAlias
                Case "MCOV" : Me.ModAlias = VelmelinClassesModFromStringType.MCOV
                Case "HCOV" : Me.ModAlias = VelmelinClassesModFromStringType.HCOV
                Case "HOCC" : Me.ModAlias = VelmelinClassesModFromStringType.HOCC
                Case "ECOV" : Me.ModAlias = VelmelinClassesModFromStringType.ECOV
                Case "ECRD" : Me.ModAlias = VelmelinClassesModFromStringType.ECRD
                Case "ETRK" : Me.ModAlias = VelmelinClassesModFromStringType.ETRK
                Case "EHGT" : Me.ModAlias = VelmelinClassesModFromStringType.EHGT
                Case "EAVS" : Me.ModAlias = VelmelinClassesModFromStringType.EAVS
            End Select
            ModValue = aModValue
        End Sub
        Public ModUUID As String
        Public ModID As String
        Public ModAlias As VelmelinClassesModFromStringType
        Public ModValue As String

        ''' <summary>
        ''' The VELMELIN2 aliases, and any value without a case here, give an empty description.
        ''' </summary>
        ReadOnly Property Description() As String
            Get
                Dim tDescript As String = String.Empty
                Select Case Me.ModAlias
                    Case VelmelinClassesModFromStringType.MCOV, VelmelinClassesModFromStringType.HCOV, VelmelinClassesModFromStringType.ECOV
                        tDescript = "Cover: " & ModValue
                    Case VelmelinClassesModFromStringType.HOCC
                        tDescript = "Occurrence: " & ModValue
                    Case VelmelinClassesModFromStringType.ECRD
                        tDescript = "Crown diameter: " & ModValue
                    Case VelmelinClassesModFromStringType.ETRK
                        tDescript = "Trunk diameter: " & ModValue
                    Case VelmelinClassesModFromStringType.EHGT
                        tDescript = "Height: " & ModValue
                    Case VelmelinClassesModFromStringType.EAVS
                        tDescript = "Average size: " & ModValue
                End Select
                Return tDescript
            End Get
        End Property
        ''' <summary>
        ''' Writes 'ID#ALIAS#value', for example 'e7#ECOV#30'; the VELMELIN2 aliases have no case
        ''' here and give 'ID#value'.
        ''' </summary>
        ReadOnly Property ModFullStringDbf() As String
            Get
                Dim tDescript As String = ModID
                Select Case Me.ModAlias
                    Case VelmelinClassesModFromStringType.MCOV
                        tDescript = tDescript & "#" & "MCOV"
                    Case VelmelinClassesModFromStringType.HCOV
                        tDescript = tDescript & "#" & "HCOV"
                    Case VelmelinClassesModFromStringType.HOCC
                        tDescript = tDescript & "#" & "HOCC"
                    Case VelmelinClassesModFromStringType.ECOV
                        tDescript = tDescript & "#" & "ECOV"
                    Case VelmelinClassesModFromStringType.ECRD
                        tDescript = tDescript & "#" & "ECRD"
                    Case VelmelinClassesModFromStringType.ETRK
                        tDescript = tDescript & "#" & "ETRK"
                    Case VelmelinClassesModFromStringType.EHGT
                        tDescript = tDescript & "#" & "EHGT"
                    Case VelmelinClassesModFromStringType.EAVS
                        tDescript = tDescript & "#" & "EAVS"
                End Select
                tDescript = tDescript & "#" & ModValue
                Return tDescript
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One flat record for a mixed component, a horizontal pattern or an element. An index of -1
    ''' means the object does not sit on that level: patterns have VertIndex -1, and mixed
    ''' components have both pattern indexes at -1. Index counts all objects of a class in list
    ''' order, ObjectIndex counts only elements and MixedIndex only components, as FillByDll numbers
    ''' them.
    ''' </summary>
    Public Class VelmelinClassesModifiableObject
        Public Index As Integer
        Public UUID, ID, Name, Description As String
        Public ObjectType As VelmelinClassesModifyObjectType
        Public MixedIndex As Integer = -1
        Public MixedMapCode As String
        Public ShapeSingleObject As VelmelinClassesModifyObjectShape
        Public EnableDiameterSingleObject As Boolean
        Public EnableSizeSingleObject As Boolean
        Public HorzIndex As Integer = -1
        Public HorzPatternUUID, HorzPatternID, HorzPatternName, HorzPatternDescription As String
        Public VertIndex As Integer = -1
        Public VertPatternUUID, VertPatternID, VertPatternName, VertPatternDescription As String
        Public Measurements As VelmelinClassesMaodifyObjectMeasurements
        Public ObjectIndex As Integer = -1

        ''' <summary>
        ''' Short label for lists: for example 'OBJ Trees (P1 - S2)' for an element, 'HOR' plus the
        ''' name for a pattern, and 'MIX' plus map code and name for a component. An unknown type
        ''' gives an empty string.
        ''' </summary>
        ReadOnly Property GetFormattedTitle As String
            Get
                Dim tSummary As String = String.Empty
                Select Case ObjectType
                    Case VelmelinClassesModifyObjectType.MixedClass
                        tSummary = "MIX " & MixedMapCode & " (" & Name & ")"
                    Case VelmelinClassesModifyObjectType.HorizontalPattern
                        tSummary = "HOR " & Name
                    Case VelmelinClassesModifyObjectType.BasicObject
                        tSummary = "OBJ " & Name & " (" & HorzPatternName & " - " & VertPatternName & ")"
                End Select
                Return tSummary
            End Get
        End Property
    End Class

#End Region

End Module
End Namespace
