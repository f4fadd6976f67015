' Rebuilds the macro language help pages in Settings.DirHelp from the Methods and Requests tables
' of TNL.mdb in Settings.DirSupport, read through the Jet OLE DB provider. The driver deletes each
' target file and writes a banner page. It then appends a Methods section and a Requests section
' to the commands page, and writes an index page whose links point at anchors in the commands
' page. Index links and command anchors are built from the same uppercased, character-stripped
' category text, so both writers must keep that transformation identical. Option Compare Text
' makes the string comparisons here case-insensitive.
Option Compare Text
Option Explicit On
Option Strict On

Namespace GeoVIS

Module MacroReference


    ''' <summary>
    ''' Returns True once all three pages are written; the helpers' Boolean results are not checked,
    ''' so a missing database still yields True. The default sizes 2 and 1 give a section title of
    ''' size 3, category and command headings of size 2, and body text of size 1.
    ''' </summary>
    Public Function MacroReferenceMakeFromTxt(Optional ByVal BaseFontSizeTitolo As Long = 2, Optional ByVal BaseFontSizeTesto As Long = 1) As Boolean
        Dim FileName As Object
        MacroReferenceMakeFromTxt = False
        Cursor.Current = Cursors.WaitCursor

        FileName = Settings.DirHelp & "MacroBanner.htm"
        If System.IO.File.Exists(CStr(FileName)) Then
            System.IO.File.Delete(CStr(FileName))
        End If
        HelpWrite_MR_Banner(CStr(FileName))

        ' The command and index writers open their files in append mode, so without this delete
        ' each run would add a second copy after the old content.
        FileName = Settings.DirHelp & "MacroCommands.htm"
        If System.IO.File.Exists(CStr(FileName)) Then
            System.IO.File.Delete(CStr(FileName))
        End If
        ' Both calls append to the same file, so the Methods section always comes before Requests;
        ' each call opens and closes its own writer, which lets the second reopen the file.
        HelpWrite_MR_Commands(CStr(FileName), BaseFontSizeTitolo, BaseFontSizeTesto, "Methods")
        HelpWrite_MR_Commands(CStr(FileName), BaseFontSizeTitolo, BaseFontSizeTesto, "Requests")

        FileName = Settings.DirHelp & "MacroIndex.htm"
        If System.IO.File.Exists(CStr(FileName)) Then
            System.IO.File.Delete(CStr(FileName))
        End If
        HelpWrite_MR_Index(CStr(FileName))

        Cursor.Current = Cursors.Default

        MsgBox("Se cambiano i METHODS o le REQUESTS ricordati di:" & vbCr & _
               "- rigenerare i files HTML (lo hai appena fatto)" & vbCr & _
               "- controllare il risultato" & vbCr & _
               "- stampare in PDF attivando il frame della descrizione dei comandi" & vbCr & _
               "- aggiungere la copertina al PDF" & vbCr & vbCr & _
               "Se cambia la versione ricordati anche di:" & vbCr & _
               "- aggiornare la bitmap ...Help\ALVIRIA MadCat\ALVIRIA MadCatshadow.gif (c'è il .psp)")
        ' MacroReference.htm is not produced here and is shown only if it already exists. Its path
        ' reaches the dialog through the browser control's Tag before the modal ShowDialog over
        ' MainForm.
        If System.IO.File.Exists(Settings.DirHelp & "MacroReference.htm") Then
            genShowHtml.WebBrowserHtml.Tag = Settings.DirHelp & "%%HELP%%MacroReference.htm"
            genShowHtml.ShowDialog(MainForm)
        End If

        MacroReferenceMakeFromTxt = True
    End Function

    ''' <summary>
    ''' Writes one line per category for each table, giving the name, its row count and a link into
    ''' MacroCommands.htm opened in the frame named textdoc. The writer exists before the database
    ''' check, so a missing TNL.mdb leaves an empty file and returns False.
    ''' </summary>
    Friend Function HelpWrite_MR_Index(ByVal HelpFIle As String) As Boolean
        Dim SR As New System.IO.StreamWriter(CStr(HelpFIle), True)
        Dim Conn_OleDB As System.Data.OleDb.OleDbConnection
        Dim NomeDBGeoWeb As String
        Dim Comando_OleDB As System.Data.OleDb.OleDbCommand
        Dim MtrIndice As System.Data.OleDb.OleDbDataReader
        Dim Cmd As String

        HelpWrite_MR_Index = False

        NomeDBGeoWeb = Settings.DirSupport & "TNL.mdb"
        If Not System.IO.File.Exists(NomeDBGeoWeb) Then
            SR.Close()
            Exit Function
        End If

        Dim PrevCat As String = String.Empty

        Dim ConnString As String = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                    "Data Source=" & NomeDBGeoWeb
        Conn_OleDB = New System.Data.OleDb.OleDbConnection(ConnString)
        If Conn_OleDB.State = ConnectionState.Closed Then Conn_OleDB.Open()

        SR.WriteLine("<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">")
        SR.WriteLine("<html>")

        SR.WriteLine("<head>")
        SR.WriteLine("<title>Macro Reference Index</title>")
        SR.WriteLine("</head>")
        SR.WriteLine("")
        SR.WriteLine("<body alink=""Black"" vlink=""Black"" link=""Black"">")
        SR.WriteLine("<a name=""Methods""></a>")
        SR.WriteLine("<font face=""Verdana"" color=""#ff6600"" size = ""1""><b>METHODS</b><br></font>")

        ' Grouping by Category and counting Func gives one alphabetical row per category. For
        ' example, three Methods rows in category Draw produce the line Draw (3), linking to
        ' MethodsCategory_DRAW.
        Cmd = "SELECT DISTINCT Category, Count(Func) AS NumFunc FROM Methods GROUP BY Category ORDER BY Category"
        Comando_OleDB = New System.Data.OleDb.OleDbCommand(Cmd, Conn_OleDB)
        MtrIndice = Comando_OleDB.ExecuteReader()

        Dim TmpCat As String, TmpNumFunc As String
        Dim TmpStrArray() As String

        While MtrIndice.Read
            TmpCat = CStr(MtrIndice.Item("Category"))
            TmpNumFunc = CStr(MtrIndice.Item("NumFunc"))
            SR.WriteLine("")
            SR.WriteLine("<font face=""Arial"" size = ""1""><img src=""null.gif"">")
            ReDim TmpStrArray(6)            '0 based, quindi sono 7
            TmpStrArray(0) = "<a href=""MacroCommands.htm#MethodsCategory_"
            ' This chain must match the one applied to Categoria before its anchor is written: &
            ' is dropped, © becomes (C) and angle brackets are escaped, then the text is
            ' uppercased. So Lines & Arcs links to MethodsCategory_LINES  ARCS, with two spaces.
            TmpStrArray(1) = UCase$(Replace(Replace(Replace(Replace(TmpCat, "&", ""), "©", "(C)"), "<", "&lt;"), ">", "&gt;"))
            TmpStrArray(2) = """ target=""textdoc"">"
            TmpStrArray(3) = TmpCat
            TmpStrArray(4) = " ("
            TmpStrArray(5) = TmpNumFunc
            TmpStrArray(6) = ")</a><br>"
            SR.WriteLine(String.Concat(TmpStrArray))
            SR.WriteLine("</font>")
        End While

        SR.WriteLine("")
        SR.WriteLine("<body alink=""Black"" vlink=""Black"" link=""Black"">")
        SR.WriteLine("<a name=""Requests""></a>")
        SR.WriteLine("<font face=""Verdana"" color=""#ff6600"" size = ""1""><b>REQUESTS</b><br></font>")

        ' The first reader is closed before the second command runs on the same connection, so
        ' only one reader is open on it at a time.
        MtrIndice.Close()
        Cmd = "SELECT DISTINCT Category, Count(Func) AS NumFunc FROM Requests GROUP BY Category ORDER BY Category"
        Comando_OleDB = New System.Data.OleDb.OleDbCommand(Cmd, Conn_OleDB)
        MtrIndice = Comando_OleDB.ExecuteReader()

        While MtrIndice.Read
            TmpCat = CStr(MtrIndice.Item("Category"))
            TmpNumFunc = CStr(MtrIndice.Item("NumFunc"))
            SR.WriteLine("")
            SR.WriteLine("<font face=""Arial"" size = ""1""><img src=""null.gif"">")
            ReDim TmpStrArray(6)            '0 based, quindi sono 7
            TmpStrArray(0) = "<a href=""MacroCommands.htm#RequestsCategory_"
            TmpStrArray(1) = UCase$(Replace(Replace(Replace(Replace(TmpCat, "&", ""), "©", "(C)"), "<", "&lt;"), ">", "&gt;"))
            TmpStrArray(2) = """ target=""textdoc"">"
            TmpStrArray(3) = TmpCat
            TmpStrArray(4) = " ("
            TmpStrArray(5) = TmpNumFunc
            TmpStrArray(6) = ")</a><br>"
            SR.WriteLine(String.Concat(TmpStrArray))
            SR.WriteLine("</font>")
        End While

        MtrIndice.Close()
        Conn_OleDB.Close()

        SR.Close()

        HelpWrite_MR_Index = True
    End Function

    ''' <summary>
    ''' Writes a fixed banner page one line at a time. The date text comes from an InputBox
    ''' prefilled with the current year, day and English month name, in that order. Cancelling the
    ''' box gives an empty string, which leaves only the version, built as Major.Minor.Revision
    ''' without the build number.
    ''' </summary>
    Friend Sub HelpWrite_MR_Banner(ByVal HelpFile As String)
        HelpWriteFromString(HelpFile, "<html>")
        HelpWriteFromString(HelpFile, "<head>")
        HelpWriteFromString(HelpFile, "<title>GeoVIS Tools - Macro Reference Banner</title>")
        HelpWriteFromString(HelpFile, "</head>")
        HelpWriteFromString(HelpFile, "<body> <!-- <body bgcolor='#003366'> -->")
        HelpWriteFromString(HelpFile, "  <center>")
        HelpWriteFromString(HelpFile, "    <font face='Verdana' size='4' color='#ff6600'>")
        HelpWriteFromString(HelpFile, "      <b>MaD-CAT (ALVIRIA/FRA Tools)</b><br>")
        HelpWriteFromString(HelpFile, "    </font>")
        HelpWriteFromString(HelpFile, "    <font face='Verdana' size='5' color='#333333'> <!-- <font face='Verdana' size='5' color='#FFFFFF'> -->")
        HelpWriteFromString(HelpFile, "      <b>Macro Reference</b><br>")
        HelpWriteFromString(HelpFile, "    </font>")
        HelpWriteFromString(HelpFile, "    <font face='Verdana' size='2' color='#000000'> <!-- <font face='Verdana' size='2' color='#FFFFFF'> -->")
        ' A fixed en-US culture keeps the month name English whatever the machine's regional
        ' settings.
        Dim MyCulture As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("en-US")
        Dim StrDate As String = CStr(DateAndTime.Year(Now)) & ", " & CStr(DateAndTime.Day(Now)) & " " & MyCulture.DateTimeFormat.GetMonthName(DateAndTime.Month(Now))
        HelpWriteFromString(HelpFile, "      Methods and requests to write macro (" & InputBox("Data del documento", , StrDate) & ", version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & ")")
        HelpWriteFromString(HelpFile, "    </font>")
        HelpWriteFromString(HelpFile, "  </center>")
        HelpWriteFromString(HelpFile, "</body>")
        HelpWriteFromString(HelpFile, "</html>")
    End Sub

    ''' <summary>
    ''' Appends one section to the commands page: a heading table anchored with the Tipo name, then
    ''' every row of the table named Tipo. Tipo also picks the command column, Method for Methods
    ''' and Request for anything else. Finally closes the reader, connection and writer even when a
    ''' read throws or the early Exit Function runs; on the normal path they are closed there a
    ''' second time.
    ''' </summary>
    Friend Function HelpWrite_MR_Commands(ByVal HelpFile As String, ByVal BaseFontSizeTitolo As Long, ByVal BaseFontSizeTesto As Long, ByVal Tipo As String) As Boolean
        Dim SR As New System.IO.StreamWriter(CStr(HelpFile), True)
        Dim Conn_OleDB As System.Data.OleDb.OleDbConnection = Nothing
        Dim NomeDBGeoWeb As String
        Dim Comando_OleDB As System.Data.OleDb.OleDbCommand
        Dim MtrFunz As System.Data.OleDb.OleDbDataReader = Nothing
        Dim Cmd As String

        HelpWrite_MR_Commands = False
        Try

        SR.WriteLine("")
        SR.WriteLine("&nbsp;<br>")
        SR.WriteLine("")
        SR.WriteLine("<TABLE WIDTH=""100%"" border=""1"" cellspacing=""0"" style=""border-color: #000000;background-color: #eeeeee"">")
        SR.WriteLine("  <TR>")
        SR.WriteLine("    <TD VALIGN=""middle"">")
        SR.WriteLine("      <a name=""" & Tipo & """>")
        SR.WriteLine("        <font face=""Verdana"" color=""#333333"" size = """ & CStr(BaseFontSizeTitolo + 1) & """>")
        SR.WriteLine("          <b>MACRO LANGUAGE - " & UCase$(Tipo) & "</b><br>")
        SR.WriteLine("        </font>")
        SR.WriteLine("        <font face=""Verdana"" color=""#000000"" size = """ & CStr(BaseFontSizeTesto) & """>")
        SR.WriteLine("          &nbsp;<br>")
        SR.WriteLine("          This section lists all macro statements to be used into Macro Editor.")
        SR.WriteLine("        </font>")
        SR.WriteLine("      </a>")
        SR.WriteLine("    </TD>")
        SR.WriteLine("  </TR>")
        SR.WriteLine("</TABLE>")
        SR.WriteLine("")
        SR.WriteLine("&nbsp;<br>")
        SR.WriteLine("")

        ' The section header is already written by now, so a missing database leaves a header with
        ' no entries and returns False.
        NomeDBGeoWeb = Settings.DirSupport & "TNL.mdb"
        If Not System.IO.File.Exists(NomeDBGeoWeb) Then
            SR.Close()
            Exit Function
        End If

        Dim PrevCat As String = String.Empty

        Dim ConnString As String = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                    "Data Source=" & NomeDBGeoWeb
        Conn_OleDB = New System.Data.OleDb.OleDbConnection(ConnString)
        If Conn_OleDB.State = ConnectionState.Closed Then Conn_OleDB.Open()

        ' Removing ] keeps Tipo from closing the bracketed table name early. Sorting by Category
        ' first lets the loop detect category changes by comparing each row only with the one
        ' before it.
        Cmd = "select * from [" & Replace(Tipo, "]", "") & "] order by Category, Func"
        Comando_OleDB = New System.Data.OleDb.OleDbCommand(Cmd, Conn_OleDB)
        MtrFunz = Comando_OleDB.ExecuteReader()

        While MtrFunz.Read
            Dim Categoria As String
            Dim Funzione As String
            Dim Comando As String
            Dim Descrizione As String

            ' CStr on a DBNull field throws, so a null Category, Func, command or Desc_Eng value
            ' aborts the section after Finally releases the resources.
            Categoria = CStr(MtrFunz.Item("Category"))
            Funzione = CStr(MtrFunz.Item("Func"))
            If Tipo = "Methods" Then
                Comando = CStr(MtrFunz.Item("Method"))
            Else
                Comando = CStr(MtrFunz.Item("Request"))
            End If
            Descrizione = CStr(MtrFunz.Item("Desc_Eng"))

            'Per evitare la trasformazione automatica di '&' indotta da ML
            Categoria = Replace(Replace(Replace(Replace(Categoria, "&", ""), "©", "(C)"), "<", "&lt;"), ">", "&gt;")
            Funzione = Replace(Replace(Replace(Replace(Funzione, "&", ""), "©", "(C)"), "<", "&lt;"), ">", "&gt;")
            Comando = Replace(Replace(Replace(Replace(Comando, "&", ""), "©", "(C)"), "<", "&lt;"), ">", "&gt;")
            Descrizione = Replace(Replace(Replace(Replace(Descrizione, "&", ""), "©", "(C)"), "<", "&lt;"), ">", "&gt;")

            ' PrevCat starts empty, so the first row opens a heading. After that a heading appears
            ' only when the sanitized category changes, so rows Draw/Line, Draw/Point and
            ' Edit/Move yield two headings.
            If Categoria <> PrevCat Then
                SR.WriteLine("")
                SR.WriteLine("&nbsp;<br>&nbsp;<br>")
                SR.WriteLine("")
                ' The index page links target this anchor, so its form must stay in step with the
                ' index's href.
                SR.WriteLine("<a name=""" & Tipo & "Category_" & UCase$(Categoria) & """>")
                SR.WriteLine("<font face=""Verdana"" color=""#333333"" size = """ & CStr(BaseFontSizeTitolo) & """>")
                SR.WriteLine("  <b>Category : " & UCase$(Categoria) & "</b>")
                SR.WriteLine("</font>")
                PrevCat = Categoria
            End If
            SR.WriteLine("")
            SR.WriteLine("<br>&nbsp;<br>")
            SR.WriteLine("<TABLE>")
            SR.WriteLine("  <TR>")
            SR.WriteLine("    <TD>")
            ' Each command gets its own anchor, such as Methods_ZOOM for a Func of Zoom.
            SR.WriteLine("      <a name=""" & Tipo & "_" & UCase$(Funzione) & """>")
            SR.WriteLine("        <font face=""Verdana"" color=""#ff6600"" size = """ & CStr(BaseFontSizeTitolo) & """>")
            SR.WriteLine("          <b>" & Comando & ":</b><br>")
            SR.WriteLine("        </font>")
            SR.WriteLine("      </a>")
            SR.WriteLine("    </TD>")
            SR.WriteLine("  </TR>")
            SR.WriteLine("</TABLE>")
            SR.WriteLine("")
            SR.WriteLine("<font face=""Arial"" color=""#333333"" size = """ & CStr(BaseFontSizeTesto) & """>")
            SR.WriteLine(Descrizione & "<br>")

        End While

        MtrFunz.Close()
        Conn_OleDB.Close()

        SR.Close()

        HelpWrite_MR_Commands = True
        Finally
            If MtrFunz IsNot Nothing Then MtrFunz.Close()
            If Conn_OleDB IsNot Nothing Then Conn_OleDB.Close()
            SR.Close()
        End Try
    End Function

End Module

End Namespace
