Option Compare Text

Imports System.Runtime.InteropServices
Imports BralaRo.GeoVIS
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.GeoVIS.PublicFunctions
Imports BralaRo.GeoVIS.String2Value
Imports BralaRo.Utility
Imports BralaRo.SHArc.Publicfunctions
Imports BralaRo.SHArc.BralaRo3
Imports tnxeditorLib
Imports Microsoft.Office.Interop
Imports BralaRo.My.Resources

Partial Module MainInterface
    Public Sub CopySupportFiles()
        'Copia tutti i file presenti in DIR_Support per la visualizzazione (copia in temp e poi visualizza da li così
        'non devo trovare la stringa che visualizza la foto 

        Const CommentoRichiedi As String = "Sorry, no information!"
        Dim DirExtract As String = Settings.DirSupport & "TempCopy"
        Dim NewFileName As String
        Dim Sr As IO.StreamReader

        Dim Riga As String


        'Cancello DirextractTo se esiste
        If My.Computer.FileSystem.DirectoryExists(DirExtract) Then
            ' Clearing the folder first matters because the copies below do not overwrite, and a
            ' file left from an earlier run would make them throw.
            My.Computer.FileSystem.DeleteDirectory(DirExtract, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        My.Computer.FileSystem.CreateDirectory(DirExtract)
        ' The Edit subfolder must exist before placeholder help texts are copied into it below.
        My.Computer.FileSystem.CreateDirectory(DirExtract & "\Edit")


        Dim F As FuncClass
        Dim Missing As String = "Missing files:" & vbCrLf
        For Each F In FuncsAll
            ' From here DirExtract no longer points at TempCopy. It is the command's base path
            ' without an extension, for example DirSupport & "Zoom" for the files Zoom.bmp and
            ' Zoom.txt.
            DirExtract = Settings.DirSupport & F.Cmd
            'Leggo se è presente un'immagine associata
            If My.Computer.FileSystem.FileExists(DirExtract & ".bmp") Then
                NewFileName = Settings.DirSupport & "TempCopy\" & My.Computer.FileSystem.GetFileInfo(DirExtract & ".bmp").Name
                ' No overwrite is used, so two entries in FuncsAll with the same Cmd make this
                ' copy throw.
                My.Computer.FileSystem.CopyFile(DirExtract & ".bmp", NewFileName)
            End If
            'Leggo se è presente un file di testo associata
            If My.Computer.FileSystem.FileExists(DirExtract & ".txt") Then
                NewFileName = Settings.DirSupport & "TempCopy\" & My.Computer.FileSystem.GetFileInfo(DirExtract & ".txt").Name

                Sr = New IO.StreamReader(DirExtract & ".txt")
                Riga = ""
                Do While Not Sr.EndOfStream
                    ' Lines are trimmed and joined with no separator, so line breaks and outer
                    ' spaces do not affect the match with the placeholder. Option Compare Text
                    ' also makes that match ignore case.
                    Riga = Riga & Trim(Sr.ReadLine)
                Loop
                Sr.Close()

                If Trim(Riga) <> CommentoRichiedi Then
                    My.Computer.FileSystem.CopyFile(DirExtract & ".txt", NewFileName)
                Else
                    'vuol dire che non c'è l'edit perchè quella è automatica.
                    If My.Computer.FileSystem.FileExists(DirExtract & ".bmp") Then
                        ' When Cmd holds no path separator, this path is the same TempCopy\Edit
                        ' folder created above.
                        NewFileName = IO.Path.GetDirectoryName(DirExtract) & "\TempCopy\Edit\" & IO.Path.GetFileNameWithoutExtension(My.Computer.FileSystem.GetFileInfo(DirExtract & ".bmp").Name) & ".txt"
                    Else
                        NewFileName = IO.Path.GetDirectoryName(DirExtract) & "\TempCopy\Edit\" & IO.Path.GetFileNameWithoutExtension(DirExtract) & ".txt"
                    End If
                    My.Computer.FileSystem.CopyFile(DirExtract & ".txt", NewFileName)
                    Missing += " " & F.Cmd & ".txt"
                End If
            End If
        Next
        ' The message is shown even when nothing is missing, and then holds only the header line.
        MsgBox(Missing)
    End Sub

    ''' <summary>
    ''' Carica il poligono o i poligoni presenti nella roi e li seleziona nel Tema riferito
    ''' </summary>
    ''' <param name="ThemeName">Nome del layer su cui caricare il file CUR</param>
    ''' <param name="ROIpath">Percorso completo in cui trovare il file ROI da caricare</param>
    ''' <param name="FlagVerbosely">inidica se fornire informazioni sulle operazione effettuate o meno</param>
    ''' <returns>Ritorna -1 nel caso di errore oppure il numero di poligoni selezionati</returns>
    Public Function LoadCurrentROI(ByVal ThemeName As String, ByVal ROIpath As String, Optional ByVal FlagVerbosely As Boolean = True) As Integer
        ' The result is -1 for a blank path, 0 for a missing file and 1 after a restore. It is
        ' never the polygon count.
        Dim Ritorno As Integer = -1
        Dim TotalPolyg As Long, SelectedPolyg As Long
        Dim outMessage As String
        Dim ListInfo
        'Check if ROI already exists
        If Not Trim(ROIpath) = "" Then
            If IO.File.Exists(ROIpath) Then
                'Selezione i poligoni con l'informazione interna 
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_RESTORE |" & ThemeName & "| |" & ROIpath & "| POLYGON")
                'Gestione delle Informazioni di poligoni caricati
                TotalPolyg = Theme.ThemeNumPolygons(ThemeType.Other, ThemeName, False)
                SelectedPolyg = Theme.ThemeNumPolygons(ThemeType.Other, ThemeName, True)
                If FlagVerbosely Then
                    outMessage = InfoActualInformationAre & ":" & vbCrLf
                    outMessage &= InfoCurrentLayer & ": " & ThemeName & vbCrLf
                    outMessage &= InfoFeatureSelected & ": " & SelectedPolyg
                    outMessage &= " / " & TotalPolyg & vbCrLf & vbCrLf
                    ' The info file is the ROI path with "nfo" appended, so "area.roi" is read
                    ' from "area.roinfo".
                    If IO.File.Exists(ROIpath & "nfo") Then
                        Using mfSR As New IO.StreamReader(ROIpath & "nfo")
                        outMessage &= InfoInformationAtSavingTime & ":" & vbCrLf
                        '1° riga
                        ListInfo = Split(mfSR.ReadLine, ";")
                        outMessage &= InfoCurrentLayer & ": " & ListInfo(1) & vbCrLf
                        ListInfo = Split(mfSR.ReadLine, ";")
                        outMessage &= InfoFeatureSelected & ": " & ListInfo(1)
                        ListInfo = Split(mfSR.ReadLine, ";")
                        outMessage &= " / " & ListInfo(1) & vbCrLf
                        ListInfo = Split(mfSR.ReadLine, ";")
                        outMessage &= InfoSavingTime & ": " & ListInfo(1)
                        End Using
                    Else
                        outMessage &= ErrorFileNotFound & ": " & ROIpath & "nfo"
                    End If
                    MsgBox(outMessage)
                End If
                Ritorno = 1
            Else
                MsgBox(ErrorFileNotFound & ": " & ROIpath)
                Ritorno = 0
            End If
        End If
        Return Ritorno
    End Function

    ''' <summary>
    ''' Carica il poligono o i poligoni presenti nel file CURAD
    ''' </summary>
    ''' <param name="ThemeName">Nome del layer su cui caricare il file CUR</param>
    ''' <param name="CURpath">Percorso completo in cui trovare il file CUR da caricare</param>
    ''' <param name="FlagVerbosely">flag che indica se visualizzare o meno informazioni in interfaccia quando 
    ''' le operazioni vanno a buon fine</param>
    ''' <returns>ritorna true se le operazioni sono andare a buon fine e false se invece si sono verificati errori</returns>
    ''' <remarks>Questa funzione non segnala che un poligono è selezionato</remarks>
    Public Function LoadCurrentCUR(ByVal ThemeName As String, ByVal CURpath As String, Optional ByVal FlagVerbosely As Boolean = True) As Boolean
        ' Keeps the result False for the missing-file exit. A blank path still reaches Return
        ' True.
        LoadCurrentCUR = False
        'Check if CURAD already exists
        If Not Trim(CURpath) = "" Then
            If IO.File.Exists(CURpath) Then
                'Apertura file
                Using mfSR As New IO.StreamReader(CURpath)
                'Importo il nome delle aree
                Dim tmp As Object = Split(mfSR.ReadLine, ";") 'tutto il testo 1° colonna(idWksite) 2° colonna Nome area 3° colonna(identificativi delle aree)
                ' The second ';' field of the first line holds the comma-separated polygon IDs to
                ' select.
                Dim TTcur() = Split(tmp(1), ",")
                Dim i As Long
                'Aggiorna il CURLIST
                Settings.CURlist.Clear()
                ' Redraw stays off while the selection is rebuilt one ID at a time.
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")
                ' Any earlier selection is cleared so that the ADD commands leave only the IDs
                ' from the file.
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & ThemeName & "| POLYGON")
                For i = 0 To TTcur.Length - 1
                    ' The key is the position ("0", "1", ...), so a repeated ID does not clash
                    ' with the collection's unique keys.
                    Settings.CURlist.Add(TTcur(i), CStr(i))
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & ThemeName & "| POLYGON TNSHARCUNIQUEID = " & TTcur(i) & " ADD")
                Next

                'Gestione delle Informazioni di poligoni caricati
                Dim TotalPolyg = Theme.ThemeNumPolygons(ThemeType.Other, ThemeName, False)
                Dim SelectedPolyg = Theme.ThemeNumPolygons(ThemeType.Other, ThemeName, True)
                If FlagVerbosely Then
                    Dim outMessage As String = InfoActualInformationAre & ":" & vbCrLf
                    outMessage &= InfoCurrentLayer & ": " & ThemeName & vbCrLf
                    outMessage &= InfoFeatureSelected & ": " & SelectedPolyg
                    outMessage &= " / " & TotalPolyg & vbCrLf & vbCrLf
                    ' The saved-time details come from lines two to five of the same CUR file,
                    ' read with the same reader.
                    If IO.File.Exists(CURpath) Then
                        outMessage &= InfoInformationAtSavingTime & ":" & vbCrLf
                        '1° riga
                        tmp = Split(mfSR.ReadLine, ";")
                        outMessage &= InfoCurrentLayer & ": " & tmp(1) & vbCrLf
                        tmp = Split(mfSR.ReadLine, ";")
                        outMessage &= InfoFeatureSelected & ": " & tmp(1)
                        tmp = Split(mfSR.ReadLine, ";")
                        outMessage &= " / " & tmp(1) & vbCrLf
                        tmp = Split(mfSR.ReadLine, ";")
                        outMessage &= InfoSavingTime & ": " & tmp(1)
                    Else
                        outMessage &= ErrorFileNotFound & ": " & CURpath & "nfo"
                    End If

                    MsgBox(outMessage)
                End If
                ' The reader is closed only here because the verbose block above still reads from
                ' it.
                End Using

                'Cur2CurPos fa le stesse cose ma modifica anche le variabili della pagina. Se voglio evitarlo le faccio a manina
                CurManageTools(CurMoveToIDEnum.MoveFirst, -1)
            Else
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                MsgBox(ErrorFileNotFound & ": " & CURpath)
                Exit Function
            End If
        End If
        Return True
    End Function

End Module
