' Produces a report file by expanding a text template: RC_FillReport reads the template from the
' support folder line by line and asks RC_FillReportAnalyze which marker each line carries. Marked
' lines are gathered into one buffer per top-level line or block. Conditional blocks are kept or
' dropped by the number of entries in YearsList. Loop blocks are filled through
' RC_FillReportProcess once per entry of ClassStatList or YearsList, and other buffers are filled
' once. The result is written into the project folder under the template's own name, and a fixed
' set of GIF images is copied there beside it when absent.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO

Namespace GeoVIS
Partial Module ReportChanges

	''' <summary>Genera un report secondo il template.</summary>
	Public Function RC_FillReport(ByVal NameTemplate As String) As String

		Dim Riga As String = String.Empty
		Dim RigaOut As String
		Dim StatClass As ClassStatistics = Nothing
		Dim YearSet As YearSettings = Nothing
		Dim FileOut As String = String.Empty
		Dim TextBuffer As String
		Dim FileWrite As StreamWriter
		Dim FileRead As StreamReader = Nothing
		' Per-line flags that tell the write stage below which expansion the gathered buffer
		' needs; they are cleared at the start of every iteration and at most one is set in a
		' pass.
		Dim Loopclass As Boolean
		Dim LoopYears As Boolean
		Dim Loopspecial As Boolean
		Dim LoopMatConf As Boolean

		' The output reuses the template name, so a template read from DirSupport\X is written to
		' ProjectFolder\X; an existing file is deleted first so the writer starts from nothing.
		FileOut = Settings.ProjectFolder & "\" & NameTemplate
		If File.Exists(FileOut) Then File.Delete(FileOut)

		FileWrite = New StreamWriter(FileOut)
		' From here on any exception, including a failed image copy, reaches the handler below,
		' which closes the streams and deletes the partial report.
		Try

		'verifica che siano presenti le immagini
		If Not File.Exists(Settings.ProjectFolder & "\ArrowDown.gif") Then
			' Each image is copied from the support folder only when the project folder lacks it;
			' if both lack it, a message is shown and the report is still produced.
			If File.Exists(Settings.DirSupport & "\ArrowDown.gif") Then
				File.Copy(Settings.DirSupport & "\ArrowDown.gif", Settings.ProjectFolder & "\ArrowDown.gif")
			Else
				MsgBox(My.Resources.ErrorSetupProblems)
			End If
		End If

		If Not File.Exists(Settings.ProjectFolder & "\ArrowRight.gif") Then
			If File.Exists(Settings.DirSupport & "\ArrowRight.gif") Then
				File.Copy(Settings.DirSupport & "\ArrowRight.gif", Settings.ProjectFolder & "\ArrowRight.gif")
			Else
				MsgBox(My.Resources.ErrorSetupProblems)
			End If
		End If

		If Not File.Exists(Settings.ProjectFolder & "\ArrowDel.gif") Then
			If File.Exists(Settings.DirSupport & "\ArrowDel.gif") Then
				File.Copy(Settings.DirSupport & "\ArrowDel.gif", Settings.ProjectFolder & "\ArrowDel.gif")
			Else
				MsgBox(My.Resources.ErrorSetupProblems)
			End If
		End If

		If Not File.Exists(Settings.ProjectFolder & "\ArrowAdd.gif") Then
			If File.Exists(Settings.DirSupport & "\ArrowAdd.gif") Then
				File.Copy(Settings.DirSupport & "\ArrowAdd.gif", Settings.ProjectFolder & "\ArrowAdd.gif")
			Else
				MsgBox(My.Resources.ErrorSetupProblems)
			End If
		End If

		If Not File.Exists(Settings.ProjectFolder & "\ArrowEqual.gif") Then
			If File.Exists(Settings.DirSupport & "\ArrowEqual.gif") Then
				File.Copy(Settings.DirSupport & "\ArrowEqual.gif", Settings.ProjectFolder & "\ArrowEqual.gif")
			Else
				MsgBox(My.Resources.ErrorSetupProblems)
			End If
		End If

		If Not File.Exists(Settings.ProjectFolder & "\AreaNew.gif") Then
			If File.Exists(Settings.DirSupport & "\AreaNew.gif") Then
				File.Copy(Settings.DirSupport & "\AreaNew.gif", Settings.ProjectFolder & "\AreaNew.gif")
			Else
				MsgBox(My.Resources.ErrorSetupProblems)
			End If
		End If

		If Not File.Exists(Settings.ProjectFolder & "\AreaLost.gif") Then
			If File.Exists(Settings.DirSupport & "\AreaLost.gif") Then
				File.Copy(Settings.DirSupport & "\AreaLost.gif", Settings.ProjectFolder & "\AreaLost.gif")
			Else
				MsgBox(My.Resources.ErrorSetupProblems)
			End If
		End If

		If Not File.Exists(Settings.ProjectFolder & "\AreaVariable.gif") Then
			If File.Exists(Settings.DirSupport & "\AreaVariable.gif") Then
				File.Copy(Settings.DirSupport & "\AreaVariable.gif", Settings.ProjectFolder & "\AreaVariable.gif")
			Else
				MsgBox(My.Resources.ErrorSetupProblems)
			End If
		End If

		' The template is read from the support folder. The output file is already open, and it
		' is closed and removed again if this line throws.
		FileRead = New StreamReader(Settings.DirSupport & "\" & NameTemplate)
		' Each pass consumes one top-level line, or a whole block from its Begin marker through
		' its End marker, so marker lines themselves never reach the output.
		Do Until FileRead.EndOfStream
			Riga = FileRead.ReadLine

			Loopclass = False
			LoopYears = False
			LoopMatConf = False
			Loopspecial = False
			Select Case RC_FillReportAnalyze(Riga)
				Case ReportToken.Normal
					' A plain line is copied unchanged; a blank template line leaves RigaOut empty
					' and is skipped by the check below, so blank lines are dropped from the
					' report.
					RigaOut = Riga
				Case ReportToken.LoopMatConfBegin
					' The lines up to LoopMatConfEnd are gathered into RigaOut, each prefixed by
					' vbCr, so the buffer starts with a vbCr; nested IfMatConfYearsN blocks are
					' gathered into TextBuffer and appended only when YearsList has at least N
					' entries.
					Riga = FileRead.ReadLine
					RigaOut = String.Empty
					While RC_FillReportAnalyze(Riga) <> ReportToken.LoopMatConfEnd
						Select Case RC_FillReportAnalyze(Riga)
							Case ReportToken.IfMatConfYears2Begin
								TextBuffer = String.Empty
								Riga = FileRead.ReadLine()
								While RC_FillReportAnalyze(Riga) <> ReportToken.IfMatConfYears2End
									TextBuffer = TextBuffer & vbCr & Riga
									Riga = FileRead.ReadLine
								End While
								' With three years, for example, the Years2 and Years3 blocks are
								' appended and the Years4 block is dropped, its lines already
								' consumed from the reader.
								If YearsList.Count >= 2 Then
									RigaOut = RigaOut & TextBuffer
								End If
							Case ReportToken.IfMatConfYears3Begin
								TextBuffer = String.Empty
								Riga = FileRead.ReadLine()
								While RC_FillReportAnalyze(Riga) <> ReportToken.IfMatConfYears3End
									TextBuffer = TextBuffer & vbCr & Riga
									Riga = FileRead.ReadLine
								End While
								If YearsList.Count >= 3 Then
									RigaOut = RigaOut & TextBuffer
								End If
							Case ReportToken.IfMatConfYears4Begin
								TextBuffer = String.Empty
								Riga = FileRead.ReadLine()
								While RC_FillReportAnalyze(Riga) <> ReportToken.IfMatConfYears4End
									TextBuffer = TextBuffer & vbCr & Riga
									Riga = FileRead.ReadLine
								End While
								If YearsList.Count >= 4 Then
									RigaOut = RigaOut & TextBuffer
								End If
							' Any other line, including a marker of another kind, is appended as
							' it stands.
							Case Else
								RigaOut = RigaOut & vbCr & Riga
						End Select
						' Steps past the current line, which after a nested block is that block's
						' End marker.
						Riga = FileRead.ReadLine
					End While
					LoopMatConf = True

				' Class loop, built like the MatConf loop: IfClassPersistent blocks are kept only
				' for more than two years, IfClassYearsN blocks for at least N years.
				Case ReportToken.LoopClassesBegin
					Riga = FileRead.ReadLine
					RigaOut = String.Empty
					While RC_FillReportAnalyze(Riga) <> ReportToken.LoopClassesEnd
						Select Case RC_FillReportAnalyze(Riga)
							Case ReportToken.IfClassPersistentBegin
								TextBuffer = String.Empty
								Riga = FileRead.ReadLine()
								While RC_FillReportAnalyze(Riga) <> ReportToken.IfClassPersistentEnd
									TextBuffer = TextBuffer & vbCr & Riga
									Riga = FileRead.ReadLine
								End While
								' Strictly greater than two: with exactly two years this block is
								' dropped while an IfClassYears2 block is kept.
								If YearsList.Count > 2 Then
									RigaOut = RigaOut & TextBuffer
								End If
							Case ReportToken.IfClassYears2Begin
								TextBuffer = String.Empty
								Riga = FileRead.ReadLine()
								While RC_FillReportAnalyze(Riga) <> ReportToken.IfClassYears2End
									TextBuffer = TextBuffer & vbCr & Riga
									Riga = FileRead.ReadLine
								End While
								If YearsList.Count >= 2 Then
									RigaOut = RigaOut & TextBuffer
								End If
							Case ReportToken.IfClassYears3Begin
								TextBuffer = String.Empty
								Riga = FileRead.ReadLine()
								While RC_FillReportAnalyze(Riga) <> ReportToken.IfClassYears3End
									TextBuffer = TextBuffer & vbCr & Riga
									Riga = FileRead.ReadLine
								End While
								If YearsList.Count >= 3 Then
									RigaOut = RigaOut & TextBuffer
								End If
							Case ReportToken.IfClassYears4Begin
								TextBuffer = String.Empty
								Riga = FileRead.ReadLine()
								While RC_FillReportAnalyze(Riga) <> ReportToken.IfClassYears4End
									TextBuffer = TextBuffer & vbCr & Riga
									Riga = FileRead.ReadLine
								End While
								If YearsList.Count >= 4 Then
									RigaOut = RigaOut & TextBuffer
								End If
							Case Else
								RigaOut = RigaOut & vbCr & Riga
						End Select
						Riga = FileRead.ReadLine
					End While
					Loopclass = True
				' The years loop has no nested conditions; every line up to LoopYearsEnd is
				' gathered as is.
				Case ReportToken.LoopYearsBegin
					Riga = FileRead.ReadLine
					RigaOut = String.Empty
					While RC_FillReportAnalyze(Riga) <> ReportToken.LoopYearsEnd
						RigaOut = RigaOut & vbCr & Riga
						Riga = FileRead.ReadLine
					End While
					LoopYears = True
				' Top-level conditional blocks: the body becomes RigaOut only when the year count
				' passes the test; otherwise RigaOut stays empty and nothing is written.
				Case ReportToken.IfPersistentBegin
					Riga = FileRead.ReadLine
					RigaOut = String.Empty
					TextBuffer = String.Empty
					While RC_FillReportAnalyze(Riga) <> ReportToken.IfPersistentEnd
						TextBuffer = TextBuffer & vbCr & Riga
						Riga = FileRead.ReadLine
					End While
					If YearsList.Count > 2 Then
						RigaOut = TextBuffer
					End If
				Case ReportToken.IfYears2Begin
					Riga = FileRead.ReadLine
					RigaOut = String.Empty
					TextBuffer = String.Empty
					While RC_FillReportAnalyze(Riga) <> ReportToken.IfYears2End
						TextBuffer = TextBuffer & vbCr & Riga
						Riga = FileRead.ReadLine
					End While
					If YearsList.Count >= 2 Then
						RigaOut = TextBuffer
					End If
				Case ReportToken.IfYears3Begin
					Riga = FileRead.ReadLine
					RigaOut = String.Empty
					TextBuffer = String.Empty
					While RC_FillReportAnalyze(Riga) <> ReportToken.IfYears3End
						TextBuffer = TextBuffer & vbCr & Riga
						Riga = FileRead.ReadLine
					End While
					If YearsList.Count >= 3 Then
						RigaOut = TextBuffer
					End If
				Case ReportToken.IfYears4Begin
					Riga = FileRead.ReadLine
					RigaOut = String.Empty
					TextBuffer = String.Empty
					While RC_FillReportAnalyze(Riga) <> ReportToken.IfYears4End
						TextBuffer = TextBuffer & vbCr & Riga
						Riga = FileRead.ReadLine
					End While
					If YearsList.Count >= 4 Then
						RigaOut = TextBuffer
					End If
				Case ReportToken.IfClassPersistentBegin
					Riga = FileRead.ReadLine
					RigaOut = String.Empty
					TextBuffer = String.Empty
					While RC_FillReportAnalyze(Riga) <> ReportToken.IfClassPersistentEnd
						TextBuffer = TextBuffer & vbCr & Riga
						Riga = FileRead.ReadLine
					End While
					If YearsList.Count > 2 Then
						RigaOut = TextBuffer
					End If
				' Reached by an End marker with no open block, or by a Begin marker handled only
				' inside loops, such as IfClassYears2Begin or IfMatConfYears2Begin; the line is
				' shown in a warning and skipped.
				Case Else
					MsgBox(My.Resources.InfoWarning & vbCr & Riga, MsgBoxStyle.Critical)
					RigaOut = String.Empty
			End Select

			' Empty buffers, from blank lines, dropped conditions or empty blocks, write nothing.
			If RigaOut <> String.Empty Then
				If Loopclass Then
					' One filled copy of the block per statistics class, in ClassStatList order,
					' each as a single WriteLine with the embedded vbCr separators kept inside it.
					For Each StatClass In ClassStatList
						Riga = RC_FillReportProcess(RigaOut, StatClass, Nothing)
						FileWrite.WriteLine(Riga)
					Next
				ElseIf LoopYears Then
					' One filled copy per year entry, with no class passed.
					For Each YearSet In YearsList
						Riga = RC_FillReportProcess(RigaOut, Nothing, YearSet)
						FileWrite.WriteLine(Riga)
					Next
				ElseIf LoopMatConf Then
					'Analizzeremo prima le classi statistiche
					Riga = RC_FillReportProcess("SPECIAL.MATCONF.HEADER" & RigaOut, Nothing, Nothing)
					FileWrite.WriteLine(Riga)
					' After the header pass, the MatConf block is filled once per statistics class
					' and then closed by a footer pass; header and footer get the same buffer with
					' a SPECIAL.MATCONF prefix in front and no class or year.
					For Each StatClass In ClassStatList
						Riga = RC_FillReportProcess(RigaOut, StatClass, Nothing)
						FileWrite.WriteLine(Riga)
					Next

					Riga = RC_FillReportProcess("SPECIAL.MATCONF.FOOTER" & RigaOut, Nothing, Nothing)
					FileWrite.WriteLine(Riga)
				Else
					' Lines and conditional blocks outside any loop are filled once with neither
					' class nor year.
					RigaOut = RC_FillReportProcess(RigaOut, Nothing, Nothing)
					FileWrite.WriteLine(RigaOut)
				End If
			End If
		Loop
		' Closing the writer flushes the report to disk before its path is returned.
		FileRead.Close()
		FileWrite.Close()
		Catch
			' FileRead is still Nothing when the failure came before the template was opened.
			If FileRead IsNot Nothing Then FileRead.Close()
			FileWrite.Close()
			' The partial report is removed and the exception rethrown, so a failed run returns no
			' path.
			If File.Exists(FileOut) Then File.Delete(FileOut)
			Throw
		End Try

		' Returns the full path of the written report.
		RC_FillReport = FileOut

	End Function

	''' <summary>
	''' Classifies a template line by the first marker it contains, found anywhere in the line and
	''' compared without regard to case; a line with no marker is Normal.
	''' </summary>
	Public Function RC_FillReportAnalyze(ByVal Riga As String) As ReportToken
		' This default is always overwritten, since every branch of the chain below, including
		' Else, assigns a value.
		RC_FillReportAnalyze = ReportToken.Processing
		' When a line holds more than one marker, the earliest test in this chain wins; the %%
		' delimiters keep, for example, %%IfYears2Begin%% from matching inside
		' %%IfClassYears2Begin%%.
		If InStr(Riga, "%%LoopYearsBegin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.LoopYearsBegin

		ElseIf InStr(Riga, "%%LoopYearsEnd%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.LoopYearsEnd

		ElseIf InStr(Riga, "%%IfPersistentBegin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfPersistentBegin

		ElseIf InStr(Riga, "%%IfPersistentEnd%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfPersistentEnd

		ElseIf InStr(Riga, "%%IfYears2Begin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfYears2Begin

		ElseIf InStr(Riga, "%%IfYears2End%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfYears2End

		ElseIf InStr(Riga, "%%IfYears3Begin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfYears3Begin

		ElseIf InStr(Riga, "%%IfYears3End%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfYears3End

		ElseIf InStr(Riga, "%%IfYears4Begin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfYears4Begin

		ElseIf InStr(Riga, "%%IfYears4End%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfYears4End

		ElseIf InStr(Riga, "%%LoopClassesBegin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.LoopClassesBegin

		ElseIf InStr(Riga, "%%LoopClassesEnd%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.LoopClassesEnd

		ElseIf InStr(Riga, "%%IfClassPersistentBegin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfClassPersistentBegin

		ElseIf InStr(Riga, "%%IfClassPersistentEnd%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfClassPersistentEnd

		ElseIf InStr(Riga, "%%IfClassYears2Begin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfClassYears2Begin

		ElseIf InStr(Riga, "%%IfClassYears2End%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfClassYears2End

		ElseIf InStr(Riga, "%%IfClassYears3Begin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfClassYears3Begin

		ElseIf InStr(Riga, "%%IfClassYears3End%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfClassYears3End

		ElseIf InStr(Riga, "%%IfClassYears4Begin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfClassYears4Begin

		ElseIf InStr(Riga, "%%IfClassYears4End%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfClassYears4End

		ElseIf InStr(Riga, "%%LoopMatConfBegin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.LoopMatConfBegin

		ElseIf InStr(Riga, "%%LoopMatConfEnd%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.LoopMatConfEnd

		ElseIf InStr(Riga, "%%IfMatConfYears2Begin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfMatConfYears2Begin

		ElseIf InStr(Riga, "%%IfMatConfYears2End%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfMatConfYears2End

		ElseIf InStr(Riga, "%%IfMatConfYears3Begin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfMatConfYears3Begin

		ElseIf InStr(Riga, "%%IfMatConfYears3End%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfMatConfYears3End

		ElseIf InStr(Riga, "%%IfMatConfYears4Begin%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfMatConfYears4Begin

		ElseIf InStr(Riga, "%%IfMatConfYears4End%%", CompareMethod.Text) > 0 Then
			RC_FillReportAnalyze = ReportToken.IfMatConfYears4End

		Else
			' A Nothing or empty line also ends here, because InStr finds no marker in it and
			' returns 0.
			RC_FillReportAnalyze = ReportToken.Normal

		End If

	End Function

End Module
End Namespace
