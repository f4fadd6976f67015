' Keeps the legend's class collection, LCCSlegendClasses, which holds VelmelinClasses objects
' keyed by each class's Key. ClassCollectionReloadFromFile picks a loader by legend version. The
' VELMELIN3 loader reads class lists through VELMELIN3procedures and then an optional group file,
' and the VELMELIN2 loader reads rows from a Jet database table. Both rebuild the collection
' through the two add functions, which reject empty or repeated keys, give each class a random or
' supplied symbol and record it in LastManagedClass, and then SHOloadColorFromSHO runs when the
' default SHO file exists. Lookups, the user mixed-class builder and the new-code generator all
' scan the collection as loaded, and Option Compare Text makes every string = in the module ignore
' case.
Option Compare Text
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports BralaRo.VELMELIN.General

Namespace VELMELIN

    Friend Module ClassCollection

        ''' <summary>
        ''' Every successful add sets this, and so does finding an existing class in
        ''' VELMELIN2classMixed.
        ''' </summary>
        Public LastManagedClass As VelmelinClasses = Nothing

        ''' <summary>
        ''' NotCreated is 0, the enum's default, so a function of this type that never assigns its
        ''' result returns NotCreated.
        ''' </summary>
        Public Enum ClassNewEditResult
            NotCreated = 0
            ClassNew = 1                    'Tutto ok, inserimento nuova classe
            ClassAlreadyExisting = 2        'Errore, classe già esistente
        End Enum

        Public Function ClassNew(ByVal BaseClass As VelmelinClasses) As ClassNewEditResult

            MsgBox("TO BE DONE")

        End Function

        Public Function VELMELIN3classMixed() As ClassNewEditResult

            MsgBox("TO BE DONE")

        End Function
        'NOTE: when the current class is 'One Of ...' then it...for the moment.. is saved into the legend
        'The code to modify the legend classes collection follows
        'This is needed to create the DB table...in the end of the program the legend shapes and the data in 
        'class's legend are saved!!!
        'This function getis called when starting the legend
        Public Function VELMELIN2classMixed() As ClassNewEditResult
            ' Stays NotCreated when the class is new but ClassCollectionAddClass returns -1, which
            ' happens when LCCScurrentClass has an empty code or a Key already in the collection.
            VELMELIN2classMixed = ClassNewEditResult.NotCreated
            ' The current symbol is passed to the add below, so a newly stored class keeps the
            ' current colors instead of getting random ones.
            LCCSclassSymbol = LCCScurrentClass.Symbol
            ' The map-code lookup uses VerboselyName, the same value the add below stores as
            ' MapCode, so a second call with the same current class finds the class the first call
            ' stored.
            Dim TestingClass As VelmelinClasses = ClassCollectionGetClassByInfo(VelmelinCollFindType.ByMapCode, LCCScurrentClass.VerboselyName)
            If TestingClass Is Nothing Then
                ' The add returns Count + 1 on success and -1 otherwise, so > 0 means stored; the
                ' add also set LastManagedClass, which is why that field is handed to the window.
                If ClassCollectionAddClass(LCCScurrentClass.VerboselyCode, LCCScurrentClass.VerboselyClassifiersXml, LCCScurrentClass.VerboselyName, LCCScurrentClass.UserDescription, LCCScurrentClass.VELMELINLabel, LCCScurrentClass.VerboselyName, LCCSclassSymbol) > 0 Then
                    WindowManagement.WindowAddUserClass(LastManagedClass, True)
                    VELMELIN2classMixed = ClassNewEditResult.ClassNew
                End If
            Else
                ' The stored object replaces the candidate as current class, so later code works
                ' on the instance in the collection, and the legend highlights it by Key.
                LCCScurrentClass = TestingClass
                My.Forms.velmelinLegend.HighlightCurrentClass(LCCScurrentClass.Key, "")
                LastManagedClass = LCCScurrentClass
                VELMELIN2classMixed = ClassNewEditResult.ClassAlreadyExisting
            End If
        End Function

        Public Function ClassCollectionReloadFromFile(Optional ByVal aLCCSpath As String = vbNullString, Optional ByVal aLCCSlegendName As String = vbNullString) As Boolean
            ' Resolved up front; after a successful load it decides whether SHOloadColorFromSHO
            ' runs.
            Dim SHOpath As String = SHOmanagement.SHOdefaultPath(False)
            ClassCollectionReloadFromFile = False
            ' vbNullString is Nothing, and Nothing compares equal to String.Empty, so an omitted
            ' argument and "" both fall back to the stored VELMELIN settings.
            If aLCCSpath = String.Empty Then
                aLCCSpath = BralaRo.GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.LCCSpath
            End If
            If aLCCSlegendName = String.Empty Then
                aLCCSlegendName = BralaRo.GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.LCCSlegendName
            End If

            ' A failing branch beeps or shows a message and exits with False before the SHO step.
            Select Case BralaRo.GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetVersion()
                Case LCCSsettings.LCCSversionType.VELMELIN3
                    If Not ClassCollectionReloadFromVELMELIN3(aLCCSpath) Then
                        QUARELIO.AudioUtilities.Beep()
                        Exit Function
                    End If
                    ' The group file is optional. Without it every VELMELIN3 class keeps an empty
                    ' group.
                    If System.IO.File.Exists(LCCUSpath(aLCCSpath, aLCCSlegendName)) Then
                        Dim velmelinClass As VelmelinClasses
                        Dim fs As System.IO.StreamReader
                        Dim strGroup As String = ""
                        ' Rebuilt on each load; because each group name is also its key,
                        ' Collection.Add raises an error if the file lists the same group twice.
                        LCCSlegendUserGroups = New Collection
                        fs = New System.IO.StreamReader(LCCUSpath(aLCCSpath, aLCCSlegendName))
                        Try
                        ' strGroup carries over between lines, so each NODE line takes the group
                        ' of the nearest GROUP line above it, and nodes before any GROUP line get
                        ' the empty string.
                        While Not fs.EndOfStream
                            Dim strNode As String
                            Dim strLine As String = fs.ReadLine()
                            ' Math.Min keeps Substring in range for lines shorter than six
                            ' characters; such lines match no header and are ignored.
                            Dim strHeader As String = strLine.Substring(0, Math.Min(strLine.Length, 6))
                            If strHeader = "GROUP:" Then
                                strGroup = strLine.Substring(6, strLine.Length - 6)
                                LCCSlegendUserGroups.Add(strGroup, strGroup)
                            ElseIf strHeader = "NODE :" Then
                                ' The key ends at the first "#", so "NODE :A12#rest" gives "A12";
                                ' that key must already be in LCCSlegendClasses, since indexing
                                ' the collection with a missing key raises an error.
                                strNode = Split(strLine.Substring(6, strLine.Length - 6), "#")(0)
                                velmelinClass = CType(LCCSlegendClasses(strNode), VelmelinClasses)
                                velmelinClass.Group = strGroup
                            End If
                        End While
                        Finally
                        ' Runs in Finally, so the group file is closed even when a line raises an
                        ' error, and that error still reaches the caller.
                        fs.Close()
                        fs.Dispose()
                        End Try
                    End If

                Case LCCSsettings.LCCSversionType.VELMELIN2, LCCSsettings.LCCSversionType.VELMELIN2userdefined

                    If Not ClassCollectionReloadFromVELMELIN2(aLCCSpath, aLCCSlegendName) Then
                        QUARELIO.AudioUtilities.Beep()
                        Exit Function
                    End If


                Case LCCSsettings.LCCSversionType.Undefined
                    MsgBox(My.Resources.ErrorVelmelinNotNoLegendDefined, MsgBoxStyle.Critical)
                    Exit Function
            End Select

            'Rimuovo l'associazione dei colori alla legenda
            If System.IO.File.Exists(SHOpath) Then
                ' Runs after either loader has rebuilt LCCSlegendClasses, so it acts on the newly
                ' created classes.
                SHOmanagement.SHOloadColorFromSHO(SHOpath)
            End If
            ClassCollectionReloadFromFile = True
        End Function

        Private Function ClassCollectionReloadFromVELMELIN3(ByVal aVELMELIN3path As String) As Boolean

            ' Returns False and leaves the previous collection in place when the file is missing
            ' or Load fails; the collection is replaced only after a successful Load.
            ClassCollectionReloadFromVELMELIN3 = False

            Dim VELMELIN3classes() As String
            Dim VELMELIN3mapCode As String
            Dim velmelinClass As General.VelmelinClasses

            If System.IO.File.Exists(aVELMELIN3path) Then
                If VELMELIN3procedures.Load(aVELMELIN3path) Then
                    LCCSlegendClasses = New Collection
                    Dim k As Long
                    Dim VELMELIN3cls As String = VELMELIN3procedures.Read("LC_LandCoverClass")
                    ' Read gives the class names as one text separated by vbLf; a trailing vbLf
                    ' makes Split produce an empty last entry, which the test below skips.
                    VELMELIN3classes = Split(VELMELIN3cls, vbLf)
                    For k = 0 To UBound(VELMELIN3classes)
                        If VELMELIN3classes(k) <> String.Empty Then

                            ' Each name becomes a key path such as
                            ' "LC_LandCoverClass.Forest.map_code", and the value read there is the
                            ' class's key, code and map code.
                            VELMELIN3mapCode = VELMELIN3procedures.Read("LC_LandCoverClass." + VELMELIN3classes(k) + ".map_code")
                            ' The result is not checked: an empty or repeated map code is simply
                            ' not stored.
                            ClassCollectionAddClassVELMELIN3(VELMELIN3mapCode, False)
                        End If
                    Next
                    ' Mixed classes are read after the plain ones, so a map code already stored as
                    ' a plain class is refused by the add and keeps IsMixed False.
                    VELMELIN3cls = VELMELIN3procedures.Read("LC_MixedClasses")
                    VELMELIN3classes = Split(VELMELIN3cls, vbLf)
                    For k = 0 To UBound(VELMELIN3classes)
                        If VELMELIN3classes(k) <> String.Empty Then
                            VELMELIN3mapCode = VELMELIN3procedures.Read("LC_MixedClasses." + VELMELIN3classes(k) + ".map_code")
                            ' The lookup by Code finds the class just added, because the VELMELIN3 add
                            ' sets Code to the map code.
                            If ClassCollectionAddClassVELMELIN3(VELMELIN3mapCode, True) Then
                                velmelinClass = ClassCollectionGetClassByInfo(VelmelinCollFindType.ByCode, VELMELIN3mapCode)
                                If velmelinClass IsNot Nothing Then
                                    velmelinClass.IsMixed = True
                                End If
                            End If
                        End If
                    Next
                    ClassCollectionReloadFromVELMELIN3 = True
                End If
            End If


        End Function
        Private Function ClassCollectionReloadFromVELMELIN2(ByVal aVELMELIN2path As String, ByVal aLCCSlegendName As String) As Boolean
            Dim lbdCMD As System.Data.OleDb.OleDbCommand
            Dim lbdCNN As System.Data.OleDb.OleDbConnection
            Dim vLCCScode, vLCCSlevel, vLCCSlabel, vLCCSownLabel, vLCCSownDescr, vLCCSmapCode
            Dim lbdREA As System.Data.OleDb.OleDbDataReader
            ' Returns False without touching the collection when the database file is missing or
            ' no legend name is given.
            ClassCollectionReloadFromVELMELIN2 = False
            If Not System.IO.File.Exists(aVELMELIN2path) Then
                QUARELIO.AudioUtilities.Beep()
                Exit Function
            End If
            If aLCCSlegendName = String.Empty Then
                Exit Function
            End If

            lbdCNN = New System.Data.OleDb.OleDbConnection

            lbdCNN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                "Data Source=" & aVELMELIN2path & ";" & _
                "Mode=Read; " & _
                "Jet OLEDB:Database password=<DB_PASSWORD>"
            ' Open runs before any On Error statement, so a connection failure raises to the
            ' caller instead of returning False.
            lbdCNN.Open()

            lbdCMD = lbdCNN.CreateCommand()
            ' Brackets quote the table name and any "]" in it is doubled, so the name A]B becomes
            ' [A]]B]; rows arrive ordered by LPos, then MapCode.
            lbdCMD.CommandText = "SELECT * FROM [" & aLCCSlegendName.Replace("]", "]]") & "] ORDER BY LPos, MapCode"
            lbdCMD.CommandType = CommandType.Text

            ' Only ExecuteReader is covered here: if the table cannot be queried, CloseLegend
            ' switches to UserDefinedLegend and Resume retries this same call.
            On Error GoTo CloseLegend
            lbdREA = lbdCMD.ExecuteReader()
            On Error GoTo 0


            ' Stored after the query succeeds, so after a fallback the setting holds
            ' "UserDefinedLegend" rather than the requested name.
            BralaRo.GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.LCCSlegendName = aLCCSlegendName
            ' The collection is replaced only once a reader exists, so a legend that fails on both
            ' tables leaves the previous classes loaded.
            LCCSlegendClasses = New Collection
            ' Rnd is seeded just below with the current second (0 to 59), so the random colors
            ' from ClassCollectionAddClass differ between loads made in different seconds.
            Dim lngCounter As Long
            'MODIFICA 2009/11/16 - START
            VB.Randomize(Now.Second)
            'MODIFICA 2009/11/16 - STOP
            lngCounter = 0
            ' From here a failure while reading rows jumps to CloseReader, which cleans up and
            ' rethrows, so read errors reach the caller instead of returning False.
            On Error GoTo CloseReader
            While lbdREA.Read
                ' Every field is reset for each row, so a DBNull column gives an empty string
                ' rather than the previous row's value.
                vLCCScode = String.Empty
                vLCCSlevel = String.Empty
                vLCCSownLabel = String.Empty
                vLCCSownDescr = String.Empty
                vLCCSlabel = String.Empty
                vLCCSmapCode = String.Empty
                If lbdREA("LCCCode") IsNot System.DBNull.Value Then vLCCScode = CStr(lbdREA("LCCCode"))
                If lbdREA("LCCLevel") IsNot System.DBNull.Value Then vLCCSlevel = CStr(lbdREA("LCCLevel"))
                If lbdREA("LCCOwnLabel") IsNot System.DBNull.Value Then vLCCSownLabel = CStr(lbdREA("LCCOwnLabel"))
                If lbdREA("LCCOwnDescr") IsNot System.DBNull.Value Then vLCCSownDescr = CStr(lbdREA("LCCOwnDescr"))
                If lbdREA("LCCLabel") IsNot System.DBNull.Value Then vLCCSlabel = CStr(lbdREA("LCCLabel"))
                If lbdREA("MapCode") IsNot System.DBNull.Value Then vLCCSmapCode = CStr(lbdREA("MapCode"))
                ' The level column is passed as the classifiers argument. Rows with an empty code,
                ' or a code already loaded, are dropped by ClassCollectionAddClass, and its result is not checked here.
                ClassCollectionAddClass(vLCCScode, vLCCSlevel, vLCCSownLabel, vLCCSownDescr, vLCCSlabel, vLCCSmapCode)
            End While
            On Error GoTo 0

            lbdCMD.Dispose()
            lbdCMD = Nothing
            lbdCNN.Dispose()
            lbdCNN = Nothing
            ClassCollectionReloadFromVELMELIN2 = True
            Exit Function

CloseLegend:
            ' Ends the retry: if the fallback query fails too, the error lands here again, the
            ' text matches, and the function disposes and exits with False.
            If lbdCMD.CommandText = "SELECT * FROM [UserDefinedLegend] ORDER BY MapCode" Then
                lbdCMD.Dispose()
                lbdCNN.Dispose()
                Exit Function
            End If

            ' The fallback orders by MapCode only; Resume re-executes ExecuteReader with the
            ' handler still active.
            aLCCSlegendName = "UserDefinedLegend"
            lbdCMD.CommandText = "SELECT * FROM [" & aLCCSlegendName & "] ORDER BY MapCode"
            lbdCMD.CommandType = CommandType.Text
            Resume

CloseReader:
            ' Keeps the original exception so it can be rethrown after the reader, command and
            ' connection are released.
            Dim readError As Exception = Err.GetException()
            lbdREA.Close()
            lbdCMD.Dispose()
            lbdCNN.Dispose()
            Throw readError
        End Function

        Public Function ClassCollectionAddClassVELMELIN3(ByVal aMapCode As String, ByVal IsMixed As Boolean, Optional ByVal aVelmelinSymbol As VelmelinSymbol = Nothing) As Boolean

            Dim lngKey As Integer
            Dim velmelinClasses As VelmelinClasses

            ClassCollectionAddClassVELMELIN3 = False

            ' An empty map code would give an empty key, so it is refused before any object is
            ' built.
            If aMapCode = String.Empty Then
                Return False
            End If
            lngKey = CInt(LCCSlegendClasses.Count() + 1)

            velmelinClasses = New VelmelinClasses

            velmelinClasses.VelmelinVersion = "VELMELIN3"
            ' Key, CodeNoGroup, Code, LC and MapCode all take the map code, so lookups by code or
            ' map code find the same class; Group stays empty until a group file assigns one.
            velmelinClasses.Key = aMapCode
            velmelinClasses.Group = String.Empty
            velmelinClasses.CodeNoGroup = aMapCode
            velmelinClasses.Code = aMapCode
            velmelinClasses.LC = velmelinClasses.Key
            velmelinClasses.LPos = 1
            velmelinClasses.MapCode = aMapCode
            velmelinClasses.Classifiers = String.Empty
            velmelinClasses.Xml = "TO BE FILLED"
            velmelinClasses.IsMixed = IsMixed
            velmelinClasses.FillByDll(aMapCode)

            'Set in random color
            If aVelmelinSymbol Is Nothing Then
                ' Rnd is below 1, so Int(Rnd() * 256) is a whole number from 0 to 255; Rnd 0.5
                ' gives 128. The border is black.
                velmelinClasses.Symbol.FillR = CShort(Int(Rnd() * 256))
                velmelinClasses.Symbol.FillG = CShort(Int(Rnd() * 256))
                velmelinClasses.Symbol.FillB = CShort(Int(Rnd() * 256))
                velmelinClasses.Symbol.BorderR = 0
                velmelinClasses.Symbol.BorderG = 0
                velmelinClasses.Symbol.BorderB = 0
                velmelinClasses.Symbol.BitmapNormal = SHOmanagement.SHOmakeSymbolImage(velmelinClasses.Symbol.FillR, velmelinClasses.Symbol.FillG, velmelinClasses.Symbol.FillB, velmelinClasses.Symbol.BorderR, velmelinClasses.Symbol.BorderG, velmelinClasses.Symbol.BorderB, 9, 9)
                ' The outline image puts white in the first three color slots and the random fill
                ' color in the border slots, the reverse of the normal image's use of them.
                velmelinClasses.Symbol.BitmapOutlines = SHOmanagement.SHOmakeSymbolImage(255, 255, 255, velmelinClasses.Symbol.FillR, velmelinClasses.Symbol.FillG, velmelinClasses.Symbol.FillB, 8, 8)
            Else
                ' The supplied symbol's colors and bitmaps are assigned field by field to the new
                ' class's Symbol rather than replacing the Symbol object.
                velmelinClasses.Symbol.FillR = aVelmelinSymbol.FillR
                velmelinClasses.Symbol.FillG = aVelmelinSymbol.FillG
                velmelinClasses.Symbol.FillB = aVelmelinSymbol.FillB
                velmelinClasses.Symbol.BorderR = aVelmelinSymbol.BorderR
                velmelinClasses.Symbol.BorderG = aVelmelinSymbol.BorderG
                velmelinClasses.Symbol.BorderB = aVelmelinSymbol.BorderB
                velmelinClasses.Symbol.BitmapNormal = aVelmelinSymbol.BitmapNormal
                velmelinClasses.Symbol.BitmapOutlines = aVelmelinSymbol.BitmapOutlines
            End If

            ' A map code already in the legend is skipped, and the function returns False.
            If LCCSlegendClasses.Contains(velmelinClasses.Key) Then Return False
            ' Adding under the key lets later code index LCCSlegendClasses by map code, as the
            ' group-file reader does.
            LCCSlegendClasses.Add(velmelinClasses, velmelinClasses.Key)

            ' This function sets LastManagedClass only after the class is stored.
            LastManagedClass = velmelinClasses
            ClassCollectionAddClassVELMELIN3 = True

        End Function

        Public Function ClassCollectionAddClass(Optional ByVal aLCCScode As String = "", Optional ByVal aLCCSlevel As String = "", Optional ByVal aLCCSownLabel As String = "", Optional ByVal aLCCSownDescr As String = "", Optional ByVal aLCCSlabel As String = "", Optional ByVal aMapCode As String = "", Optional ByVal aVelmelinSymbol As VelmelinSymbol = Nothing) As Long
            Dim velmelinObj As VelmelinClassesModifiableObject
            Dim lngKey As Integer
            Dim velmelinClasses As VelmelinClasses

            ' Stays -1 unless the class is stored; on success it is Count + 1 taken before the
            ' add, so 5 when four classes are loaded.
            ClassCollectionAddClass = -1

            lngKey = CInt(LCCSlegendClasses.Count() + 1)

            velmelinClasses = New VelmelinClasses
            velmelinClasses.VelmelinVersion = "VELMELIN2"
            ' Key takes the code as passed, before the Trim below, while Group, CodeNoGroup and
            ' Code use the trimmed text, so a code with surrounding spaces has a Key that differs
            ' from its Code.
            velmelinClasses.Key = aLCCScode

            aLCCScode = Trim(aLCCScode)

            If aLCCScode = String.Empty Then
                Exit Function
            End If
            ' The first character is the group and the rest is the code without it: "A12/B3" gives
            ' Group "A" and CodeNoGroup "12/B3".
            velmelinClasses.Group = VB.Mid(aLCCScode, 1, 1)
            velmelinClasses.CodeNoGroup = VB.Mid(aLCCScode, 2)
            velmelinClasses.Code = aLCCScode.ToString
            ' LC is the same Count + 1 number the function returns.
            velmelinClasses.LC = CStr(lngKey)
            velmelinClasses.LPos = 1
            velmelinClasses.MapCode = aMapCode
            velmelinClasses.Classifiers = aLCCSlevel
            velmelinClasses.Xml = String.Empty
            velmelinClasses.UserLabel = aLCCSownLabel
            velmelinClasses.UserDescription = aLCCSownDescr
            velmelinClasses.VELMELINLabel = aLCCSlabel
            velmelinClasses.UUID = String.Empty


            ' Double and triple slashes are masked so only a single "/" marks a mixed class; "///"
            ' goes first, because replacing "//" inside "///" would leave a lone "/". "A1/B2" is
            ' mixed, "A1//B2" is not, and a "/" at position 0 does not count.
            Dim PolCode As String = aLCCScode.Replace("///", "\\\").Replace("//", "\\")


            ' Disegnabile/Ricercabile solo la classe globale e quella minima
            velmelinClasses.IsMixed = (PolCode.IndexOf("/") > 0)

            velmelinObj = Nothing
            ' Each VELMELIN2 class gets one modifiable object: a user-defined shape with diameter
            ' and size editing turned off.
            velmelinObj = New VelmelinClassesModifiableObject
            velmelinObj.ShapeSingleObject = VelmelinClassesModifyObjectShape.UserDefined
            velmelinObj.EnableDiameterSingleObject = False
            velmelinObj.EnableSizeSingleObject = False

            ReDim velmelinClasses.ModifiableObjects(0)
            velmelinClasses.ModifiableObjects(0) = velmelinObj


            ReDim Preserve velmelinClasses.ModifiableObjects(0)
            'Set in random color

            If aVelmelinSymbol Is Nothing Then
                velmelinClasses.Symbol.FillR = CShort(Int(Rnd() * 256))
                velmelinClasses.Symbol.FillG = CShort(Int(Rnd() * 256))
                velmelinClasses.Symbol.FillB = CShort(Int(Rnd() * 256))
                velmelinClasses.Symbol.BorderR = 0
                velmelinClasses.Symbol.BorderG = 0
                velmelinClasses.Symbol.BorderB = 0
                velmelinClasses.Symbol.BitmapNormal = SHOmanagement.SHOmakeSymbolImage(velmelinClasses.Symbol.FillR, velmelinClasses.Symbol.FillG, velmelinClasses.Symbol.FillB, velmelinClasses.Symbol.BorderR, velmelinClasses.Symbol.BorderG, velmelinClasses.Symbol.BorderB, 9, 9)
                velmelinClasses.Symbol.BitmapOutlines = SHOmanagement.SHOmakeSymbolImage(255, 255, 255, velmelinClasses.Symbol.FillR, velmelinClasses.Symbol.FillG, velmelinClasses.Symbol.FillB, 8, 8)
            Else
                velmelinClasses.Symbol.FillR = aVelmelinSymbol.FillR
                velmelinClasses.Symbol.FillG = aVelmelinSymbol.FillG
                velmelinClasses.Symbol.FillB = aVelmelinSymbol.FillB
                velmelinClasses.Symbol.BorderR = aVelmelinSymbol.BorderR
                velmelinClasses.Symbol.BorderG = aVelmelinSymbol.BorderG
                velmelinClasses.Symbol.BorderB = aVelmelinSymbol.BorderB
                velmelinClasses.Symbol.BitmapNormal = aVelmelinSymbol.BitmapNormal
                velmelinClasses.Symbol.BitmapOutlines = aVelmelinSymbol.BitmapOutlines
            End If

            ' A code already in the legend is skipped, and the function returns -1.
            If LCCSlegendClasses.Contains(velmelinClasses.Key) Then Exit Function
            LCCSlegendClasses.Add(velmelinClasses, velmelinClasses.Key)

            LastManagedClass = velmelinClasses
            ClassCollectionAddClass = lngKey

        End Function

        Public Function ClassCollectionGetClassByInfo(ByVal FindType As VelmelinCollFindType, ByVal aValue As String) As VelmelinClasses

            Dim velmelinClasses As VelmelinClasses
            Dim velmelinClassFound As VelmelinClasses = Nothing

            ' Scans in insertion order and returns the first match, or Nothing when nothing
            ' matches or FindType is none of the three handled values.
            For Each velmelinClasses In LCCSlegendClasses
                Select Case FindType
                    Case VelmelinCollFindType.ByCode
                        If LCase(velmelinClasses.Code) = LCase(aValue) Then
                            velmelinClassFound = velmelinClasses
                            Exit For
                        End If
                    Case VelmelinCollFindType.ByMapCode
                        If LCase(velmelinClasses.MapCode) = LCase(aValue) Then
                            velmelinClassFound = velmelinClasses
                            Exit For
                        End If
                    Case VelmelinCollFindType.ByUUID
                        If LCase(velmelinClasses.UUID) = aValue Then
                            velmelinClassFound = velmelinClasses
                            Exit For
                        End If
                End Select
            Next velmelinClasses
            Return velmelinClassFound
        End Function

        Public Function ClassCollectionCreateMixedByUserClass(ByVal PolCode As String) As VelmelinClasses

            Dim velmelinClasses As VelmelinClasses
            Dim velmelinObj As VelmelinClassesModifiableObject = Nothing
            Dim aCodes() As String
            Dim velmelinClassComp As VelmelinClasses
            Dim lngCount As Integer
            Dim lngCounter As Integer
            Dim strPercv As String

            ' Returns Nothing for an empty code, a code without "/", or one that splits into fewer
            ' than two or more than three parts; "A/B/C/D" also beeps.
            ClassCollectionCreateMixedByUserClass = Nothing

            PolCode = Trim(PolCode)

            If PolCode = String.Empty Then
                Exit Function
            End If

            If PolCode.Contains("/") = False Then
                Exit Function
            End If

            aCodes = Split(PolCode, "/")
            If aCodes.Length < 2 Or aCodes.Length > 3 Then
                QUARELIO.AudioUtilities.Beep()
                Exit Function
            End If

            ' The class is built here but not added to LCCSlegendClasses; its Key, Code and labels
            ' are all the typed code.
            velmelinClasses = New VelmelinClasses
            velmelinClasses.UserLabel = PolCode
            velmelinClasses.VELMELINLabel = velmelinClasses.UserLabel
            velmelinClasses.UserDescription = PolCode
            velmelinClasses.UUID = String.Empty
            velmelinClasses.ID = String.Empty
            velmelinClasses.Key = PolCode
            velmelinClasses.Code = PolCode

            lngCount = 0
            For lngCounter = 0 To aCodes.Length - 1
                ' Each part must be the map code of a loaded class; a part that matches none is
                ' skipped, which leaves lngCount short of the part count.
                velmelinClassComp = ClassCollectionGetClassByInfo(VelmelinCollFindType.ByMapCode, aCodes(lngCounter))
                If velmelinClassComp IsNot Nothing Then
                    strPercv = String.Empty
                    ' Shares follow the part's position: two parts get 60.0 and 40.0, and three
                    ' parts get 40.0, 30.0 and 30.0, so "A/B" stores A at 60.0 and B at 40.0. They
                    ' depend on lngCounter, so a skipped part does not shift the others' shares.
                    If aCodes.Length = 2 Then
                        If lngCounter = 0 Then
                            strPercv = "60.0"
                        ElseIf lngCounter = 1 Then
                            strPercv = "40.0"
                        End If
                    ElseIf aCodes.Length = 3 Then
                        If lngCounter = 0 Then
                            strPercv = "40.0"
                        Else
                            strPercv = "30.0"
                        End If
                    End If
                    If strPercv <> String.Empty Then
                        ' The first argument is True only for the first component actually added.
                        velmelinClasses.MixedCompAdd((lngCount = 0), velmelinClassComp.Code, velmelinClassComp.UserLabel, velmelinClassComp.UserDescription, strPercv, velmelinClassComp.MapCode, velmelinClassComp.UUID, "")

                        velmelinObj = New VelmelinClassesModifiableObject
                        velmelinObj.ObjectType = VelmelinClassesModifyObjectType.MixedClass
                        ' Horizontal, vertical and object indices are -1 and the pattern fields
                        ' are empty, so only the mixed fields describe this object.
                        velmelinObj.HorzIndex = -1
                        velmelinObj.HorzPatternUUID = String.Empty
                        velmelinObj.HorzPatternID = String.Empty
                        velmelinObj.HorzPatternName = String.Empty
                        velmelinObj.HorzPatternDescription = String.Empty
                        velmelinObj.VertIndex = -1
                        velmelinObj.VertPatternUUID = String.Empty
                        velmelinObj.VertPatternID = String.Empty
                        velmelinObj.VertPatternName = String.Empty
                        velmelinObj.VertPatternDescription = String.Empty
                        velmelinObj.ShapeSingleObject = VelmelinClassesModifyObjectShape.Undefined
                        velmelinObj.EnableDiameterSingleObject = False
                        velmelinObj.EnableSizeSingleObject = False
                        velmelinObj.Measurements = VelmelinClassesMaodifyObjectMeasurements.None
                        velmelinObj.ObjectIndex = -1

                        ' MixedIndex is 1-based and counts only found components, one more than
                        ' the array slot the object is stored in.
                        velmelinObj.MixedIndex = lngCount + 1
                        velmelinObj.MixedMapCode = velmelinClassComp.MapCode
                        velmelinObj.UUID = velmelinClassComp.UUID
                        velmelinObj.ID = velmelinClassComp.ID
                        velmelinObj.Name = velmelinClassComp.UserLabel
                        velmelinObj.Description = velmelinClassComp.UserDescription

                        ' ReDim Preserve grows the array by one slot per component and keeps the
                        ' earlier ones.
                        ReDim Preserve velmelinClasses.ModifiableObjects(lngCount)
                        velmelinClasses.ModifiableObjects(lngCount) = velmelinObj
                        lngCount += 1
                    End If
                End If
            Next lngCounter

            ''Test sulla composizione, se non funziona aggiungo altre righe

            If lngCount = aCodes.Length Then
                ' Returned only when every part was found; otherwise the partly filled class is
                ' dropped and the result stays Nothing.
                velmelinClasses.IsMixedByUser = True
                ClassCollectionCreateMixedByUserClass = velmelinClasses
            End If
        End Function

        Public Function ClassCollectionGetNewCode(ByVal aPrefix As String) As String
            Dim velmelinClasses As VelmelinClasses
            ' Starting at -1 makes an empty collection yield the prefix followed by "0".
            Dim lngLC As Long = -1

            For Each velmelinClasses In LCCSlegendClasses
                ' Val reads each key's leading number and gives 0 for a key that starts with
                ' letters: keys "3", "12" and "A5" give 3, 12 and 0, so the prefix "LC" yields
                ' "LC13".
                lngLC = CLng(Math.Max(lngLC, VB.Val(velmelinClasses.Key)))
            Next

            ' The prefix is trimmed and the number is appended without padding.
            ClassCollectionGetNewCode = Trim(aPrefix) + CStr(lngLC + 1)

        End Function

    End Module

End Namespace
