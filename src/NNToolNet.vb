' Holds the state of a neural-network tool in one large partial class: pattern-file data, column
' roles, network sizes, weights and many settings, all kept as class fields. Loading starts at
' NNOpenPatfileF, which splits the given name into path and stem. OpenPatFile then scans the
' semicolon-separated .pat file to size the per-column arrays, and readnames fills the column
' names from the header line before readpattern is called. Each column carries a role code in ea;
' Eingang and Ausgang move a column between input and output, call inout to rebuild the counts and
' position maps, and reshape iozuordnung to match. Arrays are filled from index 1 in the shown
' loops. OpenPatFile and readnames both use file number 10, so they must not run concurrently.
Option Strict Off
Option Explicit On

Partial Public Class NNToolNet
    ' __________________________________________________________________________________________________________________________
    ' Neues Verfahren in der Klimatechnik: Neue Wege in der Behaglickeitsklimatisierung und Kühlung mit minimalem Energieaufwand.
    ' NN-Tool ist eine neuartige Software, die jede Art von Einflussanalysen, Regressionskurven und Klassifikationsverfahren bezüglich einer Datenbasis durchführen kann. Sie verwendet dazu neuronale Netze, die im Tool selbst "bottom up" entwickelt und trainiert werden können. Die Qualität der erzeugten Vorhersagewerte, die Korrelation und der Netzwerkaufwand werden unmittelbar erkennbar und sind bezüglich dieser 3 Kenngrößen optimierbar.
    ' ----------------------------------------------------------------------------
    ' Bedeutung der wichtigen globalen Parameter für die Netzstruktur:
    ' m: Anzahl aller Eingangsparameter + Klassifikationsvektoren
    ' mpb: Anzahl aller Eingangsparameter + Klassifikationsvektoren + bias
    ' n: Anzahl der inneren Neuronen
    ' l: Anzahl aller Ausgangsparameter + Klassifikationsvektoren
    ' v: (ohne bias)
    ' w: (mit Klassifikationsvektoren)
    ' __________________________________________________________________________________________________________________________

    Public PatFileDecimalSeparator As String ' Der Dezimaltrenner wird von Excel 2007 nach Datei in der Zwischenablage nach lokaler Systemsteuerung übergeben!
    Public PTPData(,) As Single
    Public PTPRecordsCount As Integer
    Public IOKnotenZuordnung(,) As Integer ' Eingänge - inpmax, Innere Neurone - inmax, Ausgänge - outmax mit 1 initialisiert
    Public LernTestMatrixKnoten(,) As Integer

    Public MultiThreading As Boolean

    Private TaskFileName As String
    ''' <summary>
    ''' Set False at the start of OpenPatFile and True only after readnames and readpattern return
    ''' without error; NNOpenPatfileF passes it back to the caller.
    ''' </summary>
    Private PatFileOpen As Boolean
    Private errmes As String
    Private PatFile As String
    Private ladefehlerdsc As Long
    Private ladefehlerwgt As Long
    Public ReadOnly Property NNDatages As Integer
        Get
            Return datages
        End Get
    End Property
    Public ReadOnly Property NNClges As Integer
        Get
            Return clges
        End Get
    End Property
    Public CancelButton As Boolean
    Private PF As ProgressForm

    Public NetzGeladen As Boolean

    Private xin() As String
    Private inpvekt() As Single
    Private xs() As Single
    Private ys() As Single
    Private outvekt() As Single
    Private yresc() As Single
#Disable Warning BC42105, BC42106, BC42107
    Private yout() As String
    Private xinputvector() As String
    Private youtputvector() As String

    Public LernSetResults(,) As String 'Die erwarteten Ergebnisse hinschreiben
    Public TestSetResults(,) As String
    Public PatFileResults(,) As String
    Private LernSetCount() As Integer
    Private TestSetCount() As Integer
    Private LernSetCount_gew() As Integer
    Private TestSetCount_gew() As Integer
    Public LernSetPointer(,) As Integer
    Public TestSetPointer(,) As Integer
#Enable Warning BC42105, BC42106, BC42107
    Private LernSetKorr() As Double ' Korrelation des Lernsatzes für die gematchten Ausgänge
    Private TestSetKorr() As Double ' Korrelation des Testsatzes für die gematchten Ausgänge
    Private LernSetRelErr() As Double ' RelError des Lernsatzes für die gematchten Ausgänge
    Private TestSetRelErr() As Double ' RelError des Testsatzes für die gematchten Ausgänge
    Private LernSetAKoeff() As Double
    Private LernSetBKoeff() As Double
    Private TestSetAKoeff() As Double
    Private TestSetBKoeff() As Double

    Private outcountdata() As Integer ' Hier werden die ausgesuchten Optionsbuttons im DB-Form gespeichert

    ' Calculation of time passed
    Private TotZeitArray(,) As Double
    Public EinflussAnalyseSetpoint As Boolean
    Public LernenUnVisible As Boolean
    Public ErrorPredictionPessimistic As Boolean
    Public AusreisserListenLaenge As Integer
    Private AusreissList() As Ausreisser

    'Das sind die Befehle für einfache macro 

    Private BefehlsPuffer() As String
    Private BefehlsAnzahl As Integer
    Private Befehlspos As Integer

    'Default values
    Private defpath As String
    Private defapplication As String
    Private cdir As String
    Private defitmaxa As Integer
    Private defitmax As Integer
    Private defmininnere As Integer
    Private defmaxinnere As Integer
    Private defminlern As Integer
    Private defmaxlern As Integer
    Private defsteplern As Integer
    Private deftestsetanteil As Integer

    Public maxtotzeit As Integer
    Public maxbreaks As Integer
    Public anzbreaks As Integer

    Private lsdrin As Integer
    ''' <summary>
    ''' datages is the number of data lines once the header line is subtracted. paramsges is the
    ''' largest semicolon-field count of any line, so shorter lines still fit the arrays sized from
    ''' it.
    ''' </summary>
    Friend paramsges, datages, lscount As Integer
    Public spaltenzahl As Integer
    Friend tscount, weights, clges As Integer
    Private filename, linestring As String
    Public path As String
    Public applicationname As String
    Private lt As String
    ''' <summary>
    ''' Sized in OpenPatFile from the line count that still includes the header, so it has room for
    ''' one row per file line.
    ''' </summary>
    Private a(,) As String
    Private namen() As String
    Private min() As Single
    Private max() As Single
    Private mittel() As Single
    Private stdabw() As Single
    Private anzahl() As Integer
    Private clnum() As Integer
    Private clindex() As Integer
    Private clanzahl() As Integer
    Private clmaxindex() As Integer
    ''' <summary>
    ''' NNEA reads and writes this directly, while Eingang, Ausgang and Kennung change it through
    ''' their own logic.
    ''' </summary>
    Private ea() As String 'E, A, K
    Private ap() As String
    Private datasettyp() As String
    Private complete() As String
    Private clnames() As String
    ''' <summary>
    ''' m and l are node counts computed by inout: each input or output column adds one node, or
    ''' clnum of them when its clnum is nonzero.
    ''' </summary>
    Friend m, mpb, n, l, p, Bias As Integer
    Private completecount As Integer
    ''' <summary>
    ''' Column counts (not node counts) of inputs and outputs whose ap entry is "A"; they give the
    ''' dimensions of iozuordnung.
    ''' </summary>
    Private inpanz As Integer
    Private outanz As Integer
    Private version As Integer
    Private installverz As String
    Public spaltenptr() As Integer 'Zugeordnete Spaltennummer in der Datenbasis zu einem Parameter = 1 mehr als die Spaltennummer
    Public delayptr() As Integer 'Zugeordnete Spaltennummer in der Laufzeitdatenbasis zu einem Parameter = 1 mehr als die Spaltennummer
    Private delayval() As Single
    Public breakpoints() As Integer
    'Durchsatzindex zum Vorrücken bei den Zeitverzögerten Eingängen
    Private dyntotzeit, durchsatzindex As Integer

    Friend itmax As Integer
    Friend itmaxa As Integer
    Friend faktor As Single
    Friend v(,) As Single
    Friend w(,) As Single
    Friend net() As Single

    Friend inpmin() As Single
    Friend inpmax() As Single
    Friend Outmin() As Single
    Friend outmax() As Single
    ''' <summary>
    ''' Map a 1-based input or output position to its column number in file order; inout rebuilds
    ''' them whenever a role changes.
    ''' </summary>
    Private inpzuord() As Integer
    Private outzuord() As Integer
    Private completepointer() As Integer

    Private korr() As Single

    Private SetPoint() As String
    Private Results(,) As String

    Private jspalte, pointsanzahl, automatik As Integer

    Private mininnere, maxinnere As Integer
    Private minlern, maxlern, steplern As Integer
    Friend Testsetanteil As Integer
    ''' <summary>
    ''' Line number of the header row: readnames skips the lines above it and OpenPatFile subtracts
    ''' it from the line count, so it must be set before OpenPatFile runs.
    ''' </summary>
    Private namenzeile As Integer

    Private outcount() As Integer
    Friend schrittzus As Integer
    Private scatverlauf As Integer
    Private cdfilename, cdinitdir, cdfilter As String
    Private grafikart As Integer
    Private databasename As String

    Private setpointcall As Integer

    Private dydx(,) As Single
    Private dydxabs(,) As Single
    Private inpptr(,) As Integer
    Private inpclptr(,) As Integer
    Private outselected As Integer
    Private outselectedname As String
    Private schalter As Integer
    Private schalter2 As Integer

    Private Crossc() As Double
    Private contipar As Integer
    Private captglobal As String
    Private headtitleglobal As String
    Private xnamesglobal() As String
    Private xvaluesglobal() As Double
    Private xnumbersglobal As Integer
    Private relerr() As Double

    Private datachangestatus As Integer

    Private datasetpointer(,) As Integer

    Private akoef() As Double
    Private bkoef() As Double

    Private dbexist As Integer
    Private dbcreate_error As Integer
    Private dbformloaded As Integer
    Private data_net As Integer
    Private testsetexists As Integer

    Private errornodew As Double
    Private ibrowser As String
    Private BATCHMODE As Boolean
    Private BATCHMODE_ERROR As Boolean
    Private BATCHMODE_MINI As Boolean
    Private AUTONETZ_LADEN As Boolean
    Private DDE_aktiv As Boolean

    Private minanz_cob As Integer

    Private class_m() As Integer

    Private relerrtest() As Double

    Private anz_prototypes As Integer
    Private prototype_label() As Integer
    Private prototype_nr() As Integer
    Private Validationfile As String
    Private valdata As Integer
    Private a_valdata() As String
    Private parameterchoosen As Integer

    Private transformtype() As Integer
    Private median() As Single

    Friend inptranstype() As Integer
    Friend outtranstype() As Integer
    Friend inpmittel() As Single
    Friend inpstdabw() As Single
    Friend outmittel() As Single
    Friend outstdabw() As Single
    ''' <summary>
    ''' Output-by-input matrix, with rows indexed by outzuord position and columns by inpzuord
    ''' position; Eingang and Ausgang insert or delete a row and a column and fill new entries with
    ''' 1.
    ''' </summary>
    Private iozuordnung(,) As Integer
    Friend iterbest() As Integer
    Friend nbest() As Integer
    Friend korrbest() As Double
    Friend errbest() As Double
    Friend lsanz(), tsanz() As Integer

    Private audio As Integer

    Private nonlintransinp, nonlintransout As Integer
    Private nonlintransk1, nonlintransk2 As Double
    Private nonlintranskritshow As Integer

    Private abbrechen As Integer
    Private mdiformloadcount As Integer
    Private dezimal As Integer
    Private hintergrundfarbe, eingangsparameterfarbe, ausgangsparameterfarbe As Integer
    Private klassifikatorenfarbe, nonlinfarbe As Integer
    Private outanzr, paramsgesr, clgesr As Integer
    Private outzuordr() As Integer
    Private clnumr() As Integer
    Private clnamesr() As String
    Private clindexr() As Integer
    Private namenr() As String
    Private lerntestmatrix(,) As Integer
    Private verfuegbar() As Integer

    Private LT_Konsistenz As Boolean

    'net.crossval_modus: 0: no crossval; 1: training test split; 2: k-fold-crossvalidation; 3: leave-one-out; 4: Monte-Carlo
    Friend crossval_modus As Integer
    Friend crossval_nfach As Integer
    Friend crossval_anteil As Double
    Friend crossval_testset As Integer
    Friend crossval_test_output(,) As Double ' in dieser Var. speichert NNToolNet jeweils die Output-Pat. vom Testsatz in jedem k-fold Experiment

    Private Msgstring As String

    'Backcolor and GraphColorsetup

    Private ChartBackFarbe, AxisFarbe, Line1Farbe, Line2Farbe, Line3Farbe, Line4Farbe, Line5Farbe, Line6Farbe, Line7Farbe As Integer
    Private Line8Farbe, Line9Farbe, Line10farbe As Integer

    Private versionstype As String

    Private Datensatzgewichte() As Integer
    Public datages_gew As Integer

    Private lerndaten() As Integer
    Private testdaten() As Integer

    Private xcolorsglobal() As Integer
    Private tipnr As Integer
    Private akt_tipnr As Integer
    Private anztips As Integer
    Private all_tips() As String
    Private tips As Integer
    Private asim() As String
    Private inpanz_indep As Integer
    Private inpzuord_indep() As Integer
    Private yAxisStatus() As Integer
    Private yAxisLeftMin As Double
    Private yAxisLeftMax As Double
    Private yAxisRiMin As Double
    Private yAxisRiMax As Double
    Private AnzMarks As Integer
    Private xAxistype As Integer
    Private AbtastIntervall As Double
    Private ErrStatus As Boolean
    Private CorrectExe As Boolean
    Private BM_NNmini As Integer
    Private BM_LernAlgVisible As Integer
    Private _Performance(,,) As String
    Private _ConfigCount As Integer
    Private _NumberOfTestsets As Integer
    Private _TrainRecordsCount(,) As Integer
    Private _TestRecordsCount(,) As Integer

    ''' <summary>
    ''' Scans with InStr from position 2 onward and remembers each hit, so i ends at the last
    ''' separator. The search runs on a copy with / turned into \, but Left cuts the untouched
    ''' original, so forward slashes survive in the result.
    ''' </summary>
    Public Shared Function pathfile(ByVal filen As String) As String
        Dim i, j, h As Integer        ' Returns the pathname from a filename
        ' Returns the text before the last backslash or slash, without it: "C:\data\run.pat" gives
        ' "C:\data". With no backslash the result is "".
        h = 1
        While h > 0
            i = h
            h = InStr(h + 1, Replace(filen, "/", "\"), "\", CompareMethod.Binary)
        End While
        pathfile = Left(filen, i - 1)
        Return pathfile
    End Function
    ''' <summary>
    ''' Finds the last dot the same way pathfile finds the last separator and returns everything
    ''' after it: in "run.pat" the last dot is at 4, so j = 7 - 4 = 3 and Mid returns "pat".
    ''' </summary>
    Public Shared Function Extensionfile(ByVal filen As String) As String
        Dim i, j, h As Integer        ' Returns the extension from a full filename
        h = 1
        While h > 0
            i = h
            h = InStr(h + 1, filen, ".", CompareMethod.Binary)
        End While
        j = Len(filen) - i
        Extensionfile = ""
        If j >= 0 Then
            Extensionfile = Mid(filen, i + 1, j)
        End If
        Return Extensionfile
    End Function
    ''' <summary>
    ''' Returns the part between the last separator and the last dot. Mixing the 1-based InStr
    ''' position with the 0-based LastIndexOf makes k - i exactly the stem length: for
    ''' "C:\data\run.pat" the last backslash is at 8 and the dot at index 11, so j = 3 and
    ''' Mid(filen, 9, 3) gives "run". With no dot, k is -1 and the result stays empty; with no
    ''' separator, i stays 0 and the stem starts at the first character.
    ''' </summary>
    Public Shared Function appfile(ByVal filen As String) As String
        Dim i, j, h, k As Integer        ' Returns the filename from a full filnames
        appfile = ""
        ' Any exception inside this block is swallowed, and the function returns the empty string
        ' set just above.
        Try
            h = InStr(Replace(filen, "/", "\"), "\")
            While h > 0
                i = h
                h = InStr(h + 1, Replace(filen, "/", "\"), "\", CompareMethod.Binary)
            End While
            k = filen.LastIndexOf("."c)
            j = k - i
            appfile = ""
            If j >= 0 Then
                appfile = Mid(filen, i + 1, j)
            End If
        Catch
        End Try
        Return appfile
    End Function
    ''' <summary>
    ''' Fills SortPointer(1..n) with 1-based indices of Feld, ordered from largest to smallest, by a
    ''' repeated maximum search that costs n*n comparisons. Each maximum found is overwritten with a
    ''' sentinel so it cannot be picked again. On ties the lower index wins, because only a strictly
    ''' greater value replaces the current pick.
    ''' </summary>
    Public Shared Sub Sorter(ByVal Feld() As Single, ByVal n As Integer, ByVal aufab As Integer, ByVal abssort As Integer, ByRef SortPointer() As Integer)
        'Sortiert n Elemente eines Feldes Feld und publiziert die sortierten Ergebnisse in  SortPointer
        'aufab=0 -> Absteigen
        'aufab=1 -> Aufsteigend
        'abssort=0 -> es wird ohneBetragsbildung sortiert
        'abssort=1 -> es wird entsprechend Beträgen der Feldelemente sortiert
        ReDim SortPointer(n)
        Dim i, j, h As Integer
        Dim max, element, anz(), s, wert As Single
        ReDim anz(n)
        ' Example: Feld(1..3) = 2, -5, 7 gives 3, 1, 2 here, while abssort = 1 compares 2, 5, 7
        ' and gives 3, 2, 1.
        If abssort = 0 Then
            For j = 1 To n
                max = -1E+38
                For i = 1 To n
                    element = Feld(i)
                    s = Math.Abs(element)
                    If element > max Then
                        h = i
                        max = element
                    End If
                Next i
                SortPointer(j) = h
                ' Feld is an array, so even though it is passed ByVal this sentinel write lands in
                ' the caller's array; callers that still need their values in this mode must pass
                ' a copy.
                Feld(h) = -1E+38 'Jetzt hat man Schutz gegen Doppeleintragungen
            Next j
        End If
        If abssort = 1 Then
            For j = 1 To n
                'Abssort für Koeffizienten
                anz(j) = Math.Abs(Feld(j))
            Next j
            For j = 1 To n
                wert = -1.0F
                For i = 1 To n
                    s = anz(i)
                    If s > wert Then
                        h = i
                        wert = s
                    End If
                Next i
                SortPointer(j) = h
                anz(h) = -1.0F 'Jetzt hat man Schutz gegen Doppeleintragungen
            Next j
        End If
    End Sub

    ''' <summary>
    ''' Splits the given file name into path and stem and takes the header from the first line.
    ''' OpenPatFile then rebuilds the name as path\stem.pat, so any other extension in the argument
    ''' is replaced by .pat.
    ''' </summary>
    Public Function NNOpenPatfileF(ByRef PatFile As String) As Boolean
        'Function arbeitet nicht parallel
        applicationname = appfile(PatFile)
        path = pathfile(PatFile)
        namenzeile = 1
        OpenPatFile()
        NNOpenPatfileF = PatFileOpen
        Return NNOpenPatfileF
    End Function

    ''' <summary>
    ''' Reads the pattern file more than once: this first pass counts lines and fields to size every
    ''' per-column array, then readnames and readpattern reopen the file to fill them. Any run-time
    ''' error jumps to FehlerBehandlung, which sets errmes and closes file 10 while PatFileOpen
    ''' stays False.
    ''' </summary>
    Private Sub OpenPatFile()
        PatFileOpen = False
        'Siehe Optionseigenschaften für die Fehlerbehandlung ! (German + AllFiles)
        On Error GoTo FehlerBehandlung
        ' The local l shadows the class field l, so the line-length maximum kept here does not
        ' touch the output node count.
        Dim i, j, k, h, l As Integer
        PatFile = path & "\" & applicationname & ".pat"
        FileOpen(10, PatFile, OpenMode.Input)
        datages = 0
        k = 0
        l = 0
        Do Until EOF(10)
            datages = datages + 1
            linestring = LineInput(10)
            j = Len(linestring)
            ' An empty line ends the scan: it is removed from the count again, and no line after
            ' it is used for sizing.
            If j = 0 Then
                MsgBox(All_Labels(3801, Language) & datages)
                datages = datages - 1
                Exit Do
            End If
            If j > l Then
                l = j
            End If
            i = 1
            h = 0
            ' Counts fields as semicolons plus one: the loop runs once per semicolon and once more
            ' for the final failed search, so "a;b;c" gives h = 3. The search starts at i + 1 = 2,
            ' so a semicolon in the very first position is not counted.
            Do While i > 0 'fast wie bei read pattern aufbauen
                i = InStr(i + 1, linestring, ";", CompareMethod.Binary)
                h = h + 1
            Loop
            If h > k Then
                k = h
            End If
        Loop
        ' The decrement and the increment cancel, so paramsges ends up as the largest field count
        ' of any line.
        k = k - 1
        paramsges = k + 1
        spaltenzahl = paramsges ' Hier als Parameteranzahl übernommen
        FileClose(10)
        ReDim a(datages, paramsges)
        ReDim datasettyp(datages)
        ReDim complete(datages)
        ReDim namen(paramsges)
        ReDim min(paramsges)
        ReDim max(paramsges)
        ReDim mittel(paramsges)
        ReDim stdabw(paramsges)
        ReDim anzahl(paramsges)
        ReDim clnum(paramsges)
        ReDim clindex(paramsges)
        ReDim ea(paramsges)
        ReDim ap(paramsges)
        ReDim spaltenptr(paramsges)
        ReDim delayptr(paramsges)
        ReDim delayval(paramsges)
        ReDim transformtype(paramsges)
        ReDim median(paramsges)
        For i = 1 To paramsges
            anzahl(i) = 0
            namen(i) = "Parameter_" & i
        Next i
        ' The header is removed from the count only after the arrays above were sized, so those
        ' arrays keep room for it.
        datages = datages - namenzeile
        ' Both calls reopen the file on number 10, which was closed above, and rely on the sizes
        ' set here.
        readnames()
        readpattern()
        PatFileOpen = True
        Exit Sub
FehlerBehandlung:
        errmes = All_Labels(3802, Language)
        FileClose(10)
    End Sub

    ''' <summary>
    ''' Default property, so obj(i) reads or writes ea(i) directly. Setting a code this way changes
    ''' only the code: it neither reruns inout nor reshapes iozuordnung as Eingang and Ausgang do.
    ''' </summary>
    Default Public Property NNEA(ByVal i As Integer) As String
        Get
            NNEA = ea(i) 'Lese ea(i)
            Return NNEA
        End Get
        Set(ByVal value As String)
            ea(i) = value 'Setze einen Eingang, Ausgang oder Kennung
        End Set
    End Property

    ''' <summary>
    ''' With Language 3 the stored code is returned as it is; otherwise "A" becomes "O", "K" becomes
    ''' "M", and every other code becomes "I".
    ''' </summary>
    Public ReadOnly Property NNIO(ByVal i As Integer) As String
        Get
            If Language = 3 Then
                NNIO = ea(i) 'Lese ea(i)
            Else
                NNIO = "I"
                If ea(i) = "A" Then
                    NNIO = "O"
                End If
                If ea(i) = "K" Then
                    NNIO = "M"
                End If
            End If
            Return NNIO
        End Get
    End Property

    Public ReadOnly Property NNAP(ByVal i As Integer) As String
        Get
            NNAP = ap(i) 'Lese ap(i)
            Return NNAP
        End Get
    End Property

    Public ReadOnly Property NNClnum(ByVal i As Integer) As Integer
        Get
            NNClnum = clnum(i) 'Lese clnum(i)
            Return NNClnum
        End Get
    End Property

    Public ReadOnly Property NNMin(ByVal i As Integer) As Single
        Get
            NNMin = min(i) 'Lese min(i)
            Return NNMin
        End Get
    End Property
    ''' <summary>
    ''' Only codes 2 and 3 have their own labels; every other value, including 0 and 1, reports
    ''' "Lin".
    ''' </summary>
    Public ReadOnly Property TrafoType(ByVal i As Integer) As String
        Get
            Dim p As Integer = transformtype(i)
            TrafoType = "Lin"
            If p = 2 Then
                TrafoType = "Log"
            End If

            If p = 3 Then
                TrafoType = "Sig"
            End If
            Return TrafoType

        End Get
    End Property

    Public ReadOnly Property NNMax(ByVal i As Integer) As Single
        Get
            NNMax = max(i) 'Lese max(i)
            Return NNMax
        End Get
    End Property

    Public ReadOnly Property NNMittel(ByVal i As Integer) As Single
        Get
            NNMittel = mittel(i) 'Lese mittel(i)
            Return NNMittel
        End Get
    End Property
    Public ReadOnly Property NNStdabw(ByVal i As Integer) As Single
        Get
            NNStdabw = stdabw(i) 'Lese stdabw(i)
            Return NNStdabw
        End Get
    End Property
    Public ReadOnly Property NNMedian(ByVal i As Integer) As Single
        Get
            NNMedian = median(i) 'Lese median(i)
            Return NNMedian
        End Get
    End Property
    Public ReadOnly Property NNAnzahl(ByVal i As Integer) As Integer
        Get
            NNAnzahl = anzahl(i) 'Lese anzahl(i)
            Return NNAnzahl
        End Get
    End Property

    Public ReadOnly Property NNParamsges() As Integer
        Get
            NNParamsges = paramsges
            Return NNParamsges
        End Get
    End Property

    ''' <summary>
    ''' Indices are output position, then input position, as in iozuordnung; Eingang and Ausgang
    ''' move these entries when they insert or remove a row or a column.
    ''' </summary>
    Public Property NNIOZuordnung(ByVal i As Integer, ByVal j As Integer) As Integer
        Get
            NNIOZuordnung = iozuordnung(i, j) 'Lese ioZuordnung(i)
            Return NNIOZuordnung
        End Get
        Set(ByVal value As Integer)
            iozuordnung(i, j) = value 'Setze ioZuordnung(i)
        End Set
    End Property
    Public Property ParameterNames(ByVal i As Integer) As String
        Get
            ParameterNames = namen(i)
            Return ParameterNames
        End Get
        Set(ByVal Value As String)
            namen(i) = Value

        End Set
    End Property
    ''' <summary>
    ''' Turns column i into an input. When ap(i) is "A", it first finds i's row among the outputs
    ''' and lets inout rebuild the counts and maps. It then copies the saved matrix into the new
    ''' shape, dropping that output row and inserting a new input column filled with 1. The code
    ''' relies on ea(i) having been "A", so that i is found in outzuord.
    ''' </summary>
    Public Sub Eingang(ByRef i As Integer)
        If ea(i) = "E" Or ea(i) = "K" Then
            Exit Sub
        End If
        Dim j, h, oldin(,), mischz, ausgangnr, eingangnr As Integer
        ' The snapshot is taken before inout changes inpanz and outanz, because the rebuild reads
        ' the old positions from it.
        ReDim oldin(outanz, inpanz)
        For j = 1 To outanz
            For h = 1 To inpanz
                oldin(j, h) = iozuordnung(j, h)
            Next h
        Next j
        'ea(i) ist auf eingang zu setzen
        'Ausgang 
        'Ausgang muß von der outzuord zur inpzuord übertragen werden
        'Original Abfolge in outzuord einordnen
        'iozuordnung(k,j) neu zuweisen outzuord nur bis zum umzuordnenden Eingang
        'aufgrund der geänderten outzuord und des geänderten Ausgangs muß outzuord fortgesetzt werden
        'outzuord ist zu beschneiden auf die Parameter vom ersten umzuordnenden Eingang bis zum letzten Ausgang um den eliminierten Ausgang
        'inpzuord wird um den ausgewählten Eingang erweitert
        If ap(i) = "A" Then
            For j = 1 To outanz
                If outzuord(j) = i Then
                    ausgangnr = j
                End If
            Next j
            ea(i) = "E"
            inout()
            ReDim iozuordnung(outanz, inpanz)
            For j = 1 To inpanz
                If inpzuord(j) = i Then
                    eingangnr = j
                End If
            Next j
            ' Example: with outputs 1..3 and inputs 1..2, making output 2 the new input 2 gives
            ' new row 1 from old row 1 and new row 2 from old row 3. In each row, column 1 is old
            ' column 1, column 2 is 1, and column 3 is old column 2.
            For j = 1 To ausgangnr - 1
                For h = 1 To eingangnr - 1
                    iozuordnung(j, h) = oldin(j, h)
                Next h
                iozuordnung(j, eingangnr) = 1
                For h = eingangnr + 1 To inpanz
                    iozuordnung(j, h) = oldin(j, h - 1)
                Next h
            Next j
            For j = ausgangnr To outanz
                For h = 1 To eingangnr - 1
                    iozuordnung(j, h) = oldin(j + 1, h)
                Next h
                iozuordnung(j, eingangnr) = 1
                For h = eingangnr + 1 To inpanz
                    iozuordnung(j, h) = oldin(j + 1, h - 1)
                Next h
            Next j
        Else
            ' A column whose ap entry is not "A" is in neither map, so inout leaves inpanz and
            ' outanz unchanged and the matrix keeps its shape.
            ea(i) = "E"
            inout()
        End If
    End Sub
    ''' <summary>
    ''' Mirror of Eingang: the input column of i is removed from every row, and a new output row of
    ''' all 1s is inserted at i's position among the outputs. Rows above it keep their index, and
    ''' rows below it shift down by one.
    ''' </summary>
    Public Sub Ausgang(ByRef i As Integer)
        If ea(i) = "A" Or ea(i) = "K" Then
            Exit Sub
        End If
        Dim j, h, oldin(,), mischz, ausgangnr, eingangnr As Integer
        ReDim oldin(outanz, inpanz)
        For j = 1 To outanz
            For h = 1 To inpanz
                oldin(j, h) = iozuordnung(j, h)
            Next h
        Next j
        'ea(i) ist auf Ausgang zu setzen
        'Eingang muß von der inpzuord zur outzuord übertragen werden
        If ap(i) = "A" Then
            ' eingangnr must be found before inout runs, because afterwards i no longer appears in
            ' inpzuord.
            For j = 1 To inpanz
                If inpzuord(j) = i Then
                    eingangnr = j
                End If
            Next j
            ea(i) = "A"
            inout()
            ReDim iozuordnung(outanz, inpanz)
            For j = 1 To outanz
                If outzuord(j) = i Then
                    ausgangnr = j
                End If
            Next j
            For j = 1 To ausgangnr - 1
                For h = 1 To eingangnr - 1
                    iozuordnung(j, h) = oldin(j, h)
                Next h
                ' From eingangnr on, each column takes the old column one to the right, which
                ' drops the old input column. Example: with old inputs 1..3 and i at input 2, new
                ' columns 1 and 2 come from old columns 1 and 3.
                For h = eingangnr To inpanz
                    iozuordnung(j, h) = oldin(j, h + 1)
                Next h
            Next j
            For h = 1 To inpanz
                iozuordnung(ausgangnr, h) = 1
            Next h
            For j = ausgangnr + 1 To outanz
                For h = 1 To eingangnr - 1
                    iozuordnung(j, h) = oldin(j - 1, h)
                Next h
                For h = eingangnr To inpanz
                    iozuordnung(j, h) = oldin(j - 1, h + 1)
                Next h
            Next j
        Else
            ea(i) = "A"
            inout()
        End If

    End Sub
    ''' <summary>
    ''' Sets the code only: unlike Eingang and Ausgang, it neither calls inout nor reshapes
    ''' iozuordnung, so counts and maps are left as they were.
    ''' </summary>
    Public Sub Kennung(ByVal i As Integer)
        ea(i) = "K"
    End Sub
    ''' <summary>
    ''' Recomputes, from ea, ap and clnum, the column counts inpanz and outanz and the node counts m
    ''' and l, then rebuilds inpzuord and outzuord in file order. Example: input columns with clnum
    ''' 0, 0 and 3 give inpanz = 3 and m = 1 + 1 + 3 = 5. Only columns whose ap entry is "A" are
    ''' counted; a "K" column enters neither map.
    ''' </summary>
    Private Sub inout() ' Neue Eingänge neu gruppieren
        Dim j, i, h, k As Integer
        m = 0
        inpanz = 0
        For i = 1 To paramsges
            If ea(i) = "E" And ap(i) = "A" Then
                inpanz = inpanz + 1
                If clnum(i) = 0 Then
                    m = m + 1
                Else
                    m = m + clnum(i)
                End If
            End If
        Next i
        l = 0
        outanz = 0
        For i = 1 To paramsges
            If ea(i) = "A" And ap(i) = "A" Then
                outanz = outanz + 1
                If clnum(i) = 0 Then
                    l = l + 1
                Else
                    l = l + clnum(i)
                End If
            End If
        Next i
        ReDim inpzuord(inpanz)
        ReDim outzuord(outanz)
        j = 0
        k = 0
        For i = 1 To paramsges
            If ea(i) = "E" And ap(i) = "A" Then
                j = j + 1
                inpzuord(j) = i
            ElseIf ea(i) = "A" And ap(i) = "A" Then
                k = k + 1
                outzuord(k) = i
            End If
        Next i

        If dyntotzeit = 1 Then ' Nur, wenn eine echte Zeitdiskretisierung vorliegt, die nicht bei Null enden muß.
            j = 0
            For i = 1 To paramsges
                If delayval(i) = 0.0 Then
                    j = j + 1
                End If
            Next i
        End If
    End Sub 'Neue Eingänge neu gruppieren
    ''' <summary>
    ''' Reopens the pattern file, skips to line namenzeile and splits that line at semicolons into
    ''' namen(1..paramsges). Names are cut to 200 characters, and an empty field falls back to
    ''' Parameter_i.
    ''' </summary>
    Private Sub readnames()
        PatFile = path & "\" & applicationname & ".pat"
        FileOpen(10, PatFile, OpenMode.Input)
        Dim zeile, i, h, j, k, l As Integer
        Dim ln, names As String
        For zeile = 1 To namenzeile - 1
            ln = LineInput(10)
        Next zeile
        If namenzeile > 0 Then
            ln = LineInput(10)
            ' Mode 0 normalizes the header before splitting; mode 1 keeps it as it is and only
            ' shows a message when normalizing would change it.
            If ModusParameterUmlaute = 0 Then
                ln = StringNormalizer(ln)
            End If
            If ModusParameterUmlaute = 1 And ln <> StringNormalizer(ln) Then
                MsgBox(All_Labels(3803, Language))
            End If
            h = Len(ln)
            j = InStr(1, ln, ";", CompareMethod.Binary)
            names = Left(ln, j - 1)
            If names <> "" Then
                namen(1) = Left(names, 200)
            Else
                namen(1) = "Parameter_1"
            End If
            ' Middle fields lie between consecutive semicolons. When the header has fewer
            ' semicolons than there are columns, InStr returns 0, l turns negative, and the
            ' remaining names keep the defaults set in OpenPatFile. Example: "T;;Q" with three
            ' columns gives T, then Parameter_2 (k = 3, l = 0, empty field), then Q.
            For i = 2 To paramsges - 1
                k = InStr(j + 1, ln, ";", CompareMethod.Binary)
                l = k - j - 1
                If l >= 0 Then
                    names = Mid(ln, j + 1, l)
                    If names <> "" Then
                        namen(i) = Left(names, 200)
                    Else
                        namen(i) = "Parameter_" & i
                    End If
                    j = k
                End If
            Next i
            ' The last name is everything after the last semicolon consumed, taken with Right(ln,
            ' h - j); it is read only when the loop did not run out of semicolons.
            If l >= 0 Then
                l = h - j
                names = Right(ln, l)
                If names <> "" Then
                    namen(paramsges) = Left(names, 200)
                Else
                    namen(paramsges) = "Parameter_" & paramsges
                End If
            End If
        End If
        FileClose(10)
    End Sub 'Readnames
End Class
