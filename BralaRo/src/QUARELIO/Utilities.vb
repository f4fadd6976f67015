Imports BralaRo
Imports VB = Microsoft.VisualBasic

Namespace Global.QUARELIO
Friend Module Utilities

    ' Ritornano double o float ARROTONDATI
    Public Function CoordinateRound(ByVal aCoord As Double, Optional ByVal NumDec As Integer = -1) As Double
        ' A negative NumDec picks precision by magnitude: 12.3456789 keeps 6 decimals (12.345679),
        ' 4512345.67 keeps none (4512346); Math.Round's default rounds halves to even.
        If NumDec < 0 Then
            If Math.Abs(aCoord) < 1000 Then
                NumDec = 6
            Else
                NumDec = 0
            End If
        End If
        Return ToDouble(aCoord, NumDec)
    End Function

    Public Function CoordinateRound(ByVal aCoord As Long, Optional ByVal NumDec As Integer = -1) As Double
        ' NumDec passes through unchanged, so with the default -1 nothing is rounded here and the
        ' Double overload then applies the magnitude rule.
        Dim strCoordinate As Double = ToDouble(aCoord, NumDec)
        Return CoordinateRound(strCoordinate, NumDec)
    End Function

    Public Function CoordinateRound(ByVal aCoord As String, Optional ByVal NumDec As Integer = -1) As Double
        Dim strCoordinate As Double = ToDouble(aCoord, NumDec)
        Return CoordinateRound(strCoordinate, NumDec)
    End Function

    Public Function ExtentsRound(ByVal strExtents As String, Optional ByVal aSep As String = " ", Optional ByVal NumDec As Integer = -1) As String
        strExtents = StringTrim(strExtents, False)
        ' Four parts are required after StringTrim has collapsed repeated spaces; anything else
        ' comes back with spaces collapsed but unrounded.
        Dim aExt() As String = VB.Split(strExtents, aSep)
        If aExt.Length <> 4 Then Return strExtents
        ' Each corner uses the magnitude-based default precision, and the parts are rejoined with
        ' a single space whatever aSep was.
        strExtents = CoordinateRound(aExt(0)) & " " & CoordinateRound(aExt(1)) & " " & CoordinateRound(aExt(2)) & " " & CoordinateRound(aExt(3))
        Return strExtents
    End Function

    ' Ritorna double
    Public Function ToDouble(ByVal aStr As String, Optional ByVal NumDec As Integer = -1) As Double
        Dim Valore32 As Double
        Dim ValInt32 As Double
        Dim ValDec32 As Double
        Dim strSep As String
        ' An exponent form such as 1,5E3 goes whole to Val after commas become dots, because Val
        ' reads only a dot as decimal point; it gives 1500.
        If InStr(UCase(aStr), "E") > 0 Then
            ValInt32 = VB.Val(Replace(aStr, ",", "."))
            ValDec32 = 0
        ElseIf InStr(aStr, ",") > 0 Then
            ValInt32 = VB.Val(StringBefore(aStr, ","))
            ' The fraction is the digits after the separator scaled by their count: "12,345" gives
            ' 12 + 345/10^3 = 12.345.
            strSep = "," : ValDec32 = VB.Val(StringAfter(aStr, strSep)) / 10 ^ (StringAfter(aStr, strSep).Length)
        ElseIf InStr(aStr, ".") > 0 Then
            ValInt32 = VB.Val(StringBefore(aStr, "."))
            strSep = "." : ValDec32 = VB.Val(StringAfter(aStr, strSep)) / 10 ^ (StringAfter(aStr, strSep).Length)
        Else
            ValInt32 = VB.Val(aStr)
            ValDec32 = 0
        End If
        ' La parte decimale segue il segno del numero
        If ValDec32 <> 0 AndAlso Trim(aStr).StartsWith("-") Then ValDec32 = -ValDec32

        Valore32 = ValInt32 + ValDec32

        If NumDec >= 0 Then
            Valore32 = Math.Round(Valore32, NumDec)
        End If
        Return Valore32
    End Function

    Public Function ToDouble(ByVal aLong As Long, Optional ByVal NumDec As Integer = -1) As Double
        Return ToDouble(CStr(aLong), NumDec)
    End Function
    Public Function ToDouble(ByVal aDouble As Double, Optional ByVal NumDec As Integer = -1) As Double
        ' CStr follows the current culture, so the text may carry a comma or a dot as decimal
        ' separator; both branches above parse it.
        Return ToDouble(CStr(aDouble), NumDec)
    End Function

    Public Function ToSingle(ByVal aStr As String, Optional ByVal NumDec As Integer = -1) As Single
        ' Rounding happens in Double before narrowing to Single, which can drop further digits.
        Return CSng(ToDouble(aStr, NumDec))
    End Function
    Public Function ToSingle(ByVal aLong As Long, Optional ByVal NumDec As Integer = -1) As Single
        Return CSng(ToDouble(CStr(aLong), NumDec))
    End Function
    Public Function ToSingle(ByVal aDouble As Double, Optional ByVal NumDec As Integer = -1) As Single
        Return CSng(ToDouble(CStr(aDouble), NumDec))
    End Function

    ' Ritorna long
    Public Function ToLong(ByVal aStr As String) As Long
        Return CLng(ToDouble(aStr, 0))
    End Function
    Public Function ToLong(ByVal aSingle As Single) As Long
        Return CLng(ToDouble(CDbl(aSingle), 0))
    End Function
    Public Function ToLong(ByVal aDouble As Double) As Long
        Return CLng(ToDouble(aDouble, 0))
    End Function


    Public Function StringBefore(ByVal aStr As String, ByVal aSep As String, Optional ByVal RightToLeft As Boolean = False) As String
        ' Ritorna la parte precedente alla prima occorrenza di aSep in aStr
        Dim aPos As Long
        If RightToLeft Then
            ' Both strings are lower-cased so the match ignores case; RightToLeft finds the last
            ' occurrence, so ("a,b,c", ",", True) gives "a,b".
            aPos = InStrRev(LCase(aStr), LCase(aSep))
        Else
            aPos = InStr(LCase(aStr), LCase(aSep))
        End If
        If aPos > 0 Then
            Return Trim(Left(aStr, CInt(aPos - 1)))
        Else
            ' An absent separator returns the whole trimmed input here and in StringAfter, so
            ' callers cannot tell it from a real split.
            Return Trim(aStr)
        End If
    End Function

    Public Function StringAfter(ByRef aStr As String, ByRef aSep As String, Optional ByVal RightToLeft As Boolean = False) As String
        Dim aPos As Long
        If RightToLeft Then
            aPos = InStrRev(LCase(aStr), LCase(aSep))
        Else
            aPos = InStr(LCase(aStr), LCase(aSep))
        End If
        If aPos > 0 Then
            ' Mid starts just past the separator, so a multi-character separator is skipped whole
            ' before trimming.
            Return Trim(Mid(aStr, CInt(aPos + Len(aSep))))
        Else
            Return Trim(aStr)
        End If
    End Function

    Public Function StringTrim(ByVal aString As String, Optional ByVal OnlyStartEndBlank As Boolean = False) As String
        Dim strString As String = Trim(aString)
        If OnlyStartEndBlank = True Then Return strString
        ' Each Replace is one pass from ten spaces down to two, shrinking longer runs: eleven
        ' spaces become two at this step and one at the final pass; tabs are untouched.
        strString = Replace(strString, "          ", " ")
        strString = Replace(strString, "         ", " ")
        strString = Replace(strString, "        ", " ")
        strString = Replace(strString, "       ", " ")
        strString = Replace(strString, "      ", " ")
        strString = Replace(strString, "     ", " ")
        strString = Replace(strString, "    ", " ")
        strString = Replace(strString, "   ", " ")
        strString = Replace(strString, "  ", " ")
        strString = Replace(strString, "  ", " ")
        Return strString
    End Function


    ' -----------------------------------------------------------------------------------
    ' Functions with Files and folders IO
    ' -----------------------------------------------------------------------------------
    Public Function FileExists(ByRef PathCompletoFile As String) As Boolean
        Return IO.File.Exists(PathCompletoFile)
    End Function

    Public Function FileParentFolder(ByRef aFullPath As String) As String
        Return IO.Path.GetDirectoryName(aFullPath)
    End Function

    Public Function FileBaseName(ByRef aFullPath As String, Optional ByRef FlagNoExtension As Boolean = False) As String
        If FlagNoExtension = True Then
            Return IO.Path.GetFileNameWithoutExtension(aFullPath)
        Else
            Return IO.Path.GetFileName(aFullPath)
        End If
    End Function

    Public Function FileDelete(ByVal aFullPath As String) As Boolean
        ' True means the file is gone, whether absent before or removed now; an exception from
        ' File.Delete is not caught here.
        If IO.File.Exists(aFullPath) = False Then Return True
        IO.File.Delete(aFullPath)
        If IO.File.Exists(aFullPath) = False Then Return True
        Return False
    End Function

    Public Function GetTempFileName(Optional ByVal FolderPathName As String = "", Optional ByVal Extension As String = "tmp") As String
        Dim TempFileName As String = "", TempFileFullPath As String, TempFile As Integer
        If FolderPathName = "" Then FolderPathName = System.IO.Path.GetTempPath
        ' Only a name that does not yet exist is returned; no file is created.
        TempFileFullPath = FolderPathName & "\" & System.IO.Path.GetRandomFileName() & "." & Extension
        TempFile = 0
        Do While (IO.File.Exists(TempFileFullPath))
            ' After 51 regenerated names all exist, an empty string is returned, which callers
            ' must check.
            If TempFile > 50 Then Return TempFileName
            TempFileFullPath = FolderPathName & "\" & System.IO.Path.GetRandomFileName() & "." & Extension
            TempFile = TempFile + 1
        Loop
        TempFileName = TempFileFullPath
        Return TempFileName
    End Function

    Public Function DirNumeroFile(ByRef DirCheck As String) As Long
        ' Counts only files directly in the folder, not in subfolders.
        Return My.Computer.FileSystem.GetDirectoryInfo(DirCheck).GetFiles.Length
    End Function

    Public Function DirMake(ByVal PathCompletoDir As String) As Short
        ' ritorna 0 = OK, diversamente ERRORE
        ' Invece di fare "prova - errore" verifico prima se esiste il direttorio padre:
        ' se non lo esiste provo prima a creare quello.
        DirMake = -1
        ' A missing parent is created first by recursion, so a chain of missing folders is built
        ' from the top down; -1 from any level stops the chain.
        If My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(PathCompletoDir)) = True Then
            ' provo subito a creare la directory
        Else
            ' verifico se esiste il padre o se riesco a crearlo
            If DirMake(My.Computer.FileSystem.GetParentPath(PathCompletoDir)) = -1 Then Exit Function
        End If
        My.Computer.FileSystem.CreateDirectory(PathCompletoDir)
        ' 0 is set only if the folder exists after the attempt; otherwise the initial -1 is
        ' returned.
        If My.Computer.FileSystem.DirectoryExists(PathCompletoDir) = True Then DirMake = 0
    End Function

    Public Function GetFolderWritePermission(ByVal FolderPathName As String) As Boolean
        Dim TempFile As String
        Dim NumFreeFile As Integer
        Dim ReturnWritePermission As Boolean = False
        ' Exit Function returns the still-default False for a missing folder.
        If My.Computer.FileSystem.DirectoryExists(FolderPathName) = False Then Exit Function
        TempFile = GetTempFileName(FolderPathName)
        ' FreeFile gives an unused legacy file number; any failure while opening or writing the
        ' probe file is caught and reported as no permission.
        NumFreeFile = FreeFile()
        Try
            FileOpen(NumFreeFile, TempFile, OpenMode.Output)
            PrintLine(NumFreeFile, "Test")    ' Vbcrlf, ecc..
            FileClose(NumFreeFile)    ' (ReturnWritePermission è ancora False)
        Catch ex As Exception
            FileClose(NumFreeFile)
            Return False
        End Try
        ' The probe file is deleted once confirmed, leaving the folder as found.
        If IO.File.Exists(TempFile) Then
            ReturnWritePermission = True
            IO.File.Delete(TempFile)
        End If
        Return ReturnWritePermission
    End Function

    Public Function Max(ByRef Valore1 As Object, ByRef Valore2 As Object) As Object
        Max = Valore1
        ' Object operands compare late-bound at run time; on a tie Valore1 is returned.
        If Valore2 > Valore1 Then Max = Valore2
    End Function

    Public Function Min(ByRef Valore1 As Object, ByRef Valore2 As Object) As Object
        Min = Valore1
        If Valore2 < Valore1 Then Min = Valore2
    End Function

    Public Function InIDE() As Boolean
        On Error Resume Next
        InIDE = False
        If Err.Number <> 0 Then InIDE = True
        On Error GoTo 0
    End Function

    Public Sub Wait(ByVal MilliSeconds As Integer)
        Dim start As Date
        Dim finish As Date
        start = VB.Now
        finish = start.AddMilliseconds(MilliSeconds)
        ' The loop spins on the calling thread without sleeping until Now passes the target; zero
        ' or negative MilliSeconds returns after one check.
        Do
        Loop While VB.Now < finish
    End Sub

End Module
End Namespace
