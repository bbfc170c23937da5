' Saves and restores a network description file (.dsc), then loads the matching weight file (.wgt)
' and learn/test matrix (.lts), each named from path and applicationname. Load_dsc sizes every
' array from counts it has already read (paramsges, clges, m, l, inpanz, outanz), so the weight
' and matrix loaders depend on those counts. Shorter, older description files are accepted: each
' trailing block is read only if the file has not ended, and defaults are kept otherwise.
' Netz_ladenS runs the steps in order and stops only when the description fails.
Option Strict Off
Option Explicit On
Partial Public Class NNToolNet

	''' <summary>
	''' Every field is written in exactly the order Load_dsc reads it back. Inserting, moving or
	''' dropping one line shifts all later values, and the loader cannot detect that. Any error
	''' jumps to the close, leaves a partly written file and is passed on to the caller.
	''' </summary>
	Friend Sub rausschreiben_dsc()
		On Error GoTo rausschreiben_dscError
		' Sets the shared filename field; speicher_ladenS later overwrites it with the .wgt name.
		filename = path & "\" & applicationname & ".dsc"
		FileOpen(10, filename, OpenMode.Output)
		PrintLine(10, paramsges)
		PrintLine(10, datages)
		PrintLine(10, clges)
		PrintLine(10, inpanz)
		PrintLine(10, outanz)
		PrintLine(10, m)
		PrintLine(10, n)
		PrintLine(10, l)
		PrintLine(10, p)
		PrintLine(10, Bias)
		PrintLine(10, automatik)
		PrintLine(10, mininnere)
		PrintLine(10, maxinnere)
		PrintLine(10, minlern)
		PrintLine(10, maxlern)
		PrintLine(10, steplern)
		PrintLine(10, Testsetanteil)
		PrintLine(10, lscount)
		PrintLine(10, tscount)
		PrintLine(10, itmaxa)
		PrintLine(10, itmax)
		PrintLine(10, weights)
		Dim j As Integer
		Dim i As Integer
		For j = 1 To paramsges
			' WriteLine quotes each string, so a name containing a comma comes back as one value
			' when read with Input.
			WriteLine(10, namen(j))
		Next 
		For j = 1 To clges
			WriteLine(10, clnames(j))
		Next 
		For j = 1 To paramsges
			WriteLine(10, clnum(j))
		Next 
		For j = 1 To paramsges
			WriteLine(10, clindex(j))
		Next
		For j = 1 To paramsges
			' Only parameters with clnum(j) = 0 get min, max, mittel, stdabw and median lines, and
			' the loader applies the same test, so clnum must come first. Example: with clnum =
			' 0,2,0, each of these blocks has two lines.
			If clnum(j) = 0 Then
				' Str always writes '.' as the decimal separator, and Val reads it back the same
				' way, so the file does not depend on the current culture.
				PrintLine(10, Str(min(j)))
			End If
		Next
		For j = 1 To paramsges
			If clnum(j) = 0 Then
				PrintLine(10, Str(max(j)))
			End If
		Next 
		For j = 1 To paramsges
			If clnum(j) = 0 Then
				PrintLine(10, Str(mittel(j)))
			End If
		Next 
		For j = 1 To paramsges
			If clnum(j) = 0 Then
				PrintLine(10, Str(stdabw(j)))
			End If
		Next
		For j = 1 To m
			PrintLine(10, Str(inpmin(j)))
		Next 
		For j = 1 To m
			PrintLine(10, Str(inpmax(j)))
		Next 
		For j = 1 To l
			PrintLine(10, Str(Outmin(j)))
		Next 
		For j = 1 To l
			PrintLine(10, Str(outmax(j)))
		Next 
		For j = 1 To paramsges
			PrintLine(10, ea(j))
		Next 
		For j = 1 To paramsges
			PrintLine(10, ap(j))
		Next 
		PrintLine(10, namenzeile)
		PrintLine(10, spaltenzahl)
		For j = 1 To paramsges
			PrintLine(10, spaltenptr(j))
		Next
		For j = 1 To paramsges
			PrintLine(10, delayptr(j))
		Next
		PrintLine(10, anzbreaks)
		For j = 1 To anzbreaks
			PrintLine(10, breakpoints(j))
		Next
		PrintLine(10, schrittzus)

		' This stored constant replaces the 53/54 markers that Load_dsc assigns while it reads.
		version = 9828 '= 4*2457
		PrintLine(10, version)
		PrintLine(10, Str(dyntotzeit))
		PrintLine(10, durchsatzindex)
		For j = 1 To paramsges
			PrintLine(10, Str(delayval(j)))
		Next j
		PrintLine(10, Str(errornodew))
		For j = 1 To paramsges
			PrintLine(10, transformtype(j))
		Next 
		For j = 1 To paramsges
			If clnum(j) = 0 Then
				PrintLine(10, Str(median(j)))
			End If
		Next 
		For j = 1 To m
			PrintLine(10, inptranstype(j))
		Next 
		For j = 1 To l
			PrintLine(10, outtranstype(j))
		Next 
		For j = 1 To m
			PrintLine(10, Str(inpmittel(j)))
		Next
		For j = 1 To l
			PrintLine(10, Str(outmittel(j)))
		Next
		For j = 1 To m
			PrintLine(10, Str(inpstdabw(j)))
		Next
		For j = 1 To l
			PrintLine(10, Str(outstdabw(j)))
		Next
		' Written row by row, one row per output with inpanz entries each, matching the nested
		' read loop.
		For j = 1 To outanz
			For i = 1 To inpanz
				PrintLine(10, iozuordnung(j, i))
			Next
		Next
		' The loader checks this same condition using automatik and n as read from the file, so
		' the block is read back exactly when it was written.
		If automatik = 1 And n > 0 Then
			For j = 1 To l
				PrintLine(10, iterbest(j))
			Next
			For j = 1 To l
				PrintLine(10, nbest(j))
			Next
			For j = 1 To l
				PrintLine(10, Str(korrbest(j)))
			Next
			For j = 1 To l
				PrintLine(10, Str(errbest(j)))
			Next
			For j = 1 To l
				PrintLine(10, lsanz(j))
			Next
			For j = 1 To l
				PrintLine(10, tsanz(j))
			Next j
			PrintLine(10, MultiThreading)
		End If
' Reached both on success and on error. Err.GetException returns Nothing after a clean run, so
' then only the close happens.
rausschreiben_dscError: 
		Dim fehler As Exception = Err.GetException()
		FileClose(10)
		If fehler IsNot Nothing Then Throw fehler
	End Sub

	Private Sub Netz_ladenS()
		ladefehlerdsc = 0
		Load_dsc()
		' Only a description failure stops the chain. A missing weight file only sets errmes and
		' CorrectExe, and loading continues.
		If ladefehlerdsc = 1 Then Exit Sub

		Setdata()

		speicher_ladenS()

		read_lt_matrix()
	End Sub

	Private Sub Load_dsc()
		Dim zeile As String
		Dim j As Integer
		Dim i As Integer

		Try
		' Opens whatever filename currently holds; Netz_ladenS does not set it.
		FileOpen(7, filename, OpenMode.Input)
		Input(7, paramsges)
		Input(7, datages)
		Input(7, clges)
		Input(7, inpanz)
		Input(7, outanz)
		Input(7, m)
		Input(7, n)
		Input(7, l)
		Input(7, p)
		Input(7, Bias)
		' mpb is the row count of v in speicher_ladenS.
		mpb = m + Bias
		Input(7, automatik)
		Input(7, mininnere)
		Input(7, maxinnere)
		Input(7, minlern)
		Input(7, maxlern)
		Input(7, steplern)
		Input(7, Testsetanteil)
		Input(7, lscount)
		Input(7, tscount)
		Input(7, itmaxa)
		Input(7, itmax)
		Input(7, weights)
		' Weights become 1 when automatik is 0, or when automatik is 1 and weights is 0. Any other
		' automatik value keeps the stored weights.
		If automatik = 0 Then
			weights = 1
		End If
		If automatik = 1 And weights = 0 Then
			weights = 1
		End If
		ReDim namen(paramsges)
		ReDim clnames(clges)
		ReDim clnum(paramsges)
		ReDim clindex(paramsges)
		ReDim min(paramsges)
		ReDim max(paramsges)
		ReDim mittel(paramsges)
		ReDim stdabw(paramsges)
		ReDim inpmin(m)
		ReDim inpmax(m)
		ReDim Outmin(l)
		ReDim outmax(l)
		ReDim inpmittel(m)
		ReDim inpstdabw(m)
		ReDim outmittel(l)
		ReDim outstdabw(l)
		ReDim ea(paramsges)
		ReDim ap(paramsges)
		ReDim spaltenptr(paramsges)
		ReDim delayptr(paramsges)
		ReDim delayval(paramsges)
		For j = 1 To paramsges
			Input(7, namen(j))
		Next 
		For j = 1 To clges
			Input(7, clnames(j))
		Next 
		For j = 1 To paramsges
			Input(7, clnum(j))
		Next 
		For j = 1 To paramsges
			Input(7, clindex(j))
		Next 
		For j = 1 To paramsges
			If clnum(j) = 0 Then
				' The whole line is read and Val takes its leading number, so text that does not
				' parse yields 0 instead of an error.
				zeile = LineInput(7)
				min(j) = Val(zeile)
			End If
		Next 
		For j = 1 To paramsges
			If clnum(j) = 0 Then
				zeile = LineInput(7)
				max(j) = Val(zeile)
			End If
		Next 
		For j = 1 To paramsges
			If clnum(j) = 0 Then
				zeile = LineInput(7)
				mittel(j) = Val(zeile)
			End If
		Next 
		For j = 1 To paramsges
			If clnum(j) = 0 Then
				zeile = LineInput(7)
				stdabw(j) = Val(zeile)
			End If
		Next 
		For j = 1 To m
			Input(7, inpmin(j))
		Next 
		For j = 1 To m
			Input(7, inpmax(j))
		Next 
		For j = 1 To l
			Input(7, Outmin(j))
		Next 
		For j = 1 To l
			Input(7, outmax(j))
		Next 
		For j = 1 To paramsges
			Input(7, ea(j))
		Next 
		For j = 1 To paramsges
			Input(7, ap(j))
		Next 
		' Default for files that end before the column block.
		spaltenzahl = paramsges
		' version is 53 after namenzeile and 54 after the column block, and the stored value
		' overrides both if present. A file without these blocks leaves spaltenptr, delayptr and
		' delayval at the zeros from the ReDim above.
		If Not EOF(7) Then
			Input(7, namenzeile)
			version = 53
		End If
		If Not EOF(7) Then
			version = 54
			Input(7, spaltenzahl)
			For j = 1 To paramsges
				Input(7, spaltenptr(j))
			Next 
			For j = 1 To paramsges
				Input(7, delayptr(j))
			Next 
			Input(7, anzbreaks)
			ReDim breakpoints(anzbreaks)
			For j = 1 To anzbreaks
				Input(7, breakpoints(j))
			Next 
			Input(7, schrittzus)
		End If
		If Not EOF(7) Then
			Input(7, version)
			Input(7, dyntotzeit)
			Input(7, durchsatzindex)
			For j = 1 To paramsges
				Input(7, delayval(j))
			Next j
		End If
		If Not EOF(7) Then
			Input(7, errornodew)
		End If
		' Reallocated before the optional block, so older files leave these arrays zeroed.
		ReDim transformtype(paramsges)
		ReDim median(paramsges)
		ReDim inptranstype(m)
		ReDim outtranstype(l)
		ReDim iozuordnung(outanz, inpanz)
		ReDim nbest(l)
		ReDim iterbest(l)
		ReDim korrbest(l)
		ReDim errbest(l)
		ReDim lsanz(l)
		ReDim tsanz(l)
		If Not EOF(7) Then
		For j = 1 To paramsges
			Input(7, transformtype(j))
		Next 
		For j = 1 To paramsges
			If clnum(j) = 0 Then
				zeile = LineInput(7)
				median(j) = Val(zeile)
			End If
		Next 
		For j = 1 To m
			Input(7, inptranstype(j))
		Next 
		For j = 1 To l
			Input(7, outtranstype(j))
		Next 
		For j = 1 To m
			Input(7, inpmittel(j))
		Next
		For j = 1 To l
			Input(7, outmittel(j))
		Next
		For j = 1 To m
			Input(7, inpstdabw(j))
		Next
		For j = 1 To l
			Input(7, outstdabw(j))
		Next
		For j = 1 To outanz
			For i = 1 To inpanz
				Input(7, iozuordnung(j, i))
			Next
		Next
		If automatik = 1 And n > 0 Then
			For j = 1 To l
				Input(7, iterbest(j))
			Next
			For j = 1 To l
				Input(7, nbest(j))
			Next
			For j = 1 To l
				Input(7, korrbest(j))
			Next
			For j = 1 To l
				' A bad errbest value becomes -100 instead of aborting the load; reading continues
				' with the next value.
				Try
					Input(7, errbest(j))
				Catch
					errbest(j) = -100
				End Try
			Next
			For j = 1 To l
				Input(7, lsanz(j))
			Next
			For j = 1 To l
				Input(7, tsanz(j))
			Next j
			' Defaults to False when the file ends before this last value.
			MultiThreading = False
			If Not EOF(7) Then
				Input(7, MultiThreading)
			End If
		End If
		End If
		FileClose(7)

		Catch
			' Any read failure or short file ends up here: the message comes from All_Labels(3807)
			' and ladefehlerdsc stops Netz_ladenS.
			errmes = All_Labels(3807, Language)
			CorrectExe = False
			ladefehlerdsc = 1
			FileClose(7)
		End Try
	End Sub

	Private Sub speicher_ladenS()
		filename = path & "\" & applicationname & ".wgt"
		' Dir returns "" when the file is missing. The arrays are then left as they were.
		If Dir(filename) = "" Then
			errmes = All_Labels(3808, Language)
			CorrectExe = False
		Else
			FileOpen(10, filename, OpenMode.Input)
			Try
			' This local p hides the class field p for the rest of the method.
			Dim p As Integer
			Dim j As Integer
			Dim i As Integer
			' With n > 0, v is read as mpb rows of n values and w as n rows of l values. Otherwise
			' the file starts with a prototype count, followed by that many rows of m values,
			' their labels, their numbers, and finally m values into column 1 of w.
			If n > 0 Then
				ReDim v(mpb, n)
				ReDim w(n, l)
				For j = 1 To mpb
					For p = 1 To n
						Input(10, v(j, p))
					Next 
				Next 
				For j = 1 To n
					For p = 1 To l
						Input(10, w(j, p))
					Next 
				Next 
			Else
				Input(10, anz_prototypes)
				ReDim v(anz_prototypes, m)
				ReDim prototype_label(anz_prototypes)
				ReDim prototype_nr(anz_prototypes)
				ReDim w(m, 1)
				For j = 1 To anz_prototypes
					For i = 1 To m
						Input(10, v(j, i))
					Next 
				Next

				For p = 1 To anz_prototypes
					Input(10, prototype_label(p))
				Next 
				For p = 1 To anz_prototypes
					Input(10, prototype_nr(p))
				Next
				For i = 1 To m
					Input(10, w(i, 1))
				Next 
			End If

			Finally
			FileClose(10)
			End Try
		End If
	End Sub

	Public Sub read_lt_matrix()
		Dim fname As String
		Dim p As Integer
		Dim j As Integer
		On Error GoTo read_lt_matrixError
		' Reallocated before the file is opened, so the rebuild path also starts from empty
		' arrays.
		ReDim lerntestmatrix(datages, outanz)
		ReDim Datensatzgewichte(datages)
		fname = path & "\" & applicationname & ".lts"
		FileOpen(10, fname, OpenMode.Input)
		For j = 1 To datages
			For p = 1 To outanz
				Input(10, lerntestmatrix(j, p))
			Next 
		Next 
		' Cross-validation settings are present only when schrittzus is 3.
		If schrittzus = 3 Then
			Input(10, crossval_modus)
			Input(10, crossval_nfach)
			Input(10, crossval_anteil)
			Input(10, crossval_testset)
		End If
		' If the file ends right after the matrix, every record weight defaults to 1.
		If Not EOF(10) Then
			For j = 1 To datages
				Input(10, Datensatzgewichte(j))
			Next 
		Else
			For j = 1 To datages
				Datensatzgewichte(j) = 1
			Next 
		End If
		' The file counts as consistent only if it is fully consumed. Extra trailing data falls
		' through to the rebuild below, as does any read error or a missing file.
		If EOF(10) Then
			FileClose(10)
			LT_Konsistenz = True
			Exit Sub
		End If

read_lt_matrixError: 
		FileClose(10)
		' When the matrix is rebuilt, a schrittzus of 2 is reset to 0.
		If schrittzus = 2 Then
			schrittzus = 0
		End If
		' The matrix and record weights are regenerated and then written back with
		' write_lt_matrix.
		set_lt_matrix()
		set_datensatzgewichte()

		write_lt_matrix()
	End Sub

	''' <summary>
	''' A value of 99 or more closes PF instead of setting the bar.
	''' </summary>
	Private Sub SetProgress(ByVal value As Integer)
		If value >= 99 Then
			PF.Close()
		Else
			PF.ProgressBar1.Value = value
			PF.Refresh()
		End If
	End Sub
End Class
