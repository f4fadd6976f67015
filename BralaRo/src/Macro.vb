Option Compare Text
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports AxTNXEDITORLib

''' <summary>
''' Wraps the editor control to record, clean and edit command macros.
''' </summary>
Public Class Macro

#Region "Campi Privati"
    Private tShArc As AxTNXEDITORLib.AxTNxeditor
    Private tMacroFile As String
#End Region


#Region "Proprieta"
    Public Property MacroFile() As String
        Get
            Return tMacroFile
        End Get
        Set(ByVal value As String)
            tMacroFile = value
        End Set
    End Property
#End Region

#Region "Costruttore"
    Friend Sub New(ByRef ShArc As AxTNXEDITORLib.AxTNxeditor)
        tShArc = ShArc
    End Sub
#End Region

#Region "Macro"

    ''' <summary>
    ''' Provide the user interface for editing the macro file 
    ''' </summary>
    ''' <param name="OwnerForm">Classe del ShArc Assembly</param>
    ''' <param name="SupportDir">Directory dei file di supporto (carattaeri speciali)</param>
    ''' <returns>True if successful otherwise returns False</returns>
    ''' <remarks></remarks>
    Public Function NewTNL(ByRef OwnerForm As Form, ByVal SupportDir As String) As Boolean
        Return (OpenEditor(OwnerForm, SupportDir))
    End Function


    ''' <summary>
    ''' Provide the user interface for editing the macro file 
    ''' </summary>
    ''' <param name="OwnerForm"></param>
    ''' <param name="SupportDir"></param>
    ''' <param name="FileToLoad">File Macro to load into the editor</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadTNL(ByRef OwnerForm As Form, ByVal SupportDir As String, ByVal FileToLoad As String) As Boolean
        Return (OpenEditor(OwnerForm, SupportDir, FileToLoad))
    End Function


    ''' <summary>
    ''' Open the editor and if presen load the Macro file
    ''' </summary>
    ''' <param name="OwnerForm">ShArc Class from ShARC Assembly</param>
    ''' <param name="SupportDir">Directory for support files (special characters)</param>
    ''' <param name="FileToLoad">Macro file to load</param>
    ''' <returns>True if ok else false</returns>
    ''' <remarks></remarks>
    Private Function OpenEditor(ByRef OwnerForm As Object, ByVal SupportDir As String, Optional ByVal FileToLoad As String = "") As Boolean
        Dim RETOK As Boolean = False

        'Open the window 
        Dim gbEditor As New genEditMacro

        'Set the Owner of the window
        tShArc.TNLexecute("GOOGLE_SET_OWNER " & gbEditor.Handle.ToString)

        ' Set the Tag of the form with the support directory path
        gbEditor.Tag = SupportDir

        ' Remove leading and trailing spaces from FileToLoad
        FileToLoad = Trim(FileToLoad)

        ' After trimming, a path of only spaces is treated as no file, and a new macro with a
        ' header is opened.
        If FileToLoad = String.Empty Then

            ' Write the header into a new editor windows
            Dim TNLMacro As StreamReader
            Dim StrMacro As String = String.Empty

            ' The header file is read from SupportDir; if it is missing, the reader throws before
            ' the editor is shown.
            TNLMacro = New System.IO.StreamReader(SupportDir & "TNLhead.txt")
            StrMacro = String.Empty

            'Writhe back the file
            While Not (TNLMacro.EndOfStream)
                ' ReadLine strips line endings, so each line is written back with CrLf.
                StrMacro = StrMacro & TNLMacro.ReadLine & vbCrLf
            End While
            StrMacro = StrMacro & "//" & vbCrLf
            ' Now is converted to text using the current culture's date format.
            StrMacro = StrMacro & "// Creation date : " & Now & vbCrLf
            StrMacro = StrMacro & "// Computer : " & My.Computer.Name & vbCrLf
            StrMacro = StrMacro & "// User : " & My.User.Name & vbCrLf & vbCrLf

            'Carica il testo all'interno della finestra
            gbEditor.rteTNL.Text = StrMacro
            TNLMacro.Close()
        Else ' One FIleToLoad was defined try to load obly if the specified file exists
            gbEditor.SetMacroToLoad(Trim(FileToLoad))
        End If

        gbEditor.tShArc = tShArc

        ' This blocks until the editor is closed, so the owner reset and command below run only
        ' after that.
        gbEditor.ShowDialog(OwnerForm)

        'Remove the Owner of the window
        tShArc.TNLexecute("GOOGLE_RESET_OWNER " & gbEditor.Handle.ToString)

        'Sblocca comandi    
        tShArc.DoCommandID(CMD_ZOOMREDRAW)
        ' Reaching this line always gives True; any failure above surfaces as an exception
        ' instead.
        RETOK = True

        Return (RETOK)
    End Function


    ''' <summary>
    ''' Start the record of the TNL command.
    ''' </summary>
    ''' <param name="FileMacro">Path to the MACRO file to create</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MacroStart(ByVal FileMacro As String) As Boolean

        Dim RETOK As Boolean = False

        tShArc.TNLexecute("BATCH_START |" & FileMacro & "|")
        ' Kept so MacroFile reports the file being recorded until MacroStop clears it.
        tMacroFile = FileMacro
        RETOK = True

        Return (RETOK)

    End Function


    ''' <summary>
    ''' Stop the record and clean the macro
    ''' </summary>
    ''' <param name="OwnerForm"></param>
    ''' <param name="FileMacro"></param>
    ''' <param name="SupportDir"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MacroStop(ByRef OwnerForm As Form, ByVal FileMacro As String, ByVal SupportDir As String) As Boolean
        Dim RETOK As Boolean = False

        ' Recording must be stopped before cleaning, so the recorded file is complete when it is
        ' read.
        tShArc.TNLexecute("BATCH_STOP")

        ' Clean the macro file from unwanted command
        MacroClean(FileMacro, SupportDir)

        ' Cleared only after cleaning, so MacroFile stays set while a recording is active.
        tMacroFile = String.Empty

        ' Open the macro into the editor
        System.IO.Path.ChangeExtension(FileMacro, "tnl")
        OpenEditor(OwnerForm, SupportDir, FileMacro)

        RETOK = True

        Return (RETOK)
    End Function
#End Region

#Region "Private Macro Function"

    ''' <summary>
    ''' Clean the Macro from unwanted command
    ''' </summary>
    ''' <param name="MacroTNL">File path of the macro to cleanup</param>
    ''' <param name="SupportDIr">Direcotry of the support file with the TNL standard header</param>
    ''' <remarks></remarks>
    Private Sub MacroClean(ByVal MacroTNL As String, ByVal SupportDIr As String)
        Dim TNLMacro As StreamReader
        TNLMacro = New StreamReader(MacroTNL)
        Dim TNLWrite As StreamWriter
        Dim OFile As String = Path.GetTempFileName()

        If File.Exists(OFile) Then
            ' GetTempFileName creates an empty file, and File.Copy below does not overwrite, so
            ' the file must be removed first.
            File.Delete(OFile)
        End If

        ' Writhe into the temp file the header
        File.Copy(SupportDIr & "TNLhead.txt", OFile)
        ' Opened in append mode so the copied header stays at the top and the date lines follow
        ' it.
        TNLWrite = New StreamWriter(OFile, True)

        TNLWrite.WriteLine(vbCrLf & "//")
        TNLWrite.WriteLine("// Creation date : " & Now)
        TNLWrite.WriteLine("// Computer : " & My.Computer.Name)
        TNLWrite.WriteLine("// User : " & My.User.Name & vbCrLf & vbCrLf)

        ' Matching is case-insensitive and on substrings anywhere in the line, so any line
        ' containing one of these names is dropped, comments included. THEME_LOAD must be followed
        ' by a space to match. Every other line is copied through unchanged.
        While Not (TNLMacro.EndOfStream)
            'Reads the file
            Dim strCmd As String = TNLMacro.ReadLine

            ' Exclude all the un wanted command  
            If InStr(strCmd, "BATCH_START", CompareMethod.Text) > 0 Or
            InStr(strCmd, "BATCH_STOP", CompareMethod.Text) > 0 Or
            InStr(strCmd, "PROJECT_SAVE", CompareMethod.Text) > 0 Or
            InStr(strCmd, "THEME_LOAD ", CompareMethod.Text) > 0 Or
            InStr(strCmd, "RADEX_DISCONNECT", CompareMethod.Text) > 0 Or
            InStr(strCmd, "APPLICATION_FLAGREDRAW", CompareMethod.Text) > 0 Or
            InStr(strCmd, "EDITHANDLE", CompareMethod.Text) > 0 Or
            InStr(strCmd, "PROJECT_SETMODIFIED", CompareMethod.Text) > 0 Or
            InStr(strCmd, "PROJECT_SETADVANCED", CompareMethod.Text) > 0 Or
            InStr(strCmd, "TOOLTIP_", CompareMethod.Text) > 0 Or
            InStr(strCmd, "THEME_SHOW", CompareMethod.Text) > 0 Or
            InStr(strCmd, "HDC_", CompareMethod.Text) > 0 Or
            InStr(strCmd, "IMAGE_COMBINE_RGB_THEMES", CompareMethod.Text) > 0 Or
            InStr(strCmd, "POLYGONS_CHANGE_DETECTION_POLIGONI", CompareMethod.Text) > 0 Or
            InStr(strCmd, "POLYGONS_CHANGE_DETECTION_RASTER", CompareMethod.Text) > 0 Or
            InStr(strCmd, "POLYGONS_CLASSIFY_FIRME", CompareMethod.Text) > 0 Or
            InStr(strCmd, "POLYGONS_CLASSIFY_POLIGONI", CompareMethod.Text) > 0 Or
            InStr(strCmd, "POLYGONS_CLUSTER_POLIGONI", CompareMethod.Text) > 0 Or
            InStr(strCmd, "RASTERS_ARITHMETIC_RASTER", CompareMethod.Text) > 0 Or
            InStr(strCmd, "RASTER_CAPTURE_RASTER", CompareMethod.Text) > 0 Or
            InStr(strCmd, "RASTERS_CLASSIFY_FIRME", CompareMethod.Text) > 0 Or
            InStr(strCmd, "RASTERS_CLASSIFY_RASTER", CompareMethod.Text) > 0 Or
            InStr(strCmd, "RASTERS_CLASSIFY_POLIGONI", CompareMethod.Text) > 0 Or
            InStr(strCmd, "RASTERS_CLASSIFY_ROISHAPE", CompareMethod.Text) > 0 Or
            InStr(strCmd, "RASTERS_SEGMENTATION_RASTER", CompareMethod.Text) > 0 Or
            InStr(strCmd, "RASTERS_SEGMENTATION_POLIGONI", CompareMethod.Text) > 0 Or
            InStr(strCmd, "RASTER2POLYGONS_RASTER", CompareMethod.Text) > 0 Or
            InStr(strCmd, "RASTER2POLYGONS_POLIGONI", CompareMethod.Text) > 0 Or
            InStr(strCmd, "POLYGONS_TEXTURAL_FEATURES_POLIGONI", CompareMethod.Text) > 0 Then

            Else
                ' Write into the temp file
                TNLWrite.WriteLine(strCmd)
            End If
        End While

        ' Both streams must be closed before the original file is deleted and replaced below.
        TNLWrite.Close()
        TNLWrite = Nothing

        TNLMacro.Close()
        TNLMacro = Nothing

        ' File.Move fails if the destination exists, so the original macro is deleted first and
        ' the cleaned temp file takes its name.
        If File.Exists(OFile) Then
            If File.Exists(MacroTNL) Then
                File.Delete(MacroTNL)
            End If

            File.Move(OFile, MacroTNL)
        End If
    End Sub
#End Region
End Class
