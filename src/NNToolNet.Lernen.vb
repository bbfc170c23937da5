' Prepares and starts a neural-network training run. Lernen checks the settings, marks which
' records are complete, then writes the task, data, description, start-weight and learn/test files
' before running nnrun.exe on the task file. set_lt_matrix, Setdata and SammelnautoS fill
' class-level arrays (lerntestmatrix, inpzuord, outzuord, datasettyp, completecount) that the
' writer methods read afterwards, so they must run in the order Lernen calls them. Records whose
' cells are empty strings count as missing throughout.
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Threading.Thread

Partial Public Class NNToolNet

    Private Sub Lernen()
        Dim i, completeerlaubt, maxnin As Integer
        ' Any runtime error, including the exception rethrown by rausschreibenS, jumps to fehler,
        ' which sets message 172 and CorrectExe False. The early Returns below only set errmes and
        ' leave CorrectExe as it was.
        On Error GoTo fehler
        installverz = model1.installverz

        Bias = 1 : automatik = 1
        n = maxinnere
        tscount = 0
        itmax = 1 : itmaxa = 10


        ' With schrittzus 2 the automatic learn/test split is skipped. CheckData must instead
        ' report at least 4 in both completeerlaubt and maxnin.
        If schrittzus <> 2 Then
            set_lt_matrix()
        Else
            CheckData(i, completeerlaubt, maxnin)
            If completeerlaubt < 4 Or maxnin < 4 Then
                errmes = All_Labels(3806, Language)
                Return
            End If
        End If

        ReDim nbest(l), iterbest(l), korrbest(l), errbest(l), lsanz(l), tsanz(l)
        ' Setdata runs only when lsdrin is 0. Otherwise the mappings and scaling arrays are kept
        ' as they are.
        If lsdrin = 0 Then Setdata()

        If datages = 0 Or paramsges = 0 Then
            errmes = All_Labels(162, Language)
            Return
        End If

        If m = 0 Or l = 0 Then
            errmes = All_Labels(163, Language)
            Return
        End If

        If mininnere < 1 Or maxinnere < 1 Or mininnere > maxinnere Then
            errmes = All_Labels(165, Language)
            Return
        End If

        If minlern < 1 Or maxlern < 1 Then
            errmes = All_Labels(165, Language)
            Return
        End If

        ' A share below 2 falls back to 5, so one record in five goes to testing.
        If Testsetanteil < 2 Then Testsetanteil = 5

        If steplern < 1 Or Testsetanteil < 2 Or maxinnere < 1 Or minlern > maxlern Then
            errmes = All_Labels(165, Language)
            Return
        End If

        SammelnautoS()

        ' The split needs at least four test records. With Testsetanteil 5 there must be at least
        ' 20 complete records unless schrittzus is 2 or higher.
        If 4 * Testsetanteil > completecount And schrittzus < 2 Then
            errmes = All_Labels(168, Language)

            CorrectExe = False
            Exit Sub
        End If

        ' The .tsk, .dsc, .ptp and .wgt files are written first, then the .lts learn/test matrix.
        ' After that come the remaining generators.
        rausschreibenS()
        write_lt_matrix()
        GeneratePTPData()
        GenerateIOKnotenZuordnung()
        GenerateLernTestMatrixKnoten()

        ' In single-thread mode Shell waits with no timeout (-1), so nnrun.exe has finished before
        ' the resulting .dsc file is loaded. Both paths end with CorrectExe and NetzGeladen set to
        ' True.
        If MultiThreading = False Then
            VB.ChDir(installverz)

            Dim nnRunExeFilename As String = installverz & "\nnrun.exe"
            ' Both paths are quoted so that blanks in the install or project folder do not split
            ' the command line.
            Dim cmdLine As String = $"""{nnRunExeFilename}"" ""{TaskFileName}"""
            If LernenUnVisible = True Then
                Shell(cmdLine, AppWinStyle.Hide, True, -1)
            Else
                Shell(cmdLine, AppWinStyle.NormalFocus, True, -1)
            End If


            CorrectExe = True
            ' filename is pointed at the .dsc file before Netz_ladenS runs.
            filename = path & "\" & applicationname & ".dsc"
            Netz_ladenS()

        End If

        CorrectExe = True
        filename = path & "\" & applicationname & ".dsc"
        NetzGeladen = True
        Exit Sub
fehler:
        errmes = All_Labels(172, Language)
        CorrectExe = False
    End Sub

    ''' <summary>
    ''' Fills lerntestmatrix(record, output) with 0 = unusable, 1 = learn and 2 = test, and counts
    ''' usable records per output in verfuegbar. A record is usable for an output when that output's
    ''' cell is filled and every input linked to it through iozuordnung &gt; 0 is filled too.
    ''' </summary>
    Public Sub set_lt_matrix()

        Dim h, i, k, verhaeltnis, zaehler, inanz, oanz, na As Integer


        ReDim verfuegbar(outanz)
        ReDim lerntestmatrix(datages, outanz)

        For h = 1 To outanz
            verfuegbar(h) = 0
        Next
        For na = 1 To datages
            For oanz = 1 To outanz
                inanz = outzuord(oanz)
                'rem *** Stelle fest, ob auf Ausgang alle Daten classifiziert
                k = 0
                If a(na, inanz) <> "" Then
                    k = 1
                    For i = 1 To inpanz
                        'rem *** Stelle fest, ob es für alle Inputknoten, die einem Outputsignal aktuellen Knotens zugeord
                        'rem *** net sind code vorhanden
                        If a(na, inpzuord(i)) = "" And iozuordnung(oanz, i) > 0 Then k = 0
                    Next
                End If

                lerntestmatrix(na, oanz) = 0
                If k = 1 Then
                    lerntestmatrix(na, oanz) = 1 'rem *** 1=Lerndatensatz
                    verfuegbar(oanz) = verfuegbar(oanz) + 1

                    ' Mode 0 takes every Testsetanteil-th usable record as test data. With 5, the
                    ' 5th, 10th and 15th usable records of an output become test records.
                    If schrittzus = 0 Then
                        If Testsetanteil < 2 Then Testsetanteil = 5
                        If verfuegbar(oanz) Mod Testsetanteil = 0 Then lerntestmatrix(na, oanz) = 2 'rem *** 2=Testdatensatz
                    End If
                End If
            Next
        Next


        ' Mode 1 puts the last verfuegbar \ Testsetanteil usable records into the test set
        ' instead. Example: 23 usable records with share 5 gives 4 test records, so usable records
        ' 20 to 23 become 2.
        If schrittzus = 1 Then
            If Testsetanteil = 0 Then Testsetanteil = 5
            For oanz = 1 To outanz
                verhaeltnis = verfuegbar(oanz) \ Testsetanteil
                zaehler = verfuegbar(oanz) - verhaeltnis
                k = 0
                For na = 1 To datages
                    If lerntestmatrix(na, oanz) = 1 Then
                        k = k + 1
                        If k > zaehler Then lerntestmatrix(na, oanz) = 2 'rem *** 2=Testdatensatz
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds the parameter-to-node mappings from the ea/ap flags. Parameters with ap "A" and ea
    ''' "E" become inputs, and those with ea "A" become outputs. It then fills per-node scaling
    ''' values.
    ''' </summary>
    Private Sub Setdata()
        Dim ziel, zz, i As Integer
        Dim inpcount As Integer = 0
        Dim outcount As Integer = 0


        ' The ReDims there carry no Preserve, so earlier mappings and scaling values are cleared
        ' before they are rebuilt.
        Dimension_Global_FieldsS()

        ReDim inpvekt(m), xs(mpb), ys(l), outvekt(l), yresc(l)
        'rem *** Ermittle die Zuordnung in beiden Richtungen
        For ziel = 1 To paramsges
            If ea(ziel) = "E" And ap(ziel) = "A" Then
                inpcount = inpcount + 1
                inpzuord(inpcount) = ziel
            ElseIf ea(ziel) = "A" And ap(ziel) = "A" Then
                outcount = outcount + 1
                outzuord(outcount) = ziel
            End If
        Next

        zz = 0
        For ziel = 1 To paramsges
            If ea(ziel) = "E" And ap(ziel) = "A" Then

                ' A numeric parameter (clnum 0) takes one node with its own range, mean, deviation
                ' and transform type. A class parameter with k classes takes k nodes, each ranged
                ' 0 to 1 with type 1. Inputs numeric, 3-class, numeric therefore fill nodes 1, 2–4
                ' and 5. The node count must not exceed m (or l for outputs).
                If clnum(ziel) = 0 Then
                    zz = zz + 1
                    inptranstype(zz) = transformtype(ziel)
                    inpmin(zz) = min(ziel) : inpmax(zz) = max(ziel)
                    inpmittel(zz) = mittel(ziel) : inpstdabw(zz) = stdabw(ziel)
                End If

                If clnum(ziel) > 0 Then
                    For i = 1 To clnum(ziel)
                        zz = zz + 1
                        inpmin(zz) = 0 : inpmax(zz) = 1
                        inptranstype(zz) = 1
                    Next
                End If
            End If
        Next
        zz = 0
        For ziel = 1 To paramsges
            If ea(ziel) = "A" And ap(ziel) = "A" Then
                If clnum(ziel) = 0 Then
                    zz = zz + 1
                    outtranstype(zz) = transformtype(ziel)
                    Outmin(zz) = min(ziel) : outmax(zz) = max(ziel)
                    outmittel(zz) = mittel(ziel) : outstdabw(zz) = stdabw(ziel)
                Else
                    For i = 1 To clnum(ziel)
                        zz = zz + 1
                        Outmin(zz) = 0 : outmax(zz) = 1
                        outtranstype(zz) = 1
                    Next
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Decides which records are complete, gives them type "L", and stores the count in
    ''' completecount, p and lscount. It also writes the status list to the .cpl file.
    ''' </summary>
    Private Sub SammelnautoS()
        Dim i, j, k, ziel As Integer
        Dim zz As Integer
        Dim tmpiozuord() As Integer
        Dim datschreib As System.IO.TextWriter

        ReDim tmpiozuord(inpanz)
        ReDim completepointer(datages)
        ReDim datasettyp(datages), complete(datages)


        ' An input is marked 1 only if iozuordnung links it to every output. A single zero entry
        ' for any output clears it.
        For ziel = 1 To inpanz
            tmpiozuord(ziel) = 1
            For i = 1 To outanz
                If iozuordnung(i, ziel) = 0 Then tmpiozuord(ziel) = 0
            Next
        Next

        For zz = 1 To datages
            datasettyp(zz) = ""
            'rem *** annehmen, daß gesamter Datensatz vollständig
            complete(zz) = "V"
        Next


        ' Only modes 0 and 1 check completeness. An empty cell in a fully linked input marks the
        ' record "U". Other modes keep every record "V".
        Select Case schrittzus
            Case 0, 1
                'rem Datensätze auf Vollständigkeit untersuchen
                For ziel = 1 To inpanz
                    j = inpzuord(ziel)
                    If ap(j) = "A" Then
                        If tmpiozuord(ziel) = 1 Then
                            For zz = 1 To datages
                                'rem leeres Feld?
                                If a(zz, j) = "" Then
                                    complete(zz) = "U"
                                End If
                            Next
                        End If
                    End If
                Next
        End Select


        completecount = 0
        k = 0
        For zz = 1 To datages
            If complete(zz) = "V" Then
                completecount = completecount + 1
                k = k + 1
                completepointer(k) = zz
                datasettyp(zz) = "L"

            End If
        Next
        p = completecount
        lscount = completecount

        'rem *** Ausschreiben der Information über Vollständigkeit der Datensätze in gesonderte Datei

        filename = path & "\" & applicationname & ".cpl"
        ' .cpl layout: first the number of complete records, then one V or U line per record in
        ' record order.
        datschreib = New System.IO.StreamWriter(filename)

        'rem *** Anzahl Datensätze vollstaendig
        datschreib.WriteLine(completecount)

        'rem *** Für jeden Datensatz Status ausgeben
        For zz = 1 To datages
            datschreib.WriteLine(complete(zz))
        Next

        datschreib.Close()

    End Sub

    ''' <summary>
    ''' The task file lists the folder, the application name and the .wgt, .ptp, .dsc, .pro and .lts
    ''' paths in that fixed order. Lernen passes this file to nnrun.exe. If writing it fails, the
    ''' message is shown and the exception is rethrown to Lernen's handler.
    ''' </summary>
    Private Sub rausschreibenS()

        'rem *** Ausgabe von .DSC - und .PTP - File

        Dim i, outki, colum, j, da As Integer
        Dim zw, s, z, r As String
        Dim datschreib As System.IO.TextWriter


        'rem *** Rausschreiben des PFADES in Steuerfile
        Try
            TaskFileName = path & "\" & applicationname & ".tsk"
            FileOpen(10, TaskFileName, OpenMode.Output)
            PrintLine(10, path)
            PrintLine(10, applicationname)
            PrintLine(10, path & "\" & applicationname & ".wgt")
            PrintLine(10, path & "\" & applicationname & ".ptp")
            PrintLine(10, path & "\" & applicationname & ".dsc")
            PrintLine(10, path & "\" & applicationname & ".pro")
            PrintLine(10, path & "\" & applicationname & ".lts")
            FileClose(10)
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try

        rausschreiben_dsc()

        filename = path & "\" & applicationname & ".ptp"

        datschreib = New System.IO.StreamWriter(filename)


        ' Each "L" record becomes one .ptp line: all input node values first, then all output node
        ' values. Each value is run through Str, so cell text must convert to a number. Empty
        ' cells are written as the marker 1.234E30.
        For da = 1 To datages
            'rem *** Nur vollstaendige DS ausschreiben
            If datasettyp(da) = "L" Then
                s = " "
                For i = 1 To inpanz
                    j = inpzuord(i)
                    If clnum(j) = 0 Then
                        If a(da, j) = "" Then
                            z = CStr(1.234 * 10 ^ 30)
                        Else
                            z = a(da, j)
                        End If
                        s = s & Str(z) & " "
                    Else
                        ' Class values are one-hot over the names clnames(clindex(j) + 1 …
                        ' clnum(j)). A value equal to the second of three names gives "0 1 0". An
                        ' empty value puts the marker in every column.
                        zw = a(da, j)
                        For outki = 1 To clnum(j)
                            z = CStr(0#)
                            r = clnames(clindex(j) + outki)
                            If zw = r Then z = CStr(1#)
                            If zw = "" Then
                                z = CStr(1.234 * 10 ^ 30)
                            End If
                            s = s & Str(z) & " "
                        Next
                    End If
                Next
                For outki = 1 To outanz
                    j = outzuord(outki)
                    If clnum(j) = 0 Then
                        If a(da, j) = "" Then
                            z = CStr(1.234 * 10 ^ 30)
                        Else
                            z = a(da, j)
                        End If
                        s = s & Str(z) & " "
                    Else
                        zw = a(da, j)
                        For colum = 1 To clnum(j)
                            z = CStr(0#)
                            r = clnames(clindex(j) + colum)
                            If zw = r Then z = CStr(1#)
                            If zw = "" Then
                                z = CStr(1.234 * 10 ^ 30)
                            End If
                            s = s & Str(z) & " "
                        Next
                    End If
                Next
                datschreib.WriteLine(s)

            End If
        Next

        datschreib.Close()


        filename = path & "\" & applicationname & ".wgt"

        ' Start weights: v(i, j) = 1 / (i * j), so v(2, 3) = 1/6, and every w is 0. File number 10
        ' must not already be open, or FileOpen fails.
        FileOpen(10, filename, OpenMode.Output)
        For i = 1 To mpb
            For j = 1 To n
                v(i, j) = 1 / (i * j)
                WriteLine(10, v(i, j))
            Next
        Next

        For j = 1 To n
            For outki = 1 To l
                w(j, outki) = 0
                WriteLine(10, w(j, outki))
            Next
        Next
        FileClose(10)

    End Sub


    ''' <summary>
    ''' .lts layout: datages × outanz matrix codes, record by record. Then the four cross-validation
    ''' settings, only in mode 3. Then one weight per record, whose total is kept in datages_gew.
    ''' LT_Konsistenz becomes True only when all of this succeeds.
    ''' </summary>
    Sub write_lt_matrix()
        Dim zeile, spalte As Integer

        On Error GoTo fehler
        '*** Schreibe die Lerntestmatrix in das .lts - File***************************************************************

        Dim Filename As String = path & "\" & applicationname & ".lts"
        Dim datschreib As New System.IO.StreamWriter(Filename)
        For zeile = 1 To datages
            For spalte = 1 To outanz
                datschreib.WriteLine(lerntestmatrix(zeile, spalte))
            Next
        Next

        If schrittzus = 3 Then
            datschreib.WriteLine(crossval_modus)
            datschreib.WriteLine(crossval_nfach)
            datschreib.WriteLine(crossval_anteil)
            datschreib.WriteLine(crossval_testset)
        End If

        datages_gew = 0
        For zeile = 1 To datages
            datschreib.WriteLine(Datensatzgewichte(zeile))
            datages_gew = datages_gew + Datensatzgewichte(zeile)
        Next

        datschreib.Close()
        LT_Konsistenz = True

        Exit Sub
fehler:
        MsgBox(All_Labels(3133, Language))
        ' datschreib is still Nothing if the StreamWriter could not be created, hence the check
        ' before Close.
        If datschreib IsNot Nothing Then datschreib.Close()
    End Sub
    ''' <summary>
    ''' Same layout as write_lt_matrix, written through VB file number 10 in Write format. It does
    ''' not total the weights into datages_gew.
    ''' </summary>
    Public Sub write_lt_matrix_alt()
        Dim zeile, spalte As Integer

        On Error GoTo fehler
        '*** Schreibe die Lerntestmatrix in das .lts - File***************************************************************

        Dim Filename As String = path & "\" & applicationname & ".lts"
        FileOpen(10, Filename, OpenMode.Output)
        For zeile = 1 To datages
            For spalte = 1 To outanz
                WriteLine(10, lerntestmatrix(zeile, spalte))
            Next
        Next

        If schrittzus = 3 Then
            WriteLine(10, crossval_modus)
            WriteLine(10, crossval_nfach)
            WriteLine(10, crossval_anteil)
            WriteLine(10, crossval_testset)
        End If

        For zeile = 1 To datages
            WriteLine(10, Datensatzgewichte(zeile))
        Next

        FileClose(10)
        LT_Konsistenz = True

        Exit Sub
fehler:
        MsgBox(All_Labels(3133, Language))
        FileClose(10)
    End Sub


    ''' <summary>
    ''' mpb adds the bias (Bias, set to 1 by Lernen) to m. v, w and net are sized only when n (taken
    ''' from maxinnere) is positive, and the weight loops in rausschreibenS depend on that sizing.
    ''' </summary>
    Private Sub Dimension_Global_FieldsS()
        mpb = m + Bias
        If n > 0 Then
            ReDim v(mpb, n), w(n, l), net(n)
        End If

        ReDim inpmin(m), inpmax(m), inpmittel(m), inpstdabw(m), inptranstype(m)
        ReDim Outmin(l), outmax(l), outmittel(l), outstdabw(l), outtranstype(l)

        ReDim inpzuord(inpanz), outzuord(outanz)
    End Sub

End Class
