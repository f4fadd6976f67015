' Wraps the AxVelmelin3base1 control on MainForm for legend work: loading and unloading a legend,
' sending raw read commands, reading header values, drawing a class tree into a temporary file,
' prompting for new class names and telling an object's kind from its uuid. Load and Unload treat
' a status of 1 from the control as success. GraphMake writes the tree file, Graph shows it in
' genShowImage and deletes it, and OpenGraphSimple and OpenGraphFull wrap Graph with a wait
' cursor.
Option Compare Text

Namespace VELMELIN
Module VELMELIN3procedures

    ''' <summary>
    ''' These values are what callers pass to LegendInfo; each one except CountClasses reads a
    ''' single header key.
    ''' </summary>
    Public Enum VELMELIN3legendInfoType
        Name = 1 'return the legend name tag
        Descritpion = 2 'return the Legend description tag
        Author = 3 'return the Legend user  tag
        Uuid = 4 ' return the Legend uuid tag
        CountClasses = 10  'count of ground cover classes (containded tag 'child keys' with 'element' type)
    End Enum

    ''' <summary>
    ''' Returns True only when the file exists and the control's LegendLoad reports 1; any other
    ''' status gives False.
    ''' </summary>
    Public Function Load(VELMELIN3legendPath As String) As Boolean
        Load = False

        If System.IO.File.Exists(VELMELIN3legendPath) = False Then
            Exit Function
        ElseIf MainForm.AxVelmelin3base1.LegendLoad(VELMELIN3legendPath) = 1 Then
            Load = True
        End If

    End Function
    ''' <summary>
    ''' Returns True only when the control's LegendUnload reports 1.
    ''' </summary>
    Public Function Unload(VELMELIN3legendPath As String) As Boolean
        Unload = False

        If MainForm.AxVelmelin3base1.LegendUnload() = 1 Then
            Unload = True
        End If

    End Function
    ''' <summary>
    ''' Passes a command to the control and returns its reply; a blank or whitespace-only command
    ''' returns an empty string without calling it, and any exception from the control also leaves
    ''' the empty result.
    ''' </summary>
    Public Function Read(ByVal CommandStr As String) As String
        Read = String.Empty

        If Trim(CommandStr) = String.Empty Then Exit Function

        Try
            Read = MainForm.AxVelmelin3base1.Read(CommandStr)
        Catch ex As Exception

        End Try
    End Function
    Public Function LegendInfo(VELMELIN3legendPath As String, ByVal InfoType As VELMELIN3legendInfoType) As String
        LegendInfo = String.Empty

        ' A missing file returns an empty string, which LCCSloadLegendFromFile takes as no legend
        ' name.
        If Not System.IO.File.Exists(VELMELIN3legendPath) Then Exit Function

        Select Case InfoType
            Case VELMELIN3legendInfoType.Name
                LegendInfo = MainForm.AxVelmelin3base1.LegendRead(VELMELIN3legendPath, "name")
            Case VELMELIN3legendInfoType.Descritpion
                LegendInfo = MainForm.AxVelmelin3base1.LegendRead(VELMELIN3legendPath, "description")
            Case VELMELIN3legendInfoType.Author
                LegendInfo = MainForm.AxVelmelin3base1.LegendRead(VELMELIN3legendPath, "author")
            Case VELMELIN3legendInfoType.Uuid
                LegendInfo = MainForm.AxVelmelin3base1.LegendRead(VELMELIN3legendPath, "uuid")
            Case VELMELIN3legendInfoType.CountClasses
                Dim Wdata() As String
                ' Each key's reply is split on line feeds and its piece count is added; VB's +
                ' turns the string into a number at the second step, so replies of three lines and
                ' one line give 4.
                Wdata = Split(MainForm.AxVelmelin3base1.LegendRead(VELMELIN3legendPath, "elements"), vbLf)
                LegendInfo = Wdata.Length
                Wdata = Split(MainForm.AxVelmelin3base1.LegendRead(VELMELIN3legendPath, "LC_MixedClasses"), vbLf)
                LegendInfo = LegendInfo + Wdata.Length
        End Select
    End Function
    ''' <summary>
    ''' Bitmap selects the control's Bmp tree calls and Plain selects its Plain tree calls.
    ''' </summary>
    Public Enum GraphMakeType
        Bitmap
        Plain
    End Enum
    ''' <summary>
    ''' Shows the graph of General.LCCScurrentClass only when one is set and its code is not empty,
    ''' with the wait cursor shown meanwhile and the saved cursor restored afterwards.
    ''' </summary>
    Public Function OpenGraphSimple() As Boolean
        Dim VmyCursor As Cursor = System.Windows.Forms.Cursor.Current   ' salva current cursor
        OpenGraphSimple = False
        If General.LCCScurrentClass Is Nothing Then Exit Function

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If General.LCCScurrentClass.Code <> String.Empty Then
            Graph(General.LCCScurrentClass)
            OpenGraphSimple = True
        End If
        System.Windows.Forms.Cursor.Current = VmyCursor
    End Function
    ''' <summary>
    ''' Graph with Nothing draws the whole tree; the result is True even when no file was made.
    ''' </summary>
    Public Function OpenGraphFull() As Boolean
        Dim VmyCursor As Cursor = System.Windows.Forms.Cursor.Current
        OpenGraphFull = False

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Graph(Nothing)
        OpenGraphFull = True
        System.Windows.Forms.Cursor.Current = VmyCursor
    End Function
    ''' <summary>
    ''' Writes the tree for a class, or the whole tree when aClasse is Nothing, into a temporary
    ''' .txt file and returns its path, or an empty string if the control wrote nothing or threw.
    ''' </summary>
    Public Function GraphMake(ByVal aClasse As General.VelmelinClasses, ByVal GraphType As GraphMakeType) As String
        Dim modifications As String = String.Empty
        Dim aObjectType As String = String.Empty
        Dim DataFile As String = String.Empty
        Dim FileName As String = BralaRo.GeoVIS.Servizio.GetTempFileName(".txt")
        GraphMake = String.Empty

        Try
            If aClasse Is Nothing Then
                If GraphType = GraphMakeType.Bitmap Then
                    MainForm.AxVelmelin3base1.BmpTreeValues(String.Empty, FileName)
                Else
                    MainForm.AxVelmelin3base1.PlainTreeValues(String.Empty, FileName)
                End If

                ' The whole-tree file is already written, so the class-specific branches are
                ' skipped.
                GoTo InfoDisponibili
            End If

            ' A class mixed by the user always uses the generic LC_MixedClasses key with
            ' modifications; when no formatted modification exists, its on-the-fly parameters are
            ' sent instead.
            If aClasse.IsMixedByUser Then
                aObjectType = "LC_MixedClasses"
                modifications = aClasse.ModificationFormattedString
                If modifications = String.Empty Then
                    modifications = aClasse.MixedOnTheFlyParameters
                End If

                If GraphType = GraphMakeType.Bitmap Then
                    MainForm.AxVelmelin3base1.BmpTreeValuesModified(aObjectType, FileName, modifications)
                Else
                    MainForm.AxVelmelin3base1.PlainTreeValuesModified(aObjectType, FileName, modifications)
                End If
            Else
                modifications = aClasse.ModificationFormattedString

                ' Other classes pick a key from the map code: a mixed class without modifications
                ' gets LC_MixedClasses.<MapCode>, one with modifications gets the generic
                ' LC_MixedClasses, and a plain class gets elements.<MapCode>, so MapCode A12 gives
                ' elements.A12.
                If aClasse.IsMixed Then
                    If modifications = String.Empty Then
                        aObjectType = "LC_MixedClasses." & aClasse.MapCode
                    Else
                        aObjectType = "LC_MixedClasses"
                    End If
                Else
                    aObjectType = "elements." & aClasse.MapCode
                End If

                ' Without modifications the plain tree call is used; with them the Modified call
                ' also receives the modification string.
                If aObjectType <> String.Empty And modifications = String.Empty Then
                    If GraphType = GraphMakeType.Bitmap Then
                        MainForm.AxVelmelin3base1.BmpTreeValues(aObjectType, FileName)
                    Else
                        MainForm.AxVelmelin3base1.PlainTreeValues(aObjectType, FileName)
                    End If
                ElseIf aObjectType <> String.Empty And modifications <> String.Empty Then
                    If GraphType = GraphMakeType.Bitmap Then
                        MainForm.AxVelmelin3base1.BmpTreeValuesModified(aObjectType, FileName, modifications)
                    Else
                        MainForm.AxVelmelin3base1.PlainTreeValuesModified(aObjectType, FileName, modifications)
                    End If

                End If
            End If

        Catch ex As Exception
        End Try
InfoDisponibili:
        ' An exception above also lands here, and the path is returned only if the file really
        ' exists.
        If System.IO.File.Exists(FileName) Then DataFile = FileName

        GraphMake = DataFile
    End Function
    ''' <summary>
    ''' Always draws in plain form, shows the file modally in genShowImage and deletes it once the
    ''' dialog closes; returns False when no file was produced.
    ''' </summary>
    Public Function Graph(ByVal aClasse As General.VelmelinClasses) As Boolean
        Dim myFile As String
        Graph = False
        myFile = GraphMake(aClasse, GraphMakeType.Plain)
        If System.IO.File.Exists(myFile) Then
            My.Forms.genShowImage.LoadImage(myFile, aClasse)
            My.Forms.genShowImage.ShowDialog(My.Forms.MainForm)
            System.IO.File.Delete(myFile)
            Graph = True
        End If
    End Function

    Public Function CreateMixedClass(ByVal ClassName As String, ByVal ClassUUIDandPerc As String) As General.VelmelinClasses
        Dim wdata As String
        Dim VmyCursor As Cursor = System.Windows.Forms.Cursor.Current   ' salva current cursor
        ' The prompt offers ClassName as its default, and empty input after trimming returns
        ' Nothing at once.
        wdata = Trim(InputBox(My.Resources.InfoVelmelinClassNew, , ClassName))
        If wdata = String.Empty Then Return Nothing
        CreateMixedClass = Nothing
        System.Windows.Forms.Cursor.Current = VmyCursor
    End Function
    Public Function CreateLandCoverClass(Optional ByVal BaseClassUUID As String = Nothing) As General.VelmelinClasses
        Dim wdata As String
        Dim VmyCursor As Cursor = System.Windows.Forms.Cursor.Current   ' salva current cursor
        ' A new code from ClassCollection is offered as the default, and empty input falls back to
        ' a fresh code instead of cancelling.
        wdata = Trim(InputBox(My.Resources.InfoVelmelinClassNew, , ClassCollection.ClassCollectionGetNewCode("lcc")))
        If wdata = String.Empty Then wdata = ClassCollection.ClassCollectionGetNewCode("lcc")
        CreateLandCoverClass = Nothing
        System.Windows.Forms.Cursor.Current = VmyCursor
    End Function
    Public Function CloneLandCoverClass(ByVal BaseClassUUID As String, ByVal BaseClassMapCode As String, ByVal NameSuffix As String, _
                                        ByVal ModifyObjectUUID As String, ByVal AddCharacteristics As String) As Object
        Dim wdata As String
        Dim VmyCursor As Cursor = System.Windows.Forms.Cursor.Current   ' salva current cursor
        ' The default name is the base map code followed by NameSuffix, so A12 and _copy give
        ' A12_copy; empty input returns -1 as the Object result.
        wdata = Trim(InputBox(My.Resources.InfoVelmelinClassNew, , BaseClassMapCode & NameSuffix))
        If wdata = String.Empty Then Return -1

        CloneLandCoverClass = Nothing

        System.Windows.Forms.Cursor.Current = VmyCursor
    End Function
    ''' <summary>
    ''' Looks up the first object whose uuid is UUID and reads its kind from the next-to-last
    ''' dot-separated part of the reply, so a reply like x.LC_HorizontalPattern.uuid gives
    ''' HorizontalPattern. Fewer than two parts or an unmatched part leave the MixedClass default,
    ''' and Option Compare Text makes the matching case-insensitive.
    ''' </summary>
    Public Function GetQueryTypeFromUUID(ByVal UUID As String) As General.VelmelinClassesModifyObjectType
        GetQueryTypeFromUUID = General.VelmelinClassesModifyObjectType.MixedClass
        Dim data As String = MainForm.AxVelmelin3base1.FindFirst("uuid", UUID, "")
        Dim parts() As String = Split(data, ".")

        If parts.Length >= 2 Then
            data = parts(parts.Length - 2)
            If data = "LC_LandCoverElement_uuid" Then
                GetQueryTypeFromUUID = General.VelmelinClassesModifyObjectType.BasicObject
            ElseIf data = "LC_HorizontalPattern" Then
                GetQueryTypeFromUUID = General.VelmelinClassesModifyObjectType.HorizontalPattern
            ElseIf data = "LandCoverClass_uuid" Then
                GetQueryTypeFromUUID = General.VelmelinClassesModifyObjectType.MixedClass
            End If
        End If
    End Function

End Module
End Namespace
