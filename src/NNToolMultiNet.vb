''' <summary>
''' Chains nets (NNToolNet) and user modules (NNUserModule) into one model. Element 1 takes the
''' external inputs, each later element concatenates the outputs of up to three earlier elements,
''' and the outputs of flagged elements form one total output vector. MN_save and MN_load store the
''' layout as a text file, and MultinetInit then sizes the shared buffers. Records come from a
''' semicolon-separated file or from TransferRecord and pass through a shift register that supplies
''' delayed inputs. They also drive a bounded gradient-descent controller that moves selected inputs
''' toward setpoints. Arrays are used from index 1.
''' </summary>
Class NNToolMultiNet
    Public fileinputs As Integer
    Public fileoutputs As Integer
    Public InputFileLoaded As Boolean
    Public inputlen As Integer
    Public MNPrognose_Excel As Integer
    Public MNPrognose_OutFile As Integer
    Public MNPrognose_Error As Integer
    Public MultiNetLoaded As Boolean
    Public MultinetName As String
    Public NetNumber As Integer
    Public RecordIncomplete As Integer
    Public RecordNumber As Integer
    ''' <summary>
    ''' Filled by MultiNetPrognoseInputfile. For output m of the last element, column 2m-1 holds the
    ''' reference text and column 2m the prediction text. There is one row for each record that has
    ''' a reference value for that output.
    ''' </summary>
    Public results(,) As String
    ''' <summary>
    ''' outcount and outcountges both count the records with a reference value for output m of the
    ''' last element. Both are recreated at zero at the start of MultiNetPrognoseInputfile.
    ''' </summary>
    Public outcount() As Integer
    Public outcountges() As Integer
    ''' <summary>
    ''' For numeric outputs this holds the value written by NNToolNet.korrel. For class outputs it
    ''' holds the share of rows where the prediction text equals the reference text.
    ''' </summary>
    Public Korr() As Double
    ''' <summary>
    ''' AbsErr is the mean absolute error of each numeric output. RelErr ends as that mean in
    ''' percent of the parameter's NNMax-NNMin range.
    ''' </summary>
    Public AbsErr() As Double
    Public RelErr() As Double
    ''' <summary>
    ''' DataSetpointer(k, m) is the data row number of the k-th reference value of output m. It
    ''' links each results row back to its line in the input file.
    ''' </summary>
    Public DataSetpointer(,) As Integer
    ''' <summary>
    ''' Coefficients written by NNToolNet.ausgleichsgerade for each numeric output. bkoef also
    ''' decides the PredictionQuality level.
    ''' </summary>
    Public akoef() As Double
    Public bkoef() As Double
    ''' <summary>
    ''' 0, 1 or 2 for each output of the last element, set from the thresholds at the end of
    ''' MultiNetPrognoseInputfile. Outputs below both thresholds stay 0.
    ''' </summary>
    Public PredictionQuality() As Integer
    ''' <summary>
    ''' Chain elements, declared late-bound as Object so an NNToolNet and an NNUserModule can share
    ''' the same slot. Valid indexes run from 1 to alle_netze_count.
    ''' </summary>
    Dim alle_netze() As Object
    Dim alle_netze_count As Integer
    ''' <summary>
    ''' 1 marks an NNToolNet and 2 an NNUserModule. MN_load chooses the loader and the file
    ''' extension from this value.
    ''' </summary>
    Dim alle_netze_typ() As Integer
    ''' <summary>
    ''' alle_netze_inputquelle(slot, n) names up to three earlier elements whose whole output blocks
    ''' feed element n, gathered in slot order. A slot holding 0 is skipped.
    ''' </summary>
    Dim alle_netze_inputquelle(,) As Integer
    Dim alle_netze_FileInputParameter() As Integer
    Dim alle_Netze_xin() As String
    Dim alle_netze_yout() As String
    Dim alle_outputs_anz As Integer
    Dim application As String
    ''' <summary>
    ''' FileInpzuord(k) is the input-file column for input k of the input net. FileOutzuord(k) is
    ''' the column holding the reference for output k of the last element.
    ''' </summary>
    Dim FileInpzuord() As Integer
    Dim FileOutzuord() As Integer
    Dim intermediate_inputs() As String
    ''' <summary>
    ''' Start offset of each element's block in intermediate_outputs. MultiNetFunction writes it on
    ''' every evaluation.
    ''' </summary>
    Dim intermediate_output_index() As Integer
    ''' <summary>
    ''' Outputs of all elements placed back to back in chain order, flagged or not. This lets later
    ''' elements read the results of any earlier element.
    ''' </summary>
    Dim intermediate_outputs() As String
    ''' <summary>
    ''' Largest input or output count of any element. It sizes the per-element work vectors, which
    ''' every element reuses in turn.
    ''' </summary>
    Dim MaxVectorLength As Integer
    ''' <summary>
    ''' Number of the line that holds the column names, with data lines after it. InputFile_analyse
    ''' resets it to 1.
    ''' </summary>
    Dim MNInputFileNamenZeile As Integer
    Dim MNInputFileSpaltenCount As Integer
    Dim MNInputfileSpaltennamen() As String
    ''' <summary>
    ''' Column types: a value k &gt; 0 sends the column to input k of the input net, -k marks it as
    ''' the reference for output k of the last element, and 0 uses it for neither. The column maps
    ''' and the prognosis both read this scheme.
    ''' </summary>
    Dim MNInputFileSpaltentyp() As Integer
    ''' <summary>
    ''' Index of the element that reads the input file. InputFile_analyse sets it to the first
    ''' element whose first input source is 0.
    ''' </summary>
    Dim MNInputnetz As Integer
    Dim MultiNetInputFilename As String
    Dim MultiNetOutputFilename As String
    ''' <summary>
    ''' A value of OutputNetzNummer(n) &gt; 0 includes element n in the total output vector and in
    ''' AllOutputCounts.
    ''' </summary>
    Dim OutputNetzNummer() As Integer
    ''' <summary>
    ''' Folder of the multinet file, set by MultiNetLoad. OpenInputFile uses it as the second place
    ''' to look for the input file.
    ''' </summary>
    Dim path As String
    ''' <summary>
    ''' The columns of the current line, split at ';' and indexed by column number.
    ''' </summary>
    Dim Record() As String
    ''' <summary>
    ''' Work input vector for the element being evaluated. Using it means MultiNetFunction leaves
    ''' the caller's input array unchanged.
    ''' </summary>
    Dim XinCalc() As String
    ''' <summary>
    ''' Current input vector of the chain. The record readers fill it, and MultiNetEval, ZielFu and
    ''' the controller read it.
    ''' </summary>
    Dim xinputvector() As String
    ''' <summary>
    ''' Total output vector written by MultiNetEval, with AllOutputCounts entries.
    ''' </summary>
    Dim youtputvector() As String
    ''' <summary>
    ''' Register &gt; 0 means the register block is stored in the multinet file. SetRegisterLen sets
    ''' it to 1.
    ''' </summary>
    Public Register As Integer
    ''' <summary>
    ''' Number of rows in Reg. Row r holds the record r-1 steps older than the newest one.
    ''' </summary>
    Public RegisterLen As Integer
    Public MultiNetRegisterFilename As String
    Public MNRegisterFileSpaltenCount As Integer
    Dim MNRegisterFileSpaltennamen() As String
    ''' <summary>
    ''' RegInpzuord(n) is the register column for input n of the chain, and RegInpShift(n) is how
    ''' many rows back that input is read.
    ''' </summary>
    Dim RegInpzuord() As Integer
    ''' <summary>
    ''' RegOutzuord(n) is the register column holding the target for output n of the last element,
    ''' and RegOutShift(n) is its row delay.
    ''' </summary>
    Dim RegOutzuord() As Integer
    Dim RegInpShift() As Integer
    Dim RegOutShift() As Integer
    ''' <summary>
    ''' Shift register of raw text values. Row 1 is the newest record, and each new record pushes
    ''' the older rows down by one.
    ''' </summary>
    Dim Reg(,) As String
    ''' <summary>
    ''' Smallest input shift. It is recomputed before each file read so that the least delayed input
    ''' comes from row 1.
    ''' </summary>
    Dim MinInputShift As Integer
    ''' <summary>
    ''' Target values for the outputs of the last element, taken from the register. OffSetComp
    ''' compares them with the predictions.
    ''' </summary>
    Dim yOutTargetVector() As String
    ''' <summary>
    ''' Text of the first column of the first record, set by RegisterGetFirstRecord and
    ''' GetFirstRecord.
    ''' </summary>
    Public RegisterZeit As String
    Public ZielAnzNum As Integer
    ''' <summary>
    ''' Regelgroesse(i) is the index in the total output vector of controlled quantity i.
    ''' Sollwert(i) is the register column that holds its setpoint.
    ''' </summary>
    Dim Regelgroesse() As Integer
    Dim Sollwert() As Integer
    ''' <summary>
    ''' Type 1 ignores deviations where the output is below the setpoint, type 3 ignores those above
    ''' it, and any other value counts both sides. See ZielFu.
    ''' </summary>
    Dim SollwertTyp() As Integer
    ''' <summary>
    ''' Weight of each controlled quantity in ZielFu. MN_load defaults it to 1.
    ''' </summary>
    Public ZielFuGew() As Double
    Public StellAnzNum As Integer
    ''' <summary>
    ''' StellGroesse(n) is the position in the input vector of manipulated input n. StellMin and
    ''' StellMax clamp every value the controller tries for it.
    ''' </summary>
    Dim StellGroesse() As Integer
    Dim StellMin() As Double
    Dim StellMax() As Double
    ''' <summary>
    ''' Final manipulated values from the last Controller run, read through StellGr.
    ''' </summary>
    Dim Stellvalue() As Double
    ''' <summary>
    ''' Raw semicolon-separated record handed in through EvaluateRecord or TransferRecord.
    ''' GetFirstRecord and GetRecord parse it.
    ''' </summary>
    Public linestring As String
    ''' <summary>
    ''' Exponentially smoothed difference between target and prediction for each output of the last
    ''' element. OffSetComp maintains it, and ZielFu and PrognoseGr add it to predictions.
    ''' </summary>
    Dim yOffSetComp() As String
    ''' <summary>
    ''' Weight given to the newest offset difference. MN_load presets 0.2 before reading the stored
    ''' value.
    ''' </summary>
    Public OffSetAlpha As Double
    ''' <summary>
    ''' Weight of the previous register row in GetRecord's smoothing of numeric inputs. A value of 0
    ''' keeps each new value unchanged.
    ''' </summary>
    Public InputFilter As Double
    ''' <summary>
    ''' Maximum number of outer iterations in Controller.
    ''' </summary>
    Public MaxIterationen As Integer
    ''' <summary>
    ''' Set to 0 or to -10000 - n after GetRecord, where n is the last column whose value was
    ''' rejected.
    ''' </summary>
    Public MNErrorcode As Integer
    Dim LineRecord As String
    Dim NNCSerrcode As Integer
    ''' <summary>
    ''' Counts error-free TransferRecord calls up to 10000 and then wraps to 1. It holds MNErrorcode
    ''' after a rejected column, -100000 after an incomplete record and -1 after a runtime error.
    ''' </summary>
    Public NNCSerrcounter As Integer
    ''' <summary>
    ''' Shared by SetRegisterLen and regler, which both overwrite them before use.
    ''' </summary>
    Dim inpanz As Integer
    Dim outanz As Integer
    ''' <summary>
    ''' Full input vector built by regler: the current inputs with the manipulated positions
    ''' replaced by the controller result.
    ''' </summary>
    Public xinp() As String
    Public YRegel() As String
    ''' <summary>
    ''' True makes the next record call fill the whole register from that record instead of shifting
    ''' it. The call then sets it back to False.
    ''' </summary>
    Public FirstRecordYes As Boolean
    ''' <summary>
    ''' Restabw is 100 times the square root of the final objective, and Reduktionsfaktor is the
    ''' start objective over the final one. regler sets both.
    ''' </summary>
    Public Restabw As Double
    Public Reduktionsfaktor As Double
    Public Iterationsschritte As Integer
    ''' <summary>
    ''' Row offset used when choosing which register row feeds each input. GetFirstRecord sets it to
    ''' the largest shift of any manipulated input.
    ''' </summary>
    Dim ActualRecordShift As Integer
    Public Version As Integer

    ''' <summary>
    ''' Only Version is set here. Counts start at 0 and arrays stay unallocated until a load or add
    ''' call.
    ''' </summary>
    Sub New()
        Version = 14
    End Sub

    ''' <summary>
    ''' Loads a net file and appends it as the new last element only if NetzGeladen reports success.
    ''' The grown slots are 0, so the new element has no input sources and no output flag until they
    ''' are set.
    ''' </summary>
    Public Sub add_net(ByRef FileName As String)
        Dim nnet As New NNToolNet
        Dim path As String
        Dim app As String                      'Datei und Pfadnamen vorbereiten
        path = NNToolNet.pathfile(FileName)
        app = NNToolNet.appfile(FileName)
        nnet.NNLoadF(FileName)                         '1. Aufruf der Datei READ
        If nnet.NetzGeladen Then                       'Netz erfolgreich geladen
            alle_netze_count = alle_netze_count + 1
            ' ReDim Preserve keeps the existing elements. For the two-dimensional source table
            ' only the last dimension grows, which Preserve allows.
            ReDim Preserve alle_netze(alle_netze_count)        'Netz dazuladen
            alle_netze(alle_netze_count) = nnet
            ReDim Preserve alle_netze_typ(alle_netze_count)
            alle_netze_typ(alle_netze_count) = 1
            ReDim Preserve alle_netze_inputquelle(3, alle_netze_count)
            ReDim Preserve OutputNetzNummer(alle_netze_count)
        End If
    End Sub
    ''' <summary>
    ''' Swaps the element at NetNumber, which the caller sets beforehand, for a newly loaded net.
    ''' Its sources, output flag and type entry stay as they were, and a failed load keeps the old
    ''' element and shows a message.
    ''' </summary>
    Public Sub change_net(ByRef filename As String)
        Dim nnet As New NNToolNet
        Dim path As String
        Dim app As String                      'Datei und Pfadnamen vorbereiten
        path = pathfile(filename)
        app = appfile(filename)
        nnet.NNLoadF(filename)                         '1. Aufruf der Datei READ
        If nnet.NetzGeladen Then
            alle_netze(NetNumber) = Nothing
            alle_netze(NetNumber) = nnet
        Else
            MsgBox(All_Labels(3701, Language))
        End If

    End Sub
    ''' <summary>
    ''' Removes only the last element by shrinking the arrays by one. The other elements keep their
    ''' indexes and settings.
    ''' </summary>
    Public Sub delete_net()
        alle_netze_count = alle_netze_count - 1
        ReDim Preserve alle_netze(alle_netze_count)
        ReDim Preserve alle_netze_inputquelle(3, alle_netze_count)

        ReDim Preserve OutputNetzNummer(alle_netze_count)

    End Sub
    ''' <summary>
    ''' Writes the layout in exactly the order MN_load reads it back, and an empty name writes
    ''' nothing. WriteLine puts each value on its own line with strings in quotes. MN_load therefore
    ''' reads strings with Input and numbers with LineInput.
    ''' </summary>
    Public Sub MN_save(ByRef spfile As String)
        Dim n, m, i As Integer
        If spfile <> "" Then
            Dim nr As Integer
            nr = 10                        'File Nummer

            ' Fixed file number 10. The Finally below closes it even when a write fails.
            FileOpen(nr, spfile, OpenMode.Output)
            Try
            WriteLine(nr, alle_netze_count)                 'Anzahl der Netze
            ' For each element: folder, name and type. MN_load rebuilds the element file path from
            ' the folder and name.
            For n = 1 To alle_netze_count
                WriteLine(nr, alle_netze(n).path)         'Pfad
                WriteLine(nr, alle_netze(n).applicationname)   'Name
                WriteLine(nr, alle_netze_typ(n))              'Netz Typ
            Next

            ' Three source slots per element, written element by element.
            For n = 1 To alle_netze_count             'Inputquellen

                For m = 1 To 3
                    WriteLine(nr, alle_netze_inputquelle(m, n))
                Next
            Next
            WriteLine(nr, MultiNetInputFilename)            'File  Input
            WriteLine(nr, MNInputFileSpaltenCount)          'Spaltenanzahl InputFile
            For n = 1 To MNInputFileSpaltenCount
                WriteLine(nr, MNInputFileSpaltentyp(n))                    'Spaltenparameter
            Next
            For n = 1 To MNInputFileSpaltenCount
                WriteLine(nr, MNInputfileSpaltennamen(n))      'Spaltenüberschrift Input-File
            Next
            WriteLine(nr, MNInputnetz)                  'Netz InputDatei verwalten
            WriteLine(nr, MNInputFileNamenZeile)        'Zeilennummer Parameter Name in InputFile
            For n = 1 To alle_netze_count                   'Outputquellen
                WriteLine(nr, OutputNetzNummer(n))
            Next
            WriteLine(nr, fileinputs)                   'Eingangsgrößen aus Datei
            WriteLine(nr, fileoutputs)                  'Ausgangsgrössen aus Datei
            WriteLine(nr, MultiNetOutputFilename)      'Name des Outputfiles des Netzes

            'Register

            WriteLine(nr, Register)

            ' Side effect: inputlen takes element 1's input count, which also sets how many
            ' register input entries are written.
            inputlen = alle_netze(1).InputCount                'Zeilenlänge des MultiNetz
            Dim outputlen As Integer
            ' The output lists follow the last element's output count. MN_load sizes them the same
            ' way, so both sides agree on the entry count.
            outputlen = alle_netze(alle_netze_count).OutputCount

            ' The register block is present only when Register > 0. MN_load checks the same stored
            ' value before reading it.
            If Register > 0 Then
                WriteLine(nr, RegisterLen)
                WriteLine(nr, MultiNetRegisterFilename)         'Name des Registerfiles des Netzes
                WriteLine(nr, MNRegisterFileSpaltenCount)       'Spaltenanzahl Registerfile
                For n = 1 To MNRegisterFileSpaltenCount
                    WriteLine(nr, MNRegisterFileSpaltennamen(n))
                Next
                For n = 1 To inputlen                           'Inputparameterzuordnung
                    WriteLine(nr, RegInpzuord(n))
                Next
                For n = 1 To outputlen                           'Outputparameterzuordnung
                    WriteLine(nr, RegOutzuord(n))
                Next
                For n = 1 To inputlen
                    WriteLine(nr, RegInpShift(n))
                Next
                For n = 1 To outputlen
                    WriteLine(nr, RegOutShift(n))
                Next
                WriteLine(nr, ZielAnzNum)
                For n = 1 To ZielAnzNum
                    WriteLine(nr, Regelgroesse(n))
                Next
                For n = 1 To ZielAnzNum
                    WriteLine(nr, Sollwert(n))
                Next
                For n = 1 To ZielAnzNum
                    WriteLine(nr, SollwertTyp(n))
                Next

                WriteLine(nr, StellAnzNum)
                For n = 1 To StellAnzNum
                    WriteLine(nr, StellGroesse(n))
                Next
                For n = 1 To StellAnzNum
                    WriteLine(nr, StellMin(n))
                Next
                For n = 1 To StellAnzNum
                    WriteLine(nr, StellMax(n))
                Next
                WriteLine(nr, InputFilter)
                WriteLine(nr, OffSetAlpha)
                WriteLine(nr, MaxIterationen)
                ' The weights come last so that a file ending after MaxIterationen can still be
                ' read. MN_load then keeps weight 1.
                For n = 1 To ZielAnzNum
                    WriteLine(nr, ZielFuGew(n))
                Next
            End If
            Finally
                FileClose(nr)
            End Try
            ' Recorded only after the file was fully written and closed.
            MultinetName = spfile
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole chain from a file written by MN_save, reading fields strictly in the same
    ''' order, so a wrong count shifts every later read. An element file that cannot be loaded from
    ''' its stored folder is tried in the multinet file's folder. If both tries fail, only a message
    ''' is shown and loading continues.
    ''' </summary>
    Private Sub MN_load(ByRef spfile As String)
        Dim nnet As New NNToolNet
        Dim UM As New NNUserModule
        Dim m, n, i As Integer
        Dim applicationname As String
        Dim path As String
        Dim nr As Integer
        Dim erg As Boolean
        Dim netpath As String
        Dim mypath As String
        MultiNetLoaded = False

        mypath = NNToolNet.pathfile(spfile)
        nr = 100                   'File Nummer

        ' File number 100. Finally closes it, but an exception still reaches the caller with
        ' MultiNetLoaded left False.
        FileOpen(nr, spfile, OpenMode.Input)
        Try
        Input(nr, alle_netze_count)
        ReDim alle_netze(alle_netze_count)
        ReDim alle_netze_typ(alle_netze_count)
        ReDim alle_netze_inputquelle(3, alle_netze_count)
        ReDim OutputNetzNummer(alle_netze_count)
        For n = 1 To alle_netze_count                     'Netz Datei
            path = ""
            applicationname = ""
            Input(nr, path)
            Input(nr, applicationname)
            ' LineInput returns text, which is converted implicitly to the stored integer.
            alle_netze_typ(n) = LineInput(nr)           'Netz Typ
            If alle_netze_typ(n) = 1 Then               'Netz
                alle_netze(n) = New NNToolNet
                With alle_netze(n)
                    ' Stored folder, then name, then .dsc. For example, folder nets and name temp
                    ' give nets\temp.dsc.
                    netpath = path & "\" & applicationname & ".dsc"
                    erg = .nnloadf(netpath)

                    If erg = True Then
                        .path = NNToolNet.pathfile(netpath)
                        .applicationname = NNToolNet.appfile(netpath)
                    Else
                        ' Second try: the same name in the folder of the multinet file, so a set
                        ' of files moved together still loads.
                        netpath = NNToolNet.pathfile(spfile) & "\" & applicationname & ".dsc"
                        erg = .nnloadf(netpath)
                        If erg = True Then
                            .path = NNToolNet.pathfile(netpath)
                            .applicationname = NNToolNet.appfile(netpath)
                        Else
                            MsgBox(All_Labels(3703, Language) & applicationname)
                        End If
                    End If

                End With
            End If
            ' User modules load the same way, from .mod files through umloadf.
            If alle_netze_typ(n) = 2 Then               'User-Defined module
                alle_netze(n) = New NNUserModule
                With alle_netze(n)
                    netpath = path & "\" & applicationname & ".mod"
                    erg = .umloadf(netpath)

                    If erg = True Then
                        .path = NNToolNet.pathfile(netpath)
                        .applicationname = NNToolNet.appfile(netpath)
                    Else
                        netpath = NNToolNet.pathfile(spfile) & "\" & applicationname & ".mod"
                        erg = .umloadf(netpath)
                        If erg = True Then
                            .path = NNToolNet.pathfile(netpath)
                            .applicationname = NNToolNet.appfile(netpath)
                        Else
                            MsgBox(All_Labels(3703, Language) & applicationname)

                        End If
                    End If
                End With
            End If
        Next
        ' Source slots, read in the order MN_save wrote them.
        For n = 1 To alle_netze_count                   'Inputquellen
            For m = 1 To 3
                alle_netze_inputquelle(m, n) = LineInput(nr)
            Next
        Next
        Input(nr, MultiNetInputFilename)                'File  Input
        ' CheckIOFile replaces the name with the same file name in the multinet folder when the
        ' stored path cannot be opened and read.
        CheckIOFile(MultiNetInputFilename, mypath)
        MNInputFileSpaltenCount = LineInput(nr)
        ReDim MNInputFileSpaltentyp(MNInputFileSpaltenCount)
        ReDim MNInputfileSpaltennamen(MNInputFileSpaltenCount)
        For n = 1 To MNInputFileSpaltenCount
            MNInputFileSpaltentyp(n) = LineInput(nr)                         'Spaltenparameter
        Next
        For n = 1 To MNInputFileSpaltenCount
            Input(nr, MNInputfileSpaltennamen(n))           'Spaltenüberschrift Input-File
        Next
        MNInputnetz = LineInput(nr)                     'Netz InputDatei verwalten
        MNInputFileNamenZeile = 1                         'Default
        ' The default of 1 is replaced at once by the stored line number.
        MNInputFileNamenZeile = LineInput(nr)           'Zeilennummer Parameter Name in InputFile
        For n = 1 To alle_netze_count                   'Outputquellen
            OutputNetzNummer(n) = LineInput(nr)
        Next
        fileinputs = LineInput(nr)                      'InputAnzahl aus Datei < 0 fileinputs =0
        fileoutputs = LineInput(nr)                     'OutputAnzahl aus Datei < 0 fileoutputs =0
        Input(nr, MultiNetOutputFilename)               'Name des Outputfiles des netzes
        CheckIOFile(MultiNetOutputFilename, mypath)


        'Register-Initialisieren
        Dim netinputlen As Integer
        ' Input lengths come from element 1 and output lengths from the last element, matching how
        ' MN_save wrote the lists.
        netinputlen = NetInputCounts(1)               'Länge der InputZeile
        Dim outputlen As Integer
        ' AllOutputCounts depends on OutputNetzNummer, which was already read above.
        outputlen = AllOutputCounts                   'Länge der Outputzeile
        inputlen = netinputlen
        Dim lennet As Integer
        lennet = alle_netze(alle_netze_count).OutputCount

        Register = LineInput(nr)
        If Register > 0 Then
            RegisterLen = LineInput(nr)                                   'Tiefe des Registers
            Input(nr, MultiNetRegisterFilename)                           'Name des Registerfiles des netzes
            CheckIOFile(MultiNetRegisterFilename, mypath)
            MNRegisterFileSpaltenCount = LineInput(nr)               'Spaltenanzahl Registerfile
            ReDim MNRegisterFileSpaltennamen(MNRegisterFileSpaltenCount)
            For n = 1 To MNRegisterFileSpaltenCount
                Input(nr, MNRegisterFileSpaltennamen(n))
            Next
            ' ReDim allocates the register lists here, so no earlier RegisterInit call is needed
            ' after loading.
            ReDim RegInpzuord(netinputlen)
            ReDim RegOutzuord(lennet)
            ReDim RegInpShift(netinputlen)
            ReDim RegOutShift(lennet)
            For n = 1 To netinputlen                           'Inputparameterzuordnung
                RegInpzuord(n) = LineInput(nr)
            Next
            For n = 1 To lennet                           'Outputparameterzuordnung
                RegOutzuord(n) = LineInput(nr)
            Next
            For n = 1 To netinputlen
                RegInpShift(n) = LineInput(nr)
            Next
            For n = 1 To lennet
                RegOutShift(n) = LineInput(nr)
            Next

            ZielAnzNum = 0
            StellAnzNum = 0
            ZielAnzNum = LineInput(nr)                          'Anzahl der Zielgroessen
            ReDim Regelgroesse(ZielAnzNum)
            ReDim Sollwert(ZielAnzNum)
            ReDim SollwertTyp(ZielAnzNum)
            ReDim ZielFuGew(ZielAnzNum)
            For n = 1 To ZielAnzNum
                Regelgroesse(n) = LineInput(nr)
            Next
            For n = 1 To ZielAnzNum
                Sollwert(n) = LineInput(nr)
            Next
            For n = 1 To ZielAnzNum
                SollwertTyp(n) = LineInput(nr)
            Next
            ' Every weight is 1 unless the file carries weights at its end.
            For n = 1 To ZielAnzNum                              'default
                ZielFuGew(n) = 1
            Next
            StellAnzNum = LineInput(nr)
            ReDim StellGroesse(StellAnzNum)
            ReDim StellMin(StellAnzNum)
            ReDim StellMax(StellAnzNum)
            For n = 1 To StellAnzNum
                StellGroesse(n) = LineInput(nr)
            Next
            For n = 1 To StellAnzNum
                Input(nr, StellMin(n))
            Next
            For n = 1 To StellAnzNum
                Input(nr, StellMax(n))
            Next
            ' Defaults are set before reading, and the stored values replace them.
            InputFilter = 0
            OffSetAlpha = 0.2
            Input(nr, InputFilter)                                  'InputFilter
            Input(nr, OffSetAlpha)
            MaxIterationen = 200
            MaxIterationen = LineInput(nr)
            ' Weights are read only when data remains after MaxIterationen.
            If Not EOF(nr) Then                                   'neu Zielfunktion
                For n = 1 To ZielAnzNum
                    Input(nr, ZielFuGew(n))
                Next
            End If
        End If
        Finally
            FileClose(nr)
        End Try
        ' Runs after the file is closed: the buffers are sized first, then the input vector is
        ' resized to the input net's count, which can differ from element 1's.
        MultinetInit()
        MultinetName = spfile
        inputlen = NetInputCounts(InputNetIndex)        'Init Registeryfile-Verwaltung
        ReDim xinputvector(inputlen)
        ReDim youtputvector(AllOutputCounts)
        ' Set last, so it is True only when every step above finished without an exception.
        MultiNetLoaded = True
    End Sub

    ''' <summary>
    ''' Reads the header line of the input file twice: first to count the columns as the number of
    ''' ';' plus one, then to take the names. For example, time;a;b gives three columns named time,
    ''' a and b. An empty name becomes Parameter_k, and the recreated type list sets every column
    ''' type back to 0. Any error closes file 200 and shows a message.
    ''' </summary>
    Public Sub InputFile_analyse()
        On Error GoTo AnalErr 'Routine zur Fehlerbehandlung aufrufen.
        Dim nr As Integer                               'directory öffnen
        Dim j As Integer                                'Anzahl der Spalten
        Dim lauf As Integer                             'Laufvariable
        Dim maxlen As Integer                           'max Länge eines Strings
        Dim flen As Integer                             'Länge eines Strings
        Dim string1 As String
        Dim spaltenname As String
        Dim c As Integer
        Dim spzei As Integer
        Dim spzeileEnd As Integer
        Dim spzeile As Integer
        Dim anzahlspalten As Integer
        Dim spaltencount As Integer
        Dim fname As String
        fname = MultiNetInputFilename
        ' Always 1 here, so the names are read from the first line of the file.
        MNInputFileNamenZeile = 1
        FileOpen(200, fname, OpenMode.Input)            'File oeffnen

        For lauf = 1 To MNInputFileNamenZeile - 1
            string1 = LineInput(200)                    'ueberlesen bis zum Namenszeile
        Next

        j = 0
        maxlen = 0
        c = c + 1
        string1 = LineInput(200)                        'Zeile aus file lesen
        string1 = NNToolNet.StringNormalizer(string1)  'string ohne Leerzeichen und SteuerZeichen
        flen = Len(string1)
        If flen > maxlen Then maxlen = flen
        'Spalten zählen und Spaltennamen lesen
        spaltencount = 0
        anzahlspalten = 0
        ' InStr returns 0 after the last ';', which ends the loop. For time;a;b it finds positions
        ' 5 and 7 and then 0, giving three passes.
        Do
            spaltencount = InStr(spaltencount + 1, string1, ";")
            anzahlspalten = anzahlspalten + 1
        Loop While spaltencount > 0
        If anzahlspalten > j Then j = anzahlspalten
        ' Subtracting one and adding it back leaves the count equal to the number of passes.
        j = j - 1
        MNInputFileSpaltenCount = j + 1
        FileClose(200)
        ReDim MNInputfileSpaltennamen(MNInputFileSpaltenCount)
        ReDim MNInputFileSpaltentyp(MNInputFileSpaltenCount)
        FileOpen(200, fname, OpenMode.Input) 'File  oeffnen
        For lauf = 1 To MNInputFileNamenZeile - 1
            string1 = LineInput(200)        'file bis zur Namenszeile überlesen
        Next

        string1 = LineInput(200)                    'erste Zeile mit Namen aus File
        string1 = NNToolNet.StringNormalizer(string1)
        flen = Len(string1)
        spzeile = InStr(1, string1, ";")
        ' A header without any ';' gives spzeile 0 and a negative length. That raises an error,
        ' which is handled at AnalErr.
        spaltenname = Left$(string1, spzeile - 1)
        If spaltenname = "" Then
            spaltenname = "Parameter_1"
        End If
        MNInputfileSpaltennamen(1) = spaltenname
        ' Handles the middle columns only. The last column has no ';' after it and is handled
        ' below.
        For lauf = 2 To MNInputFileSpaltenCount - 1
            spzeileEnd = InStr(spzeile + 1, string1, ";")
            spzei = spzeileEnd - spzeile - 1
            If spzei >= 0 Then
                spaltenname = Mid$(string1, spzeile + 1, spzei)
                If spaltenname = "" Then
                    spaltenname = "Parameter_" & CStr(lauf)
                End If
                MNInputfileSpaltennamen(lauf) = spaltenname
                spzeile = spzeileEnd
            End If
        Next

        ' After the loop, lauf equals the column count. With 3 columns the loop runs once, for
        ' lauf = 2, and exits with lauf = 3, so the last name lands in the last slot.
        If spzei >= 0 Then
            spzei = flen - spzeile
            spaltenname = Right(string1, spzei)
            If spaltenname = "" Then
                spaltenname = "Parameter_" & CStr(MNInputFileSpaltenCount)
            End If
            MNInputfileSpaltennamen(lauf) = spaltenname
        End If

        FileClose(200)                                  'File schliessen
        ' The input net is the first element with no first input source. If no element qualifies,
        ' MNInputnetz keeps its previous value.
        For lauf = 1 To alle_netze_count
            If alle_netze_inputquelle(1, lauf) = 0 Then
                MNInputnetz = lauf
                Exit For
            End If
        Next
        Exit Sub

AnalErr:
        FileClose(200)
        MsgBox(All_Labels(3704, Language))
    End Sub
    Public ReadOnly Property NetCounts() As Integer          'Anzahl der loaded Netze
        Get
            NetCounts = alle_netze_count
        End Get
    End Property
    Public ReadOnly Property MultiNetMaxVectorlen() As Integer     'maxVektorlength
        Get
            MultiNetMaxVectorlen = MaxVectorLength
        End Get
    End Property
    ''' <summary>
    ''' Default indexed property, so obj(i) returns the folder of element i.
    ''' </summary>
    Default Public ReadOnly Property NetPath(ByVal i As Integer) As String          'Netzpath
        Get
            NetPath = alle_netze(i).path
        End Get
    End Property
    Public ReadOnly Property NetApplication(ByVal i As Integer) As String       'Netzapplicationname
        Get
            NetApplication = alle_netze(i).applicationname
        End Get
    End Property
    Public ReadOnly Property NetType(ByVal i As Integer) As Integer         'NetzTypnummer
        Get
            NetType = alle_netze_typ(i)
        End Get
    End Property
    Public ReadOnly Property NetInputCounts(ByVal i As Integer) As Integer       'Netz Inputanzahl
        Get
            NetInputCounts = alle_netze(i).InputCount
        End Get
    End Property
    Public ReadOnly Property NetOutputCounts(ByVal i As Integer) As Integer       'Netz Outputanzahl
        Get
            NetOutputCounts = alle_netze(i).OutputCount
        End Get
    End Property
    Public Property OutputNetNumber(ByVal i As Integer) As Integer      'Outputnetznumerbefehle
        Get
            OutputNetNumber = OutputNetzNummer(i)
        End Get

        Set(ByVal Value As Integer)
            OutputNetzNummer(i) = Value
        End Set
    End Property
    Public Property InputFile() As String            'Multinetz MultinetInputfile
        Get
            InputFile = MultiNetInputFilename
        End Get
        Set(ByVal Value As String)
            MultiNetInputFilename = Value
        End Set
    End Property
    Public Property OutputFile() As String            'Multinetz MultinetOUTputfile
        Get
            OutputFile = MultiNetOutputFilename
        End Get
        Set(ByVal Value As String)

            MultiNetOutputFilename = Value
        End Set
    End Property
    Public Property InputSource(ByVal i As Integer, ByVal j As Integer) As Integer      'Netz InputQuelle
        Get
            InputSource = alle_netze_inputquelle(i, j)
        End Get

        Set(ByVal Value As Integer)
            alle_netze_inputquelle(i, j) = Value
        End Set
    End Property
    Public Property InputFileColumnCounts() As Integer        'MultinetInputfile Spalten Counts
        Get
            InputFileColumnCounts = MNInputFileSpaltenCount
        End Get
        Set(ByVal value As Integer)
            MNInputFileSpaltenCount = value
        End Set
    End Property
    Public ReadOnly Property InputFileNamesLine() As Integer     'MultinetInputfile Zeile mit den Spaltenüberschriften
        Get
            InputFileNamesLine = MNInputFileNamenZeile
        End Get
    End Property
    Public ReadOnly Property InputFileColumnNames(ByVal i As Integer) As String    'Name der Inputfilespalte i
        Get
            InputFileColumnNames = MNInputfileSpaltennamen(i)
        End Get
    End Property
    Public Property InputFileColumnTyp(ByVal i As Integer) As Integer    'Typ der Inputfilespalte i
        Get
            InputFileColumnTyp = MNInputFileSpaltentyp(i)
        End Get
        Set(ByVal Value As Integer)
            MNInputFileSpaltentyp(i) = Value
        End Set
    End Property
    Public ReadOnly Property InputNetIndex() As Integer          'InputNetz im Multinetz
        Get
            InputNetIndex = MNInputnetz
        End Get
    End Property
    Public ReadOnly Property InputNames(ByVal i As Integer, ByVal j As Integer) As String       'Inputname eines InputNetzes
        Get
            InputNames = alle_netze(i).InputNames(j)
        End Get
    End Property
    Public ReadOnly Property OutputNames(ByVal i As Integer, ByVal j As Integer) As String     'Outputname eines Netzes
        Get
            OutputNames = alle_netze(i).OutputNames(j)
        End Get
    End Property
    Public ReadOnly Property OutputCounts(ByVal i As Integer) As Integer             'Netz OutputCounts
        Get
            OutputCounts = alle_netze(i).OutputCount
        End Get
    End Property
    ''' <summary>
    ''' Sums the output counts of the flagged elements in chain order and caches the sum in
    ''' alle_outputs_anz. For example, outputs 2, 3 and 1 with flags on elements 2 and 3 give 4.
    ''' </summary>
    Public ReadOnly Property AllOutputCounts() As Integer            'Netzwerk OutputCounts
        Get
            Dim n, oanz As Integer
            oanz = 0
            For n = 1 To alle_netze_count
                If OutputNetzNummer(n) > 0 Then
                    oanz = oanz + alle_netze(n).OutputCount
                End If
            Next
            alle_outputs_anz = oanz
            AllOutputCounts = oanz
        End Get
    End Property
    ''' <summary>
    ''' Walks the flagged elements in chain order, numbering their outputs, until the running number
    ''' reaches i. In the example above, i = 4 is the only output of element 3. An i beyond the
    ''' total returns an empty string.
    ''' </summary>
    Public ReadOnly Property AllOutputNames(ByVal i As Integer) As String            'Netzwerk OutputNames
        Get
            Dim o As Integer
            Dim j As Integer
            Dim n As Integer
            Dim onr As Integer
            Dim name As String
            onr = 0
            name = ""
            For j = 1 To alle_netze_count
                If OutputNetzNummer(j) > 0 Then
                    o = alle_netze(j).OutputCount
                    For n = 1 To o
                        onr = onr + 1
                        If onr = i Then
                            name = alle_netze(j).OutputNames(n)
                            AllOutputNames = name
                            Exit Property
                        End If
                    Next
                End If
            Next
            AllOutputNames = name
        End Get
    End Property
    ''' <summary>
    ''' Same walk as AllOutputNames. The element's output index is mapped to its parameter index by
    ''' OutputParentIndex, and that parameter's class count is returned; 0 means numeric, as tested
    ''' elsewhere. An i beyond the total returns 0.
    ''' </summary>
    Public ReadOnly Property AllOutputClnum(ByVal i As Integer) As Integer           'Netzwerk Output Classnummer
        Get
            Dim n, j, o As Integer
            Dim onr As Integer
            Dim cl As Integer

            onr = 0
            For j = 1 To alle_netze_count
                If OutputNetzNummer(j) > 0 Then
                    o = alle_netze(j).OutputCount
                    For n = 1 To o
                        onr = onr + 1
                        If onr = i Then
                            cl = alle_netze(j).OutputParentIndex(n)
                            AllOutputClnum = alle_netze(j).NNClnum(cl)
                            Exit Property
                        End If
                    Next
                End If
            Next
        End Get
    End Property
    ''' <summary>
    ''' Same walk, returning NNMin of the output's parameter. ZielFu and MultiNetDerivScale use
    ''' AllOutputMax minus AllOutputMin as the output's range.
    ''' </summary>
    Public ReadOnly Property AllOutputMin(ByVal i As Integer) As Double            'Netzwerk Output Minimum
        Get
            Dim n, j, onr, o, ioz As Integer
            onr = 0
            For j = 1 To alle_netze_count
                If OutputNetzNummer(j) > 0 Then
                    o = alle_netze(j).OutputCount
                    For n = 1 To o
                        onr = onr + 1
                        If onr = i Then
                            ioz = alle_netze(j).Outputparentindex(n)
                            AllOutputMin = alle_netze(j).NNMin(ioz)
                            Exit Property
                        End If
                    Next
                End If
            Next
        End Get
    End Property
    Public ReadOnly Property AllOutputMax(ByVal i As Integer) As Double            'Netzwerk Output Maximum
        Get
            Dim n, j, onr, o, ioz As Integer
            onr = 0
            For j = 1 To alle_netze_count
                If OutputNetzNummer(j) > 0 Then
                    o = alle_netze(j).OutputCount
                    For n = 1 To o
                        onr = onr + 1
                        If onr = i Then
                            ioz = alle_netze(j).Outputparentindex(n)
                            AllOutputMax = alle_netze(j).NNMax(ioz)
                            Exit Property
                        End If
                    Next
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Maps input j of element i to its parameter index. MultiMin, MultiMax, MultiClnum and the
    ''' other parameter properties take that parameter index as j.
    ''' </summary>
    Public ReadOnly Property MultiInpzuord(ByVal i As Integer, ByVal j As Integer) As Integer       'Multinetz Inpzuord
        Get
            MultiInpzuord = alle_netze(i).inputparentindex(j)
        End Get
    End Property
    Public ReadOnly Property MultiOutzuord(ByVal i As Integer, ByVal j As Integer) As Integer      'Multinetz Outzuord
        Get
            MultiOutzuord = alle_netze(i).outputparentindex(j)
        End Get
    End Property
    ''' <summary>
    ''' NNMin and NNMax are narrowed to Single here.
    ''' </summary>
    Public ReadOnly Property MultiMin(ByVal i As Integer, ByVal j As Integer) As Single        'Multinetz Min
        Get
            MultiMin = alle_netze(i).NNMin(j)
        End Get
    End Property
    Public ReadOnly Property MultiMax(ByVal i As Integer, ByVal j As Integer) As Single        'Multinetz Max
        Get
            MultiMax = alle_netze(i).NNMax(j)
        End Get
    End Property
    Public ReadOnly Property MultiMittel(ByVal i As Integer, ByVal j As Integer) As Single        'Multinetz Mittel
        Get
            MultiMittel = alle_netze(i).NNMittel(j)
        End Get
    End Property
    Public ReadOnly Property MultiClnum(ByVal i As Integer, ByVal j As Integer) As Integer      'Multinetz Clnum
        Get
            MultiClnum = alle_netze(i).NNClnum(j)
        End Get
    End Property
    Public ReadOnly Property MultiClindex(ByVal i As Integer, ByVal j As Integer) As Integer      'Multinetz Clindex
        Get
            MultiClindex = alle_netze(i).NNClindex(j)
        End Get
    End Property
    Public ReadOnly Property MultiClnames(ByVal i As Integer, ByVal j As Integer) As String      'Multinetz Clnames
        Get
            MultiClnames = alle_netze(i).NNClnames(j)
        End Get
    End Property
    Public ReadOnly Property MultiParameterNames(ByVal i As Integer, ByVal j As Integer) As String      'Multinetz ParameterNames
        Get
            MultiParameterNames = alle_netze(i).ParameterNames(j)
        End Get
    End Property
    ''' <summary>
    ''' Element 1's input count. MultiNetFunction feeds element 1 from the external input vector.
    ''' </summary>
    Public ReadOnly Property MultiInputCount() As Integer      'Multinetz Inputcount
        Get
            MultiInputCount = alle_netze(1).InputCount
        End Get
    End Property
    ''' <summary>
    ''' Output count of the last element, the block that the register targets and offset corrections
    ''' refer to.
    ''' </summary>
    Public ReadOnly Property MultiOutputCount() As Integer    'Multinetz OutputCount
        Get
            MultiOutputCount = alle_netze(alle_netze_count).OutputCount
        End Get
    End Property
    Public ReadOnly Property MultiParamsges(ByVal i As Integer) As Integer      'Multinetz Paramsges
        Get
            MultiParamsges = alle_netze(i).NNParamsges
        End Get
    End Property
    Public ReadOnly Property MultiClges(ByVal i As Integer) As Integer           'Multinetz Clnetze
        Get
            MultiClges = alle_netze(i).NNClges
        End Get
    End Property
    ''' <summary>
    ''' Read and write access to xinputvector before MultiNetEval runs.
    ''' </summary>
    Public Property MultiNetInput(ByVal i As Integer) As String         'Multinet input i
        Get
            MultiNetInput = xinputvector(i)
        End Get
        Set(ByVal Value As String)
            xinputvector(i) = Value
        End Set
    End Property
    Public ReadOnly Property MultiNetAllOutputs(ByVal i As Integer) As String     'Output des Multinetzes komplett
        Get
            MultiNetAllOutputs = youtputvector(i)
        End Get

    End Property
    ''' <summary>
    ''' Finds where element i's block starts in the total output by summing the output counts of the
    ''' flagged elements before i, then returns entry j of that block. For example, flagged elements
    ''' 1 and 2 with 2 and 3 outputs put element 3's first output at position 6.
    ''' </summary>
    Public ReadOnly Property MultiNetOutput(ByVal i As Integer, ByVal j As Integer) As String    'Output des Multinetzes pro netz Index, comp
        Get
            Dim anz As Integer
            Dim n As Integer
            Dim netanz As Integer
            Dim netname As String

            netanz = 0
            netname = ""
            For n = 1 To i - 1
                If OutputNetzNummer(n) > 0 Then
                    anz = alle_netze(n).OutputCount
                    netanz = netanz + anz
                End If
            Next
            For n = 1 To j
                netname = youtputvector(netanz + j)
            Next
            MultiNetOutput = netname
        End Get

    End Property
    Public ReadOnly Property MultiNetTargetOutput(ByVal j As Integer) As String      'Target für den Output von Modelica
        Get
            MultiNetTargetOutput = yOutTargetVector(j)
        End Get
    End Property

    Public ReadOnly Property RegisterFileColumnCounts() As Integer      'Multinetz Registerfile Anzahl Spalten
        Get
            RegisterFileColumnCounts = MNRegisterFileSpaltenCount
        End Get
    End Property
    ''' <summary>
    ''' Column i of row 1 of Reg, the newest record.
    ''' </summary>
    Public ReadOnly Property AktRecord(ByVal i As Integer) As String      'Register, aktueller Record
        Get
            AktRecord = Reg(1, i)
        End Get
    End Property
    Public ReadOnly Property RegisterFileColumnNames(ByVal i As Integer) As String
        'Multinetz Registerfile, Spalten Überschriften
        Get
            ' Errors such as an index out of range are ignored, so the result stays at its
            ' default.
            On Error Resume Next
            RegisterFileColumnNames = MNRegisterFileSpaltennamen(i)
        End Get
    End Property
    Public Property RegisterInpZuord(ByVal i As Integer) As Integer     'Zuordnung Inputfilespalte i zu Inputnetzinputnumber
        Get
            RegisterInpZuord = RegInpzuord(i)
        End Get

        Set(ByVal Value As Integer)
            RegInpzuord(i) = Value
        End Set
    End Property
    Public Property RegisterOutZuord(ByVal i As Integer) As Integer     'Zuordnung Inputfilespalte i zu OutputnetzOutputnumber
        Get
            RegisterOutZuord = RegOutzuord(i)
        End Get

        Set(ByVal Value As Integer)
            RegOutzuord(i) = Value
        End Set
    End Property
    Public Property RegisterInpShift(ByVal i As Integer) As Integer     'Zuordnung inputfilespalte i zu Inputnetzinputnumber
        Get
            RegisterInpShift = RegInpShift(i)
        End Get

        Set(ByVal Value As Integer)
            RegInpShift(i) = Value
        End Set
    End Property
    Public Property RegisterOutShift(ByVal i As Integer) As Integer     'Zuordnung Inputfilespalte i zu OutputnetzOutputnumber
        Get
            RegisterOutShift = RegOutShift(i)
        End Get

        Set(ByVal Value As Integer)
            RegOutShift(i) = Value
        End Set
    End Property
    Public Property RegelgroesseZuord(ByVal i As Integer) As Integer     'Zuordnung Regelgroesse
        Get
            RegelgroesseZuord = Regelgroesse(i)
        End Get

        Set(ByVal Value As Integer)
            Regelgroesse(i) = Value
        End Set
    End Property
    Public Property SollwertZuord(ByVal i As Integer) As Integer     'Zuordnung Sollwert
        Get
            SollwertZuord = Sollwert(i)
        End Get

        Set(ByVal Value As Integer)
            Sollwert(i) = Value
        End Set
    End Property
    Public Property SollwertTypZuord(ByVal i As Integer) As Integer     'Zuordnung SollwertTyp
        Get
            SollwertTypZuord = SollwertTyp(i)
        End Get

        Set(ByVal Value As Integer)
            SollwertTyp(i) = Value
        End Set
    End Property
    Public Property StellGroesseZuord(ByVal i As Integer) As Integer     'Zuordnung StellGroesse
        Get
            StellGroesseZuord = StellGroesse(i)
        End Get

        Set(ByVal Value As Integer)
            StellGroesse(i) = Value
        End Set
    End Property
    Public Property StellGrMin(ByVal i As Integer) As Double     'Zuordnung StellMin
        Get
            StellGrMin = StellMin(i)
        End Get

        Set(ByVal Value As Double)
            StellMin(i) = Value
        End Set
    End Property
    Public Property StellGrMax(ByVal i As Integer) As Double     'Zuordnung StellMax
        Get
            StellGrMax = StellMax(i)
        End Get

        Set(ByVal Value As Double)
            StellMax(i) = Value
        End Set
    End Property
    Public ReadOnly Property StellGr(ByVal i As Integer) As Double     'StellwertGröße
        Get
            StellGr = Stellvalue(i)
        End Get
    End Property
    Public ReadOnly Property OffSet(ByVal i As Integer) As String     'OffSet Compensation Vector
        Get
            OffSet = yOffSetComp(i)
        End Get
    End Property
    ''' <summary>
    ''' Largest register input shift among the manipulated inputs, never below 1. Shifts 0 and 2
    ''' give 2, and shifts 0 and 0 give 1.
    ''' </summary>
    Public ReadOnly Property ActualShift() As Integer                  'max Inputshift
        Get
            Dim i As Integer
            Dim zuo As Integer
            Dim shift As Integer
            ActualShift = 1
            For i = 1 To StellAnzNum
                zuo = StellGroesse(i)                               'Controller Stellgröße scannen
                shift = Me.RegisterInpShift(zuo)                  'Shift im InputVector bestimmen
                If shift > ActualShift Then
                    ActualShift = shift
                End If
            Next

        End Get
    End Property

    ''' <summary>
    ''' Sizes the shared buffers. MaxVectorLength is the largest input or output count of any net,
    ''' and intermediate_outputs holds the sum of all outputs, flagged or not. Example: nets with 4
    ''' in/3 out and 3 in/2 out give 4, 7 inputs and 5 outputs. Must run again after nets are added
    ''' or replaced, before MultiNetFunction; it also sizes the chain's input and output vectors.
    ''' </summary>
    Public Sub MultinetInit()                                       'nach Laden Multinetz-Datei
        Dim anz, netanz, n, netnanz As Integer

        MaxVectorLength = 0
        For n = 1 To alle_netze_count
            netanz = alle_netze(n).InputCount
            If netanz > MaxVectorLength Then MaxVectorLength = netanz
            netanz = alle_netze(n).OutputCount
            If netanz > MaxVectorLength Then MaxVectorLength = netanz
        Next
        anz = 0                                                         'Vektorlängen für die Speicherreservierung
        netnanz = 0
        For n = 1 To alle_netze_count
            netanz = alle_netze(n).InputCount
            anz = anz + netanz
            netanz = alle_netze(n).OutputCount
            netnanz = netnanz + netanz
        Next
        ' The work vectors are reused by every element in turn, so they only need the largest
        ' size.
        ReDim alle_Netze_xin(MaxVectorLength)
        ReDim XinCalc(MaxVectorLength)
        ReDim alle_netze_yout(MaxVectorLength)
        ReDim intermediate_inputs(anz)
        ReDim intermediate_outputs(netnanz)
        ReDim intermediate_output_index(alle_netze_count)
        ' ReDim clears both vectors. MN_load later resizes xinputvector to the input net's count.
        ReDim xinputvector(alle_netze(1).InputCount)
        ReDim youtputvector(AllOutputCounts)
    End Sub
    ''' <summary>
    ''' Runs every element in order on the same arrays and copies the first OutputCount outputs over
    ''' the first inputs for the next element. Source slots and output flags play no part here.
    ''' </summary>
    Private Sub MultiNetFunction_old(ByRef xin() As String, ByRef yout() As String)
        Dim netanz, netnname, n As Integer

        For netnname = 1 To alle_netze_count
            alle_netze(netnname).nnfunction(xin, yout)

            netanz = alle_netze(netnname).OutputCount
            For n = 1 To netanz
                xin(n) = yout(n)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Evaluates the chain once. Element 1 reads xin, every later element reads the stored outputs
    ''' of its source elements, and each result is saved in intermediate_outputs. Flagged elements
    ''' append their outputs to youtges in chain order, so youtges needs AllOutputCounts entries.
    ''' MultinetInit must already have sized the buffers for the current elements.
    ''' </summary>
    Public Sub MultiNetFunction(ByRef xin() As String, ByRef youtges() As String)

        Dim netnanz, netnanzO, netnanzI, netnanzA, netnanzR As Integer
        Dim Netnanin, netname, zuanz As Integer
        Dim n As Integer

        ' Copies only element 1's inputs, so the later elements can reuse XinCalc without touching
        ' the caller's array.
        netnanz = alle_netze(1).InputCount                          'Initialisierung des Inputvektors für Netz 1
        For n = 1 To netnanz
            XinCalc(n) = xin(n)
        Next

        ' nnfunction writes the element's outputs into alle_netze_yout, starting at position 1.
        alle_netze(1).nnfunction(XinCalc, alle_netze_yout)     'yout ist der interne netzspezifische Vektor der Outputs
        ' Element 1's block starts at offset 0, and netnanzA tracks where the next block begins.
        intermediate_output_index(1) = 0
        netnanz = alle_netze(1).OutputCount                          'Initialisierung intermediate outputs
        netnanzA = netnanz
        For n = 1 To netnanz
            intermediate_outputs(n) = alle_netze_yout(n)
        Next

        ' netnanzO stays 0 when element 1 is not flagged, so the next flagged element starts at
        ' position 1 of youtges.
        If OutputNetzNummer(1) > 0 Then             'Output des Netztyps im total output
            For n = 1 To netnanz
                youtges(n) = alle_netze_yout(n)
            Next
            netnanzO = netnanz
        End If

        For netname = 2 To alle_netze_count    'Einlesen der Inputs der weiteren Netztypen aus min. 1-3 Netze
            netnanzR = 0
            zuanz = 1
            ' Sources are gathered in slot order. For example, slots 2, 1, 0, with element 1
            ' giving 2 outputs and element 2 giving 3, fill XinCalc(1..3) from element 2 and
            ' XinCalc(4..5) from element 1.
            Do While zuanz <= 3
                ' A source must come earlier in the chain, because only earlier elements have
                ' written their block during this call.
                Netnanin = alle_netze_inputquelle(zuanz, netname)      'geht nur zu vorherigen Netzen
                If Netnanin > 0 Then
                    netnanzI = intermediate_output_index(Netnanin)
                    netnanz = alle_netze(Netnanin).OutputCount
                    For n = 1 To netnanz
                        netnanzR = netnanzR + 1
                        XinCalc(netnanzR) = intermediate_outputs(netnanzI + n)
                    Next


                End If
                zuanz = zuanz + 1
            Loop

            ' Positions beyond the gathered outputs keep whatever an earlier element left in
            ' XinCalc.
            alle_netze(netname).nnfunction(XinCalc, alle_netze_yout) 'Netzberechnung ergebnis nach yout

            'Ergebnis nach Intermediate
            netnanz = alle_netze(netname).OutputCount           'Netzoutput in Intermediate
            ' netnanzA is the running end of intermediate_outputs, so this element's block starts
            ' right after the previous one.
            intermediate_output_index(netname) = netnanzA
            For n = 1 To netnanz
                intermediate_outputs(netnanzA + n) = alle_netze_yout(n)
            Next
            netnanzA = netnanzA + netnanz
            If OutputNetzNummer(netname) > 0 Then             'Output des Netztyps im total output
                For n = 1 To netnanz
                    ' Adding netnanzO appends after the outputs of the earlier flagged elements.
                    youtges(n + netnanzO) = alle_netze_yout(n)
                Next
                netnanzO = netnanzO + netnanz
            End If
        Next

    End Sub

    ''' <summary>
    ''' Forward-difference Jacobian of the total output with respect to element 1's inputs. youtges
    ''' receives the base evaluation, then each numeric input is raised by eps times its NNMax-NNMin
    ''' range and the chain runs again. dydx must have AllOutputCounts rows and one column per
    ''' input. Columns for class inputs, and entries for non-numeric outputs, stay 0.
    ''' </summary>
    Public Sub MultiNetDeriv(ByRef xin() As String, ByRef youtges() As String, ByRef eps As Double, ByRef dydx(,) As Double)
        Dim Netneinanz, i, j, m, z, n, ioz As Integer
        Dim netanz, notgesamtnet, netname As Integer
        Dim dx As Double
        Dim xind() As String
        Dim ydout() As String

        Netneinanz = alle_netze(1).InputCount   'Anzahl der Variablen des netzes
        ReDim xind(MaxVectorLength)
        ' The total output count sets how many rows of dydx are written.
        notgesamtnet = AllOutputCounts
        ReDim ydout(notgesamtnet)
        ' Base evaluation. youtges keeps it for the differences below.
        MultiNetFunction(xin, youtges)                      'funktionswert des Netzes

        For n = 1 To Netneinanz                             'Schleife über alle j outputs
            For i = 1 To Netneinanz
                ' A fresh copy for each input, so only input n differs from the base point.
                xind(i) = xin(i)
            Next
            For j = 1 To notgesamtnet
                dydx(j, n) = 0
            Next
            ' z is the class count of the input's parameter, and only numeric inputs (0) are
            ' perturbed.
            ioz = alle_netze(1).InputParentIndex(n)
            z = alle_netze(1).NNClnum(ioz)
            If z = 0 Then
                ' dx is the perturbed value, not the step. For example, x = 10, eps = 0.01 and a
                ' range of 0 to 50 give 10.5. The + operator converts the text input to a number.
                dx = xin(n) + eps * (alle_netze(1).NNMax(ioz) - alle_netze(1).NNMin(ioz))
                xind(n) = CStr(dx)
                MultiNetFunction(xind, ydout)

                For j = 1 To notgesamtnet
                    If IsNumeric(ydout(j)) Then
                        Dim nndifx As Double
                        ' The step is the perturbed value minus the original, 0.5 in the example
                        ' above.
                        nndifx = dx - CDbl(xin(n))
                        dydx(j, n) = (CDbl(ydout(j)) - CDbl(youtges(j))) / nndifx
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rescales MultiNetDeriv's result to range-normalised units by multiplying each entry by the
    ''' input range over the output range. For example, an input range of 50, an output range of 200
    ''' and a raw slope of 2 give 0.5. Only numeric inputs are rescaled.
    ''' </summary>
    Public Sub MultiNetDerivScale(ByRef xin() As String, ByRef youtges() As String, ByRef eps As Double, ByRef dydx_scale(,) As Double)

        MultiNetDeriv(xin, youtges, eps, dydx_scale)    'Ableitung n netznorm. Ergebnis Ableitungsmatrix dydx xin Eingangsvektor

        Dim ioz, z, Netneinanz As Integer
        Dim n As Integer
        Dim notgesamtnet, j As Integer
        Dim inscale, outscale As Double

        Netneinanz = alle_netze(1).InputCount
        notgesamtnet = AllOutputCounts
        For n = 1 To Netneinanz   'Schleife über alle j outputs

            ioz = alle_netze(1).InputParentIndex(n) 'Angabe des inputwertes
            z = alle_netze(1).NNClnum(ioz)
            If z = 0 Then
                inscale = alle_netze(1).NNMax(ioz) - alle_netze(1).NNMin(ioz)
                For j = 1 To notgesamtnet
                    If IsNumeric(youtges(j)) Then
                        outscale = Me.AllOutputMax(j) - Me.AllOutputMin(j)
                        ' Entries whose base output is not numeric are left unscaled.
                        dydx_scale(j, n) = dydx_scale(j, n) * (inscale / outscale)
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Public entry for loading. It stores the name and folder of the multinet file and then calls
    ''' MN_load; OpenInputFile reuses the stored folder.
    ''' </summary>
    Public Sub MultiNetLoad(ByRef mnafile As String)
        'Get file path and application name.

        application = appfile(mnafile)
        path = pathfile(mnafile)
        Me.MN_load(mnafile)

        ' MN_load sets MultiNetLoaded only after every step has finished.
        If MultiNetLoaded = False Then MsgBox(All_Labels(3705, Language))
    End Sub
    ''' <summary>
    ''' Returns the text before the last backslash or slash, e.g. C:\a\b.mna gives C:\a; without a backslash
    ''' the result is empty.
    ''' </summary>
    Private Function pathfile(ByRef filen As String) As String
        Dim instring As Integer
        Dim x As Integer
        instring = 1
        ' The first search starts at position 2, so a separator in the first character is never
        ' used as the split point.
        Do While instring > 0
            x = instring
            instring = InStr(instring + 1, filen.Replace("/", "\"), "\")
        Loop
        pathfile = Left$(filen, x - 1)
    End Function

    ''' <summary>
    ''' Returns the text between the last backslash (or slash) and the next dot, e.g. C:\a\b.mna gives b; with
    ''' no dot after it the result is empty.
    ''' </summary>
    Private Function appfile(ByRef filen As String) As String
        Dim instring As Integer
        Dim x As Integer
        ' Without any separator x stays 0, so the name is read from the first character: b.mna
        ' gives b.
        instring = InStr(1, filen.Replace("/", "\"), "\")
        Do While instring > 0
            x = instring
            instring = InStr(instring + 1, filen.Replace("/", "\"), "\")
        Loop
        Dim len As Integer
        ' The length runs from the character after the separator up to the next dot. A missing dot
        ' makes InStr return 0, which gives a negative length and an empty result.
        len = InStr(x + 1, filen, ".") - (x) - 1
        appfile = ""
        If len >= 0 Then appfile = Mid$(filen, x + 1, len)

    End Function

    ''' <summary>
    ''' Returns the name with extension after the last backslash or slash, e.g. C:\a\b.csv gives b.csv.
    ''' </summary>
    Private Function AppFileExtension(ByRef filen As String) As String
        Dim instring As Integer
        Dim x As Integer
        instring = InStr(1, filen.Replace("/", "\"), "\")
        Do While instring > 0
            x = instring
            instring = InStr(instring + 1, filen.Replace("/", "\"), "\")
        Loop
        Dim extlen As Integer
        ' Everything after the last separator. With no separator x is 0 and the whole string is
        ' returned.
        extlen = Len(filen) - x
        AppFileExtension = ""
        If extlen >= 0 Then AppFileExtension = Mid$(filen, x + 1, extlen)

    End Function

    ''' <summary>
    ''' Batch prediction over the whole input file. It reads every data line into spinvalue and runs
    ''' the chain for each record whose input cells are all filled. Results can go to the output
    ''' file (MNPrognose_OutFile = 1), to an Excel sheet through COM (MNPrognose_Excel = 1) and into
    ''' error statistics (MNPrognose_Error = 1). The result is True only when every step finished.
    ''' Any exception shows its message and closes file numbers 10 and 20.
    ''' </summary>
    Public Function MultiNetPrognoseInputfile() As Boolean
        Dim n As Integer
        Dim m As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim netvorhersage As Integer
        Dim netmittel As Integer
        Dim netinputs As Integer
        Dim netoutputs As Integer
        Dim outputessen As Integer
        Dim outputanz As Integer
        Dim outputanzges As Integer
        Dim inputanz As Integer
        Dim Ncount As Integer
        Dim xin() As String
        Dim pzielvals() As String                                       'Zielgrößenvektor
        Dim xinp() As String
        Dim xzuord() As Integer
        Dim yout() As String
        Dim yneu() As String
        Dim yzuord() As Integer
        Dim out() As String
        Dim onr() As Integer
        Dim oclname() As String
        Dim oclnum() As Integer
        Dim oclidx() As Integer
        Dim oparname() As String
        Dim omin() As Double
        Dim omax() As Double
        Dim paramsges As Integer
        Dim clanz As Integer
        Dim xtyp As Integer
        Dim excelx As Object                                            'Microsoft EXCEL File für Export
        Dim Name1 As String
        Dim incout As String
        Dim start As String
        Dim xstring As String
        Dim spaltencountNN As Integer
        Dim spzeile As Integer
        Dim spzeileEnd As Integer
        Dim spzei As Integer
        Dim valuenummer As Integer
        Dim zeile As Integer
        Dim spinvalue(,) As String
        Dim u() As Double
        Dim v() As Double
        Dim prognoseline As String
        Dim incomplete As Integer
        Dim ip As Integer
        Dim incR As String                                              'Referenzausgabe
        Dim incR1 As Double                                             'Referenzwert
        Dim incE1 As Double                                             'Erzeugter Wert
        Dim num As Double
        Dim outval As Object
        Dim outzu As Integer
        Dim clnum As Integer

        MultiNetPrognoseInputfile = False
        Try
            ' The input net supplies the inputs, and the last element supplies the outputs that
            ' are checked against the reference columns.
            netvorhersage = InputNetIndex                               'Netze durchlaufen
            netmittel = NetCounts
            netinputs = Me.NetInputCounts(netvorhersage)              'Inputs des netzes
            netoutputs = Me.NetOutputCounts(netmittel)            'Netzoutputszahl
            outputanzges = AllOutputCounts                         'Anzahl der Outputgrößen Netz gesamt
            ' The last element's outputs sit after all other flagged outputs when it is flagged,
            ' so its output m is out(m + outputessen).
            outputessen = outputanzges - netoutputs             'Outputs ohne das zuberechnende Netz
            inputanz = InputFileColumnCounts
            ' The buffers are resized here so the run matches the current chain.
            Call MultinetInit()
            Ncount = MultiNetMaxVectorlen
            ReDim xin(netinputs)
            ReDim pzielvals(netoutputs)
            ReDim xinp(Ncount)
            ReDim xzuord(netinputs)
            ReDim yout(Ncount)
            ReDim yneu(netoutputs)
            ReDim yzuord(netoutputs)
            ReDim out(outputanzges)

            outputanz = netoutputs
            paramsges = MultiParamsges(netmittel)    'NNParamsges
            clanz = MultiClges(netmittel)            'Classanzahl
            ReDim onr(outputanz)               'Outputparameternummer
            ReDim oclname(clanz)               'Classnamen
            ReDim oclnum(paramsges)            'Classnummer des Parameters
            ReDim oclidx(paramsges)            'Classindex des Parameters
            ReDim oparname(paramsges)          'Parameternamen
            ReDim omin(paramsges)              'NNMin
            ReDim omax(paramsges)              'NNMax
            ' A positive type k maps the column to input k, and a negative type -k maps it to the
            ' reference of output k. For example, types 0, 2, 1, -1 put inputs 1 and 2 in columns
            ' 3 and 2 and the reference in column 4.
            For n = 1 To inputanz                           'Inpzuord finden
                xtyp = InputFileColumnTyp(n)

                If xtyp > 0 Then xzuord(xtyp) = n
                If xtyp < 0 Then yzuord(-xtyp) = n
            Next
            ' onr(m) maps output m of the last element to its parameter index, and oclnum gives
            ' that parameter's class count, where 0 means numeric.
            For m = 1 To netoutputs
                k = yzuord(m)
                outzu = MultiOutzuord(netmittel, m)        'Outputparameternummer
                clnum = MultiClnum(netmittel, outzu)         'Classnummer
                onr(m) = outzu
                oclnum(outzu) = clnum
            Next
            For m = 1 To clanz
                oclname(m) = MultiClnames(netmittel, m)
            Next
            For m = 1 To outputanz
                onr(m) = MultiOutzuord(netmittel, m)        'Outputparameternummer
            Next
            ' Per-parameter data of the last element, indexed by parameter number and used for
            ' ranges and class checks.
            For m = 1 To paramsges
                oparname(m) = MultiParameterNames(netmittel, m)
                oclnum(m) = MultiClnum(netmittel, m)         'Classnummer
                oclidx(m) = MultiClindex(netmittel, m)      'Classindex
                omin(m) = MultiMin(netmittel, m)            'NNMin
                omax(m) = MultiMax(netmittel, m)            'NNMax
            Next

            ' The first pass only counts lines. Dir$ returns an empty string when the file is
            ' missing.
            If Dir$(Me.MultiNetInputFilename) <> "" Then
                FileOpen(10, Me.MultiNetInputFilename, OpenMode.Input)        'InputFile vorhanden
                zeile = 0
                Do While Not EOF(10)
                    zeile = zeile + 1
                    incout = LineInput(10)
                Loop
                FileClose(10)
            Else
                MsgBox(All_Labels(3706, Language))
                Exit Function
            End If
            ' Lines after the header lines are data rows. For example, 101 lines with one header
            ' line give 100 rows.
            zeile = zeile - Me.InputFileNamesLine               'Zeilen des InputFiles
            ReDim spinvalue(zeile, inputanz)                    'Platz für das Inputfile
            FileOpen(10, Me.MultiNetInputFilename, OpenMode.Input)        'InputFile vorhanden

            For n = 1 To Me.InputFileNamesLine                 'Namenzeilen überlesen
                incout = LineInput(10)
            Next
            valuenummer = 0
            ' l is never assigned, so it is 0 and the loop covers rows 1 to zeile.
            For n = l + 1 To zeile + l                    'Datenzeilen einlesen
                valuenummer = valuenummer + 1
                incout = LineInput(10)
                spaltencountNN = Len(incout)
                spzeile = InStr(1, incout, ";")
                ' Column 1 is everything before the first ';'. A line without any ';' raises an
                ' error, which the Catch handles.
                start = Left$(incout, spzeile - 1)              'String l Zeitstempel
                spinvalue(valuenummer, 1) = start
                For j = 2 To inputanz - 1               'inputanz-2 weitere Spalten
                    spzeileEnd = InStr(spzeile + 1, incout, ";")
                    spzei = spzeileEnd - spzeile - 1
                    If spzei >= 0 Then
                        xstring = Mid$(incout, spzeile + 1, spzei)
                        spinvalue(valuenummer, j) = xstring
                        spzeile = spzeileEnd
                    End If
                Next
                ' The last column runs from the last ';' to the end of the line.
                If spzei >= 0 Then
                    spzei = spaltencountNN - spzeile                      'letzte Spalte bis Zeilenende
                    xstring = Right$(incout, spzei)
                    spinvalue(valuenummer, inputanz) = xstring
                End If
            Next
            FileClose(10)

            If MNPrognose_OutFile = 1 Then                      'Produce outputfile
                ' File number 20 stays open for the whole record loop and is closed after it.
                FileOpen(20, Me.MultiNetOutputFilename, OpenMode.Output)
                incout = ""
                For j = 1 To inputanz
                    incout = incout & InputFileColumnNames(j) & ";"
                Next
                ' Header line: the input column names, then each total output name with a label
                ' suffix, separated by ';' with none after the last.
                For j = 1 To outputanzges - 1
                    incout = incout & AllOutputNames(j) & All_Labels(3709, Language) & ";"
                Next
                incout = incout & AllOutputNames(outputanzges) & All_Labels(3709, Language)
                PrintLine(20, incout)
            End If

            If MNPrognose_Excel = 1 Then                        'start excel
                Name1 = "excel.application"
                ' Late-bound COM automation. All later calls go through the application property
                ' of the object created last.
                excelx = CreateObject(Name1, "")
                excelx = CreateObject("excel.sheet", "")
                excelx.application.Visible = True
                excelx.application.Workbooks.Add
                excelx.application.Sheets(1).Activate

                ' Row 1 holds a label, then the input names of the input net, then the total
                ' output names.
                excelx.application.activesheet.cells(1, 1).value = All_Labels(3708, Language)

                For n = 1 To netinputs
                    excelx.application.activesheet.cells(1, n + 1).value = InputNames(InputNetIndex, n)
                Next

                For n = 1 To outputanzges
                    excelx.application.activesheet.cells(1, n + 1 + netinputs).value = AllOutputNames(n) & All_Labels(3709, Language)
                Next
            End If

            ' Rows are filled only for records with references, so at most zeile rows are used.
            ReDim results(zeile, 2 * netoutputs)

            ReDim u(zeile)
            ReDim v(zeile)
            ReDim outcount(outputanzges)
            ReDim outcountges(outputanzges)
            ReDim Korr(outputanzges)
            ReDim RelErr(outputanzges)
            ReDim AbsErr(outputanzges)
            ReDim DataSetpointer(zeile, outputanzges)
            ReDim akoef(outputanzges)
            ReDim bkoef(outputanzges)
            ReDim PredictionQuality(netoutputs)
            For n = 1 To netoutputs
                outcount(n) = 0
                outcountges(n) = 0
                Korr(n) = 0
                RelErr(n) = 0
            Next

            ip = 0
            prognoseline = ""
            For n = 1 To zeile                          'Lauf durch alle Datensätze

                incomplete = 0
                For m = 1 To netinputs                  'nur lesen, Auswertungsnetze
                    k = xzuord(m)
                    incR = spinvalue(n, k)
                    ' An empty input cell marks the whole record as incomplete, and it is not
                    ' evaluated.
                    If incR = "" Then incomplete = 1
                    xinp(m) = incR
                Next

                If Me.MNPrognose_OutFile = 1 Then
                    prognoseline = ""
                    ' Each output line starts with all input-file cells of the record.
                    For m = 1 To inputanz
                        prognoseline = prognoseline & spinvalue(n, m) & ";"
                    Next
                End If

                ' ip counts complete records and gives the Excel row, since row 1 holds the
                ' header. Column 1 gets the data row number.
                If incomplete = 0 Then                              'kompletter Datensatz
                    ip = ip + 1
                    If MNPrognose_Excel = 1 Then
                        excelx.application.activesheet.cells(ip + 1, 1).value = n

                        For j = 1 To netinputs
                            If IsNumeric(xinp(j)) Then
                                num = CDbl(xinp(j))
                                excelx.application.activesheet.cells(ip + 1, j + 1).value = num
                            Else
                                excelx.application.activesheet.cells(ip + 1, j + 1).value = xinp(j)
                            End If
                        Next
                    End If

                    For m = 1 To netinputs                  'nur lesen, Auswertungsnetze
                        Me.xinputvector(m) = xinp(m)       'input für Multinetz
                    Next

                    ' Runs the chain on xinputvector, and the results land in youtputvector.
                    Call MultiNetEval()
                    For m = 1 To AllOutputCounts        'Ausgabe des Multinets
                        out(m) = Me.youtputvector(m)
                    Next


                    If Me.MNPrognose_OutFile = 1 Then
                        For m = 1 To outputanzges - 1      'netprognose Output
                            prognoseline = prognoseline & out(m) & ";"
                        Next
                        ' No ';' after the last output, matching the header line.
                        prognoseline = prognoseline & out(outputanzges)
                        PrintLine(20, prognoseline)
                    End If

                    If MNPrognose_Excel = 1 Then        'excel Output
                        For m = 1 To outputanzges
                            outval = out(m)
                            ' Numeric text is written to Excel as a number, and other text stays
                            ' text.
                            If IsNumeric(out(m)) Then
                                outval = CDbl(out(m))
                            End If
                            excelx.application.activesheet.cells(ip + 1, m + netinputs + 1).value = outval
                        Next
                    End If
                    ' Only outputs whose reference cell is filled enter the statistics.
                    ' outcount(m) then points to the next results row for output m.
                    If MNPrognose_Error = 1 Then                'fehlerauswertung
                        For m = 1 To netoutputs               'Stellgrößen zuordnen
                            k = yzuord(m)
                            If spinvalue(n, k) <> "" Then                  'Referenzoutput vorhanden
                                outcountges(m) = outcountges(m) + 1
                                outcount(m) = outcount(m) + 1
                                outzu = onr(m)
                                clnum = oclnum(outzu)
                                If clnum = 0 Then               'nur nonsymbol
                                    ' The pair is stored as text, and the numeric evaluation below
                                    ' converts it when filling u and v.
                                    results(outcount(m), 2 * m - 1) = spinvalue(n, k)
                                    results(outcount(m), 2 * m) = out(m + outputessen)
                                Else                            'symbol Zielvergleich
                                    results(outcount(m), 2 * m - 1) = spinvalue(n, k)
                                    results(outcount(m), 2 * m) = out(m + outputessen)

                                    If pzielvals(m) = spinvalue(n, k) Then
                                        Korr(m) = Korr(m) + 1
                                    End If
                                End If
                                DataSetpointer(outcount(m), m) = n
                            End If
                        Next
                    End If
                Else
                    ' An incomplete record gets a line of netoutputs-1 separators and none of its
                    ' input cells.
                    If MNPrognose_OutFile = 1 Then
                        prognoseline = ""
                        For m = 1 To netoutputs - 1      'netprognose Output
                            prognoseline = prognoseline & ";"
                        Next
                        PrintLine(20, prognoseline)
                    End If
                End If

            Next

            If MNPrognose_OutFile = 1 Then
                FileClose(20)
                MsgBox(All_Labels(3710, Language) & Me.OutputFile)
            End If

            If MNPrognose_Excel = 1 Then
                excelx = Nothing
            End If

            If MNPrognose_Error = 1 Then          'fehlerauswertung
                'Trefferzählung für die symbolischen Netze

                For n = 1 To netoutputs
                    outzu = onr(n)
                    clnum = oclnum(outzu)
                    If clnum > 0 Then
                        Korr(n) = 0
                        For m = 1 To outcount(n)
                            If results(m, 2 * n - 1) = results(m, 2 * n) Then Korr(n) = Korr(n) + 1
                        Next
                    End If
                Next

                'richtig vorhersage abklären


                For n = 1 To netoutputs 'auswertungsnetze
                    RelErr(n) = 0
                    outzu = onr(n)
                    clnum = oclnum(outzu)
                    ' For numeric outputs: the mean absolute error, then that mean in percent of
                    ' the parameter range. For example, errors summing to 2 over 4 records with a
                    ' range of 0 to 10 give AbsErr 0.5 and RelErr 5.
                    If clnum = 0 Then                                               'nur nonsymbol
                        For m = 1 To outcount(n)
                            u(m) = results(m, 2 * n - 1)
                            v(m) = results(m, 2 * n)
                            incR1 = u(m)
                            incE1 = v(m)
                            RelErr(n) = RelErr(n) + Math.Abs(incR1 - incE1)
                        Next
                        ' u and v hold the reference and prediction columns for the outcount(n)
                        ' rows with values.
                        NNToolNet.korrel(outcount(n), u, v, Korr(n))                             'korrelationskoeffizienten
                        NNToolNet.ausgleichsgerade(outcount(n), u, v, akoef(n), bkoef(n))    'Ausgleichsgerade ax+b
                        AbsErr(n) = RelErr(n) / outcount(n)                             'Durchschnittlicher Absolutfehler
                        RelErr(n) = 100 * AbsErr(n) / (omax(outzu) - omin(outzu))       'relativer Fehler pro Vorhersage
                        incR1 = Me.RelErr(n)

                        ' Quality becomes 1 above 0.4 and 2 above 0.7; otherwise it stays 0.
                        If bkoef(n) > 0.4 Then PredictionQuality(n) = 1   'Gute LKorrelation
                        If bkoef(n) > 0.7 Then PredictionQuality(n) = 2   'Gute Korrelation

                    Else
                        ' The hit count becomes a hit rate. Quality becomes 1 above 0.8 and 2
                        ' above 0.9.
                        Korr(n) = Korr(n) / outcount(n)
                        If Korr(n) > 0.8 Then PredictionQuality(n) = 1     'Gute LKorrelation
                        If Korr(n) > 0.9 Then PredictionQuality(n) = 2     'Gute Korrelation
                    End If
                Next
                outputanz = netoutputs
            End If

            MultiNetPrognoseInputfile = True
        Catch ex As Exception
            MsgBox(ex.Message)
            FileClose(10)
            FileClose(20)
        End Try
    End Function

    ''' <summary>
    ''' Evaluates the chain on xinputvector and writes the total outputs into youtputvector.
    ''' </summary>
    Public Sub MultiNetEval()
        Call MultiNetFunction(xinputvector, youtputvector)    'Netz mit xvektor verarbeiten
    End Sub

    ''' <summary>
    ''' Reads the next line from file number 143, which OpenInputFile left open after the header. It
    ''' splits the line at ';' and fills xinputvector through FileInpzuord, which OpenInputFile also
    ''' builds. Any error, including reading past the last line, sets errorcode 1 and closes the
    ''' file, ending the sequence.
    ''' </summary>
    Public Sub GetNextInputRecord(ByRef errorcode As Integer)

        'Lesen des nächsten Input-Records aus dem Inputfile
        On Error GoTo RegErr
        Dim n, j As Integer
        Dim xr As String
        Dim incR As String
        Dim nr, incl, incs, incsn, spale, nnanz As Integer
        nr = InputNetIndex
        nnanz = NetInputCounts(nr)
        Dim outputessen As Integer
        outputessen = NetOutputCounts(NetCounts)

        errorcode = 0
        xr = LineInput(143)                             'Zeile einlesen

        ' Splitting follows the same scheme as InputFile_analyse: the first cell before the first
        ' ';', the middle cells between ';', and the last cell after the final ';'.
        incl = Len(xr)                                  'spaltenzähler und Spaltenparameter holen
        incs = InStr(1, xr, ";")
        incR = Left$(xr, incs - 1)
        Record(1) = incR
        For n = 2 To InputFileColumnCounts - 1
            spale = InStr(incs + 1, xr, ";")
            incsn = spale - incs - 1
            If incsn >= 0 Then
                incR = Mid$(xr, incs + 1, incsn)
                Record(n) = incR
                incs = spale
            End If
        Next
        If incsn >= 0 Then
            incsn = incl - incs                      'letzte Spalte bis Zeilenende
            incR = Right$(xr, incsn)
            Record(InputFileColumnCounts) = incR
        End If

        ' RecordIncomplete becomes 1 when any mapped input cell is empty, and callers check it
        ' before evaluating.
        RecordIncomplete = 0
        For n = 1 To nnanz
            j = FileInpzuord(n)
            incR = Record(j)
            If incR = "" Then RecordIncomplete = 1
            xinputvector(n) = incR
        Next

        Exit Sub

RegErr:
        errorcode = 1
        FileClose(143)
    End Sub

    Public Sub GetInputRecord(ByRef errorcode As Integer)

        'Lesen des nächsten Input-Records aus dem Inputfile
        errorcode = 0
        On Error GoTo RegErr
        Dim n, j As Integer
        Dim xr As String
        Dim incR As String
        Dim nr, incl, incs, incsn, spale, nnanz, nanz As Integer
        nr = InputNetIndex
        nnanz = NetInputCounts(nr)
        nanz = NetOutputCounts(NetCounts)
        ReDim FileInpzuord(nnanz)
        ReDim FileOutzuord(nanz)
        For n = 1 To InputFileColumnCounts
            j = InputFileColumnTyp(n)
            If j > 0 Then FileInpzuord(j) = n                  'Zuordnungen
            If j < 0 Then FileOutzuord(-j) = n                  'Zuordnungen
        Next

        ReDim Record(InputFileColumnCounts)
        FileOpen(143, Me.MultiNetInputFilename, OpenMode.Input)
        For n = 1 To InputFileNamesLine                       'lese Namen
            xr = LineInput(143)
        Next
        For n = 1 To RecordNumber - 1                     'überlesen bis zum nächsten Record
            xr = LineInput(143)
        Next

        xr = LineInput(143)                             'Zeile einlesen

        incl = Len(xr)                                  'spaltenzähler und Spaltenparameter holen
        incs = InStr(1, xr, ";")
        incR = Left$(xr, incs - 1)
        Record(1) = incR
        For n = 2 To InputFileColumnCounts - 1
            spale = InStr(incs + 1, xr, ";")
            incsn = spale - incs - 1
            If incsn >= 0 Then
                incR = Mid$(xr, incs + 1, incsn)
                Record(n) = incR
                incs = spale
            End If
        Next
        If incsn >= 0 Then
            incsn = incl - incs                      'letzte Spalte bis Zeilenende
            incR = Right$(xr, incsn)
            Record(InputFileColumnCounts) = incR
        End If

        RecordIncomplete = 0
        For n = 1 To nnanz
            j = FileInpzuord(n)
            incR = Record(j)
            If incR = "" Then RecordIncomplete = 1
            xinputvector(n) = incR
        Next

        Exit Sub

RegErr:
        errorcode = 1
        FileClose(143)
    End Sub

    ''' <summary>
    ''' Opens the input file as number 143 for sequential reading by GetNextInputRecord. It tries
    ''' the stored name, then the same file name in the multinet folder, then in the executable's
    ''' folder. The first success wins, and MultiNetInputFilename keeps that path. It then builds
    ''' the column maps and skips the header lines, so the next read returns the first data record.
    ''' </summary>
    Public Sub OpenInputFile()
        'Öffnen und alle record bis zur Aufnahme ausser Betrieb setzen
        Dim n As Integer
        Dim m As Integer

        InputFileLoaded = False
        Dim e As Integer
        e = OpenFileTry()   'Versuch von dem Pfad/Filename aus der Multinetzdatei

        If e = 1 Then
            Dim filen As String
            filen = AppFileExtension(Me.MultiNetInputFilename)
            ' Second try: the file name with its extension in the folder of the multinet file.
            Me.MultiNetInputFilename = path & "\" & filen
            e = OpenFileTry()   'Versuch vom Pfad der Multinetzdatei

            If e = 1 Then
                ' Third try: the folder of the running executable.
                Me.MultiNetInputFilename = pathfile(System.Windows.Forms.Application.ExecutablePath) & "\" & filen
                e = OpenFileTry()   'Versuch vom Pfad/Multinetz.exe

                If e = 1 Then
                    MsgBox(All_Labels(3704, Language))
                    Exit Sub
                End If
            End If
        End If  'OK

        InputFileLoaded = True
        Dim pn, on1 As Integer
        Dim j As Integer
        pn = NetInputCounts(InputNetIndex)
        on1 = NetOutputCounts(NetCounts)
        ReDim FileInpzuord(pn)
        ReDim FileOutzuord(on1)
        For m = 1 To InputFileColumnCounts
            j = InputFileColumnTyp(m)
            If j > 0 Then FileInpzuord(j) = m                  'Inputzuordnungen Inputdatei
            If j < 0 Then FileOutzuord(-j) = m                 'Outputzuordnungen Outputdatei
        Next

        ReDim Record(InputFileColumnCounts)
        ' Skipping the header leaves file 143 positioned at the first data line.
        For n = 1 To InputFileNamesLine                       'überlese Inputfilenames bis n-zeile
            LineInput(143)
        Next
    End Sub

    ''' <summary>
    ''' Returns 1 when FileOpen fails, because the error jumps past the assignment of 0. It returns
    ''' 0 on success and leaves file 143 open.
    ''' </summary>
    Private Function OpenFileTry() As Integer
        On Error GoTo errrr
        OpenFileTry = 1
        FileOpen(143, Me.MultiNetInputFilename, OpenMode.Input)
        OpenFileTry = 0
        Exit Function
errrr:
    End Function
    ''' <summary>
    ''' Recreates the register assignment lists, sized for element 1's inputs and the total outputs.
    ''' ReDim clears existing assignments, so this call comes before SetDefaultRegister or any
    ''' manual assignment.
    ''' </summary>
    Public Sub RegisterInit()                                       'nach Laden Multinetz-Datei
        inputlen = alle_netze(1).InputCount                           'Länge der InputZeile
        alle_outputs_anz = AllOutputCounts                      'Länge der Outputzeile

        ReDim RegInpzuord(inputlen)                               'Registeroffsets
        ReDim RegOutzuord(alle_outputs_anz)
        ReDim RegInpShift(inputlen)
        ReDim RegOutShift(alle_outputs_anz)
    End Sub

    ''' <summary>
    ''' Reads the register file's first line to count its columns and take their names, the same way
    ''' InputFile_analyse does for the input file. The count is taken from the raw line, and the
    ''' names from the normalised line.
    ''' </summary>
    Public Sub RegisterFile_analyse()
        On Error GoTo AnalErr 'Routine zur Fehlerbehandlung aufrufen.
        Dim j As Integer                                'Anzahl der Spalten
        Dim lauf As Integer                             'Laufvariable
        Dim string1 As String
        Dim flen As Integer
        Dim maxlen As Integer
        Dim spaltenname As String
        Dim zeile As Integer
        Dim spzei As Integer
        Dim spzeileEnd As Integer
        Dim spaltencount As Integer             'Anzahl der Spalten
        Dim anzahlspalten As Integer
        Dim spzeile As Integer                  'Spaltenzähler im String
        Dim fname As String
        fname = Me.MultiNetRegisterFilename

        j = 0
        maxlen = 0 'maximale Zeilenlänge bestimmen
        FileOpen(200, fname, OpenMode.Input) 'File öffnen
        zeile = zeile + 1
        string1 = LineInput(200) 'Zeile aus file lesen
        flen = Len(string1) 'momentane Zeilenlänge bestimmen
        If flen > maxlen Then maxlen = flen 'maxlänge bestimmen
        'Spalten zählen und Spaltennamen lesen
        spaltencount = 1
        anzahlspalten = 0
        Do While spaltencount > 0
            spaltencount = InStr(spaltencount + 1, string1, ";")
            anzahlspalten = anzahlspalten + 1
        Loop
        If anzahlspalten > j Then j = anzahlspalten
        j = j - 1
        MNRegisterFileSpaltenCount = j + 1
        FileClose(200)

        ReDim MNRegisterFileSpaltennamen(MNRegisterFileSpaltenCount)
        'Open File and read names
        FileOpen(200, fname, OpenMode.Input) 'File öffnen
        string1 = LineInput(200)                    'erste Zeile mit Namen aus File
        string1 = NNToolNet.StringNormalizer(string1)   'string ohne Leerzeichen und SteuerZeichen
        flen = Len(string1)
        spzeile = InStr(1, string1, ";")
        spaltenname = Left$(string1, spzeile - 1)
        If spaltenname = "" Then
            spaltenname = "Parameter_1"
        End If
        MNRegisterFileSpaltennamen(1) = spaltenname
        For lauf = 2 To MNRegisterFileSpaltenCount - 1
            spzeileEnd = InStr(spzeile + 1, string1, ";")
            spzei = spzeileEnd - spzeile - 1
            If spzei >= 0 Then
                spaltenname = Mid$(string1, spzeile + 1, spzei)
                If spaltenname = "" Then
                    spaltenname = "Parameter_" & CStr(lauf)
                End If
                MNRegisterFileSpaltennamen(lauf) = spaltenname
                spzeile = spzeileEnd
            End If
        Next

        If spzei >= 0 Then
            spzei = flen - spzeile
            spaltenname = Right(string1, spzei)
            If spaltenname = "" Then
                spaltenname = "Parameter_" & CStr(MNRegisterFileSpaltenCount)
            End If
            MNRegisterFileSpaltennamen(lauf) = spaltenname
        End If
        FileClose(200)
        Exit Sub

AnalErr:
        FileClose(200)
        MsgBox(All_Labels(3711, Language))
    End Sub

    ''' <summary>
    ''' Starts the register from the register file. It reads data record RecordNumber after one name
    ''' line and copies it into every row of Reg, so delayed inputs have values at once. It then
    ''' fills xinputvector and yOutTargetVector. RegisterGetRecord depends on the Reg sized here.
    ''' Errors show a message, set errorcode 1 and close file 143.
    ''' </summary>
    Public Sub RegisterGetFirstRecord(ByRef errorcode As Integer)
        'Lesen des ersten Records aus dem Registerfile und Initialisierung des Registers

        errorcode = 0
        On Error GoTo RegErr

        Dim n As Integer
        Dim m As Integer            'Register Zeilennummer
        Dim nr As Integer
        Dim xr As String
        Dim incR As String
        Dim incl, incs, incsn, spale As Integer
        Dim inpanz As Integer
        Dim inputshift As Integer
        Dim outanz As Integer
        Dim yw As Integer

        nr = InputNetIndex                  'Netzdimension InputNetz
        inpanz = NetInputCounts(nr)
        outanz = NetOutputCounts(NetCounts)

        'Register

        ReDim Reg(RegisterLen, RegisterFileColumnCounts)
        ReDim yOutTargetVector(outanz)              'Output
        ReDim yOffSetComp(outanz)

        ' MinInputShift starts at RegisterLen and drops to the smallest shift. For example, shifts
        ' 0, 2 and 1 give 0, so the inputs come from rows 1, 3 and 2.
        MinInputShift = RegisterLen

        For n = 1 To inpanz                                   'kleinste Shift zeile gesucht
            inputshift = RegisterInpShift(n)
            If inputshift < MinInputShift Then
                MinInputShift = inputshift
            End If
        Next

        ReDim Record(RegisterFileColumnCounts)
        ' File 143 is closed right after the line is read, so each call reopens the file and skips
        ' again; reading record k takes k line reads after the name line.
        FileOpen(143, Me.MultiNetRegisterFilename, OpenMode.Input)

        xr = LineInput(143)                             'lies name
        For n = 1 To RecordNumber - 1                     'überlesen bis zum nächsten Record
            xr = LineInput(143)
        Next

        xr = LineInput(143)                             'Zeile einlesen
        FileClose(143)
        incl = Len(xr)                                  'spaltenzähler und Spaltenparameter holen
        incs = InStr(1, xr, ";")                        'Position des ersten ";"
        incR = Left$(xr, incs - 1)                      'erste Parametertext holen String
        Record(1) = incR
        For n = 2 To RegisterFileColumnCounts - 1
            spale = InStr(incs + 1, xr, ";")
            incsn = spale - incs - 1
            If incsn >= 0 Then
                incR = Mid$(xr, incs + 1, incsn)
                Record(n) = incR

                incs = spale
            End If
        Next
        If incsn >= 0 Then
            incsn = incl - incs                      'letzte Spalte bis Zeilenende
            incR = Right$(xr, incsn)
            Record(RegisterFileColumnCounts) = incR
        End If

        ' Every row starts as the same record, so delayed inputs read this record until real
        ' history builds up.
        For m = 1 To RegisterLen                          'Anzahl Zeilen Reg
            For n = 1 To RegisterFileColumnCounts           'Anzahl Spalten RegF
                Reg(m, n) = Record(n)                     'gleiche Verwertung
            Next
        Next

        'Einsatz zuordnung Inputzeile - InputRegisterfileparameter
        RecordIncomplete = 0
        For n = 1 To inpanz
            yw = RegInpzuord(n)                         'Register Inputfile Parameterzuord
            ' Subtracting MinInputShift turns the shift into a row number, so the least delayed
            ' input reads row 1.
            m = RegInpShift(n) - MinInputShift + 1    'Zeilenverschiebung des registers bei NachfeldDelay
            incR = Reg(m, yw)                           'Ermittlung Registerinhalt
            If incR = "" Then RecordIncomplete = 1
            xinputvector(n) = incR                     'Eingabewert zuordnung inputNetzZeile
        Next

        'Ausgangssollwert
        For n = 1 To outanz                             'Sollgroessen
            yw = RegOutzuord(n)                         'Register InputFileParameterzuord
            ' Targets are read from row 1, without delay.
            incR = Reg(1, yw)                      'Aktuell ohne Verzögerung
            yOutTargetVector(n) = incR                  'Ergebniszuweisung
        Next

        RegisterZeit = Record(1)            'Inputfile Spalte 1
        Exit Sub

RegErr:
        MsgBox(All_Labels(3712, Language) & MultiNetRegisterFilename)
        errorcode = 1
        FileClose(143)
    End Sub

    ''' <summary>
    ''' Advances the register by one record. It reads data record RecordNumber from the register
    ''' file, pushes all rows down by one and stores the new values in row 1. It then refills the
    ''' inputs and targets the same way RegisterGetFirstRecord does, and it needs Reg already sized
    ''' by that call.
    ''' </summary>
    Public Sub RegisterGetRecord(ByRef errorcode As Integer)
        'MultinetRegisterfile Record lesen
        'Multinet Input füllen
        'Multinet Target Output füllen
        errorcode = 0
        On Error GoTo RegErr

        Dim nr As Integer
        Dim m As Integer        'Register Zeilenummer
        Dim n As Integer
        Dim incR As String
        Dim xline As String
        Dim incl, incs, incsn, spale As Integer
        Dim xr() As String
        Dim netnzeile As Integer
        Dim inpanz As Integer
        Dim inputshift As Integer
        Dim outanz As Integer
        Dim yw As Integer

        nr = InputNetIndex                  'Netzdimension InputNetz

        inpanz = NetInputCounts(nr)
        outanz = NetOutputCounts(NetCounts)

        MinInputShift = RegisterLen

        For n = 1 To inpanz                                   'kleinste Shift zeile gesucht
            inputshift = RegisterInpShift(n)
            If inputshift < MinInputShift Then
                MinInputShift = inputshift
            End If
        Next

        ReDim xr(RegisterFileColumnCounts)
        FileOpen(143, Me.MultiNetRegisterFilename, OpenMode.Input)

        xline = LineInput(143)                             'lies name
        For n = 1 To RecordNumber - 1                     'überlesen bis zum nächsten Record
            xline = LineInput(143)
        Next

        xline = LineInput(143)                             'Zeile einlesen
        FileClose(143)

        incl = Len(xline)                                 'Zeichenlänge der Zeile
        incs = InStr(1, xline, ";")                       'Position des ersten ";"
        incR = Left$(xline, incs - 1)                     'erste Parametertext holen String
        xr(1) = incR
        For n = 2 To RegisterFileColumnCounts - 1
            spale = InStr(incs + 1, xline, ";")
            incsn = spale - incs - 1
            If incsn >= 0 Then
                incR = Mid$(xline, incs + 1, incsn)
                xr(n) = incR

                incs = spale
            End If
        Next
        If incsn >= 0 Then
            incsn = incl - incs                      'letzte Spalte bis Zeilenende
            incR = Right$(xline, incsn)
            xr(RegisterFileColumnCounts) = incR
        End If

        'Shift Register um eine Zeile weiter schieben
        For m = 1 To RegisterLen - 1
            netnzeile = RegisterLen - m + 1
            For n = 1 To RegisterFileColumnCounts
                Reg(netnzeile, n) = Reg(netnzeile - 1, n)
            Next
        Next

        For n = 1 To RegisterFileColumnCounts                             'neuer Wert im Register
            ' Row 1 takes the new record after the shift.
            Reg(1, n) = xr(n)
        Next

        'Einsatz zuordnung Inputzeile - InputRegisterfileparameter
        RecordIncomplete = 0
        For n = 1 To inpanz
            yw = RegInpzuord(n)                         'Register Inputfile Parameterzuord
            m = RegInpShift(n) - MinInputShift + 1    'Zeilenverschiebung des registers bei NachfeldDelay
            incR = Reg(m, yw)                           'Ermittlung Registerinhalt

            If incR = "" Then RecordIncomplete = 1
            xinputvector(n) = incR                     'Eingabewert zuordnung inputNetzZeile
        Next

        'Ausgangssollwert
        For n = 1 To outanz                             'Sollgroessen
            yw = RegOutzuord(n)                         'Register file zuord
            incR = Reg(1, yw)                           'Aktuell ohne Verzögerung
            yOutTargetVector(n) = incR
        Next
        Exit Sub

RegErr:
        MsgBox(All_Labels(3712, Language) & MultiNetRegisterFilename)
        errorcode = 1
        FileClose(143)
    End Sub

    ''' <summary>
    ''' Resizes the controlled-quantity lists after ZielAnzNum changes. Preserve keeps the existing
    ''' entries, and new entries start at 0.
    ''' </summary>
    Public Sub ZielFuInit()
        ReDim Preserve Regelgroesse(ZielAnzNum)
        ReDim Preserve Sollwert(ZielAnzNum)
        ReDim Preserve SollwertTyp(ZielAnzNum)
        ReDim Preserve ZielFuGew(ZielAnzNum)
    End Sub

    ''' <summary>
    ''' Resizes the manipulated-input lists after StellAnzNum changes, keeping the existing entries.
    ''' </summary>
    Public Sub StellGrInit()
        ReDim Preserve StellGroesse(StellAnzNum)
        ReDim Preserve StellMin(StellAnzNum)
        ReDim Preserve StellMax(StellAnzNum)
    End Sub

    ''' <summary>
    ''' Objective for the controller. It copies the current inputs, replaces the manipulated
    ''' positions with XStell and runs the chain. For each controlled quantity it adds weight times
    ''' the square of deviation over output range. Setpoints come from row 1 of Reg. For example,
    ''' output 7, setpoint 5, range 0 to 20, weight 1 and no offset give (2/20)^2 = 0.01.
    ''' </summary>
    Public Function ZielFu(ByRef XStell() As Double) As Double
        Dim y, a As Double
        Dim i As Integer
        Dim n As Integer
        Dim stellz As Integer
        Dim stellw As Double
        Dim regelz As Integer
        Dim zielw As Double
        Dim zwischen As Double

        'Preperation Inputvector of Netz with Controller
        Dim xin(), yout() As String  'Inputvector
        ReDim xin(inputlen)
        ReDim yout(AllOutputCounts)
        ' A copy, so the controller's trial values leave xinputvector unchanged.
        For n = 1 To inputlen               'Eingangsparameter aus Register file
            xin(n) = xinputvector(n)
        Next
        For n = 1 To StellAnzNum                    'Stellparameter neu zuweisen
            stellz = StellGroesse(n)                    'Zugehörige StellgrößenZeile
            stellw = XStell(n)                    'Zugehöriger Stellwert
            xin(stellz) = CStr(stellw)
        Next

        'Multifunktion als Black Box betrachtung
        Call MultiNetFunction(xin, yout)                  'functionswert des Netzes
        a = 0
        For i = 1 To ZielAnzNum                          'Schleife über alle ControllModellgrößen
            regelz = Regelgroesse(i)                      'Zugehörige Zielaustrittgrößenzeile
            ' Setpoint text from row 1 of Reg, in column Sollwert(i). CDbl needs it to be numeric.
            zielw = CDbl(Reg(1, Sollwert(i)))           'Zugehöriger Sollwert ohne DELAY
            zwischen = Me.AllOutputMax(regelz) - Me.AllOutputMin(regelz)       'Max Min differenz
            Dim offidx As Integer
            ' Position in the last element's block. For example, 5 total outputs with 3 from the
            ' last element put total output 4 at position 2. Only outputs inside that block get
            ' the offset correction.
            offidx = regelz - (AllOutputCounts - NetOutputCounts(alle_netze_count))   'Index im Output des letzten Netzes
            y = CDbl(yout(regelz)) - zielw
            If offidx >= 1 And offidx <= NetOutputCounts(alle_netze_count) Then y = y + CDbl(yOffSetComp(offidx))
            ' Type 1 drops deviations where the output is below the setpoint, and type 3 drops
            ' those above it. Other types count both sides.
            If y < 0 And SollwertTyp(i) = 1 Then y = 0     'Sollwert als Untergrenze
            If y > 0 And SollwertTyp(i) = 3 Then y = 0     'Sollwert als Obergrenze
            ' Dividing by the output range puts quantities with different units on a common scale.
            a = a + ZielFuGew(i) * (y / zwischen) ^ 2        'Quadratisches Gütekriterium
        Next
        ZielFu = a
    End Function

    ''' <summary>
    ''' Forward-difference gradient of ZielFu for each manipulated input, scaled by the square of
    ''' its StellMax-StellMin range. It calls ZielFu StellAnzNum + 1 times. GradScale must already
    ''' have StellAnzNum entries.
    ''' </summary>
    Public Sub ZFGradient(ByRef X() As Double, ByRef GradScale() As Double)
        Dim n As Integer
        Dim ableit As Integer
        Dim yw As Double
        Dim yd As Double
        Dim h As Double
        Dim xd() As Double
        ReDim xd(StellAnzNum)
        ' Base value, shared by all the differences below.
        yw = ZielFu(X)
        h = 0.0001
        For ableit = 1 To StellAnzNum    'Schleife
            For n = 1 To StellAnzNum
                xd(n) = X(n)
            Next                 'x -Vektor kopieren
            Dim delx As Double
            delx = 0.0001
            ' The step is 1e-4 relative for values away from zero and 1e-4 absolute near zero. For
            ' example, x = 50 gives a step of 0.005.
            If Math.Abs(X(ableit)) > 0.0001 Then delx = X(ableit) * h
            xd(ableit) = X(ableit) + delx
            yd = (ZielFu(xd) - yw) / delx            'Ableitung des Funktionswertes
            'Scaling date
            GradScale(ableit) = yd * (StellMax(ableit) - StellMin(ableit)) ^ 2        'Gradient skaliert auf den Wertebereich der Stellgröße
        Next

    End Sub
    ''' <summary>
    ''' Bounded gradient descent on ZielFu. It starts from the current input values at the
    ''' manipulated positions and moves against the scaled gradient, using a halving line search and
    ''' a parabolic step correction. Every trial is clamped to StellMin and StellMax. It stops at
    ''' MaxIterationen, at a vanishing gradient or at a negligible objective. ZF is the objective at
    ''' the last trial point, and ZFNorm is its ratio to the start value.
    ''' </summary>
    Public Sub Controller(ByRef XCont() As Double, ByRef ZF As Double, ByRef ZFNorm As Double, ByRef itera As Integer)
        Dim n As Integer
        Dim yalt As Double
        Dim ynew As Double
        Dim differenz As Double
        Dim grad() As Double
        Dim xwalt() As Double
        Dim derivk As Double
        Dim yderiv As Double   'Ableitung Zielfunktion StellGöße Normized
        ReDim XCont(StellAnzNum)                 'Controllergröße Stellgröße Output
        ReDim grad(StellAnzNum)                  'Versuchspunkt
        ReDim xwalt(StellAnzNum)                 'GradientVektor
        ReDim Stellvalue(StellAnzNum)            'aktueller Stellwert


        Dim lambda As Double
        lambda = 1
        Dim minf As Double
        Dim f0 As Double
        Dim ystart As Double
        Dim stellwert As Double
        Dim istellz As Integer
        Dim iterat As Integer
        Dim fertig As Boolean

        iterat = 0
        For n = 1 To StellAnzNum                       'Startwerte der Stellgrößen
            istellz = StellGroesse(n)                  'Zugehörige Stellparameternr
            stellwert = CDbl(xinputvector(istellz))    'Zugehörige Stellwertzuord
            ' The value is clamped into the bounds, then into an inner band 10% of the range away
            ' from each edge. For example, bounds 0 to 100 and an input of 3 give 10.
            If stellwert < StellMin(n) Then stellwert = StellMin(n)   'check input Control >= min
            If stellwert > StellMax(n) Then stellwert = StellMax(n)   'check input Control <= max
            'Startwert um 10% vom Rand weg
            Dim yminmax As Double
            Dim ymin As Double
            Dim ymax As Double
            yminmax = (StellMax(n) - StellMin(n)) / 10
            ymin = StellMin(n) + yminmax
            ymax = StellMax(n) - yminmax
            If stellwert < ymin Then
                stellwert = ymin                                     'check input >= min
            End If
            If stellwert > ymax Then
                stellwert = ymax                                     'check input <= max
            End If

            'Ende Min Max
            XCont(n) = stellwert
            grad(n) = stellwert
        Next

        ' The objective at the start point is kept as ystart, the reference for the ratio reported
        ' in ZFNorm.
        f0 = ZielFu(XCont)                           'x0 Vektor initial  x0 f0 initial
        ystart = f0
        Do
            iterat = iterat + 1
            f0 = ZielFu(XCont)                           'aktueller Funktionswert
            yalt = f0
            Call ZFGradient(XCont, xwalt)                                'Lokaler Gradient
            minf = 0
            For n = 1 To StellAnzNum                     'Schleife Gradient xwalt

                minf = minf + xwalt(n) ^ 2                             'Betrag des Gradienten

            Next
            minf = Math.Sqrt(minf)                                           'Länge des Gradienten
            ' A gradient shorter than 1e-5 counts as a stationary point and ends the search.
            If minf < 0.00001 Then Exit Do              'Gradient verschwindet
            ' Line search: the trial point lies lambda along the unit direction against the
            ' gradient, and lambda halves until the objective drops below f0.
            Do                                                          'Schrittweitensuche entlang des Gradienten
                derivk = lambda / minf                                                          'Lambda bestimmt die Schrittweite
                For n = 1 To StellAnzNum
                    ' Each component is stepped and then clamped to its bounds separately.
                    grad(n) = XCont(n) - derivk * xwalt(n)               'Schritt entgegen dem Gradienten
                    If grad(n) < StellMin(n) Then                             'min max Begrenzung
                        grad(n) = StellMin(n)
                    End If
                    If grad(n) > StellMax(n) Then
                        grad(n) = StellMax(n)
                    End If
                Next
                ynew = ZielFu(grad)           'Funktionswert der Schrittlänge derivk
                ' A start objective near zero, or a ratio below 1e-7, means the goal is already
                ' met. A lambda below 1e-8 means no improving step was found.
                If ystart < 0.0000001 Then
                    fertig = True
                    Exit Do
                End If
                yderiv = ynew / ystart                'Verhältnis zum Startwert
                If yderiv < 0.0000001 Then
                    fertig = True
                    Exit Do
                End If
                If Not (ynew >= f0) Then Exit Do    'Verbesserung gefunden
                yalt = ynew
                lambda = lambda / 2
                If lambda < 0.00000001 Then
                    fertig = True
                    Exit Do
                End If
            Loop
            If fertig Then Exit Do

            ' Fits a parabola through the objective at steps 0, lambda and 2 lambda (f0, ynew and
            ' yalt), and the factor moves lambda to its vertex. Without any halving, yalt equals
            ' f0 and lambda stays unchanged.
            differenz = yalt - 2 * ynew + f0
            lambda = lambda * (1 + 0.5 * (f0 - yalt) / differenz)                'progressiv optimieren
            derivk = lambda / minf
            For n = 1 To StellAnzNum
                ' The corrected step is applied and clamped to the bounds.
                XCont(n) = XCont(n) - derivk * xwalt(n)                 'X Vektor entlang des Gradienten
                If XCont(n) < StellMin(n) Then
                    XCont(n) = StellMin(n)     'Restriktion > min
                End If
                If XCont(n) > StellMax(n) Then
                    XCont(n) = StellMax(n)                  'Restriktion < max
                End If
            Next
            ' lambda carries over to the next iteration doubled, so the next line search starts
            ' with a longer step.
            lambda = lambda * 2                     'doppelte Sprungweite im nächsten Schritt
        Loop Until iterat >= Me.MaxIterationen

        For n = 1 To StellAnzNum                                              'best Output
            Me.Stellvalue(n) = XCont(n)
        Next

        ZF = ynew                                                          'ZielFunctionValue
        ZFNorm = yderiv                                                    'Verhältnis zum Startwert
        itera = iterat
    End Sub

    ''' <summary>
    ''' Starts the register from linestring instead of a file. It splits the record at ';', copies
    ''' it into every row of Reg, and fills the inputs and targets. Input rows are offset by
    ''' ActualRecordShift and clamped to row 1. For example, shifts 3 and 0 with ActualRecordShift 2
    ''' read rows 2 and 1. errorcode is always 0.
    ''' </summary>
    Public Sub GetFirstRecord(ByRef errorcode As Integer)
        'Lesen des ersten Records und Initialisierung des Registers
        'Hinweis Bei StellParamter Zeilenverschiebung Regler eintragen
        errorcode = 0
        Dim n, m As Integer              'Register Zeilennummer
        Dim inpanz As Integer           'InputNetzZeilennummer
        Dim netanz As Integer
        Dim incR As String
        Dim incl, incs, incsn, spale As Integer
        Dim inputshift As Integer
        Dim yw As Integer
        Dim j As Integer

        'Registerinitialisierung
        inpanz = NetInputCounts(InputNetIndex)   'Netzdimension InputNetz
        netanz = NetOutputCounts(NetCounts)      'Output NNOutput Netznummer

        ReDim Reg(RegisterLen, RegisterFileColumnCounts)          'Dimension Register Zeilen Spalten
        ReDim yOutTargetVector(netanz)                  'Dimension Targetoutputvector bei Optimierung
        ReDim yOffSetComp(netanz)
        MinInputShift = RegisterLen

        For n = 1 To inpanz                                    'kleinste Shift zeile gesucht
            inputshift = RegisterInpShift(n)
            If inputshift < MinInputShift Then
                MinInputShift = inputshift
            End If
        Next

        ' Largest shift of any manipulated input. It starts at 0 here, while the ActualShift
        ' property starts at 1.
        ActualRecordShift = 0
        For n = 1 To StellAnzNum
            j = StellGroesse(n)
            inputshift = RegisterInpShift(j)
            If inputshift > ActualRecordShift Then
                ActualRecordShift = inputshift
            End If
        Next

        'Registerinitialisierung aus den Spalten von linestring
        ReDim Record(RegisterFileColumnCounts)

        ' Parsing follows the same first, middle and last cell scheme as the file readers.
        incl = Len(linestring)                            'Zeichenlänge von linestring
        incs = InStr(1, linestring, ";")                  'Position des ersten ";"
        incR = Left$(linestring, incs - 1)                'erste Parametertext holen String
        Record(1) = incR
        For n = 2 To RegisterFileColumnCounts - 1
            spale = InStr(incs + 1, linestring, ";")
            incsn = spale - incs - 1
            If incsn >= 0 Then
                incR = Mid$(linestring, incs + 1, incsn)
                Record(n) = incR

                incs = spale
            End If
        Next
        If incsn >= 0 Then
            incsn = incl - incs                      'letzte Spalte bis Zeilenende
            incR = Right$(linestring, incsn)
            Record(RegisterFileColumnCounts) = incR
        End If

        'alle Registerzeilen mit dem Record füllen
        For m = 1 To RegisterLen                          'Anzahl Zeilen Reg
            For n = 1 To RegisterFileColumnCounts           'Anzahl Spalten RegF
                Reg(m, n) = Record(n)                     'gleiche Verwertung
            Next
        Next

        'Einsatz zuordnung Inputzeile - InputRegisterfileparameter
        RecordIncomplete = 0
        For n = 1 To inpanz
            yw = RegInpzuord(n)                         'Register Inputfile Parameterzuord
            m = RegInpShift(n) - ActualRecordShift + 1    'Zeilenverschiebung des registers bei NachfeldDelay
            ' Inputs with a shift smaller than ActualRecordShift would give a row below 1, so they
            ' read row 1.
            If m < 1 Then
                m = 1
            End If
            incR = Reg(m, yw)                           'Ermittlung Registerinhalt
            If incR = "" Then RecordIncomplete = 1
            xinputvector(n) = incR                     'Eingabewert zuordnung inputNetzZeile
        Next

        'Ausgangssollwert
        For n = 1 To netanz                             'Sollgroessen
            yw = RegOutzuord(n)                         'Register InputFileParameterzuord
            incR = Reg(1, yw)                      'Aktuell ohne Verzögerung
            yOutTargetVector(n) = incR                  'Outputwerte Modelica übernehmen
        Next

        RegisterZeit = Record(1)            'Inputfile Spalte 1

    End Sub
    ''' <summary>
    ''' Pushes linestring into the register as the new row 1 and refills the inputs and targets. A
    ''' column is accepted only if it is numeric, of type 0, or a non-empty value for a class
    ''' parameter. A rejected column keeps the previous record's value in row 1 and sets MNErrorcode
    ''' to -10000 - n; column 4 gives -10004. Numeric inputs are then clamped to element 1's
    ''' parameter range and smoothed against the previous row.
    ''' </summary>
    Public Sub GetRecord(ByRef errorcode As Integer)
        'Register um einen Record weiterschieben
        'Hinweis Bei StellParamter Zeilenverschiebung Regler eintragen
        errorcode = 0
        MNErrorcode = 0
        Dim n, m As Integer        'Register Zeilennummer
        Dim inpanz As Integer         'InputNetzZeilennummer
        Dim y As Integer
        Dim incR As String
        Dim incl, incs, incsn, spale As Integer
        Dim netanz As Integer
        Dim inputzeile As Integer
        Dim muinputparameter As Integer
        Dim xr() As String
        Dim inputshift As Integer
        Dim clanz As Integer
        Dim j As Integer

        inpanz = NetInputCounts(InputNetIndex)              'Netzdimension InputNetz
        netanz = NetOutputCounts(NetCounts)

        'Registershift aufbau
        MinInputShift = RegisterLen
        For n = 1 To inpanz                                   'kleinste Shift zeile gesucht
            inputshift = RegisterInpShift(n)
            If inputshift < MinInputShift Then
                MinInputShift = inputshift
            End If
        Next

        ReDim xr(RegisterFileColumnCounts)

        incl = Len(linestring)                            'Zeichenlänge von linestring
        incs = InStr(1, linestring, ";")                  'Position des ersten ";"
        incR = Left$(linestring, incs - 1)                'erste Parametertext holen String
        xr(1) = incR
        For n = 2 To RegisterFileColumnCounts - 1
            spale = InStr(incs + 1, linestring, ";")
            incsn = spale - incs - 1
            If incsn >= 0 Then
                incR = Mid$(linestring, incs + 1, incsn)
                xr(n) = incR
                incs = spale
            End If
        Next
        If incsn >= 0 Then
            incsn = incl - incs                      'letzte Spalte bis Zeilenende
            incR = Right$(linestring, incsn)
            xr(RegisterFileColumnCounts) = incR
        End If
        'Shift Register um eine Zeile weiter schieben
        For m = 1 To RegisterLen - 1
            inputzeile = RegisterLen - m + 1
            For n = 1 To RegisterFileColumnCounts
                Reg(inputzeile, n) = Reg(inputzeile - 1, n)
            Next
        Next


        For n = 1 To RegisterFileColumnCounts     'nicht numeric und symbol eintrag

            ' Column types come from the input file, so register columns are read as having the
            ' input file's layout.
            j = MNInputFileSpaltentyp(n)          'Spaltenzuordnung des reg Files zum Inputfile
            muinputparameter = 0
            Dim clnetz As Integer
            clnetz = 1
            If j > 0 Then muinputparameter = MultiInpzuord(1, j)   'Inputparameter des Inputnetzes
            If j < 0 Then muinputparameter = Me.MultiOutzuord(alle_netze_count, -j)   'Outputparameter des Ausgangsnetzes
            If j < 0 Then clnetz = alle_netze_count

            If IsNumeric(xr(n)) Or MNInputFileSpaltentyp(n) = 0 Or (MultiClnum(clnetz, muinputparameter) > 0 And xr(n) <> "") Then      'Wert gültig
                Reg(1, n) = xr(n)                                            'Registerzeile überschrieben
            Else
                MNErrorcode = -10000 - n                             'ungültiger Wert in Spalte n
            End If
        Next

        For n = 1 To inpanz
            j = RegInpzuord(n)
            y = MultiInpzuord(1, n)
            clanz = MultiClnum(1, y)             'InputwertTyp
            If clanz = 0 Then             'Begrenzung nur numerische Werte
                ' Reg holds text, and comparing it with the Single limit converts it to a number.
                If Reg(1, j) < MultiMin(1, y) Then
                    Reg(1, j) = MultiMin(1, y)
                End If
                If Reg(1, j) > MultiMax(1, y) Then
                    Reg(1, j) = MultiMax(1, y)
                End If
            End If
        Next

        'Filterung der Eingangswerte   y = (1-f) * x1 + f * x2
        If RegisterLen > 1 Then
            For n = 1 To inpanz
                j = RegInpzuord(n)
                y = MultiInpzuord(1, n)
                clanz = MultiClnum(1, y)             'InputwertTyp
                If clanz = 0 Then             'Filter nur numerische Werte
                    ' Exponential smoothing with the previous, already smoothed row. For example,
                    ' filter 0.3, a new value of 10 and a previous value of 20 give 13.
                    Reg(1, j) = (1 - InputFilter) * Reg(1, j) + InputFilter * Reg(2, j)
                End If
            Next
        End If

        'Einsatz zuordnung Inputzeile - InputRegisterfileparameter
        RecordIncomplete = 0
        For n = 1 To inpanz
            y = RegInpzuord(n)                                  'Register Inputfile Parameterzuord
            ' ActualRecordShift keeps the value from the last GetFirstRecord, or 1 when
            ' EvaluateRecord set it.
            m = RegInpShift(n) - ActualRecordShift + 1                'Zeilenverschiebung des registers bei NachfeldDelay
            If m < 1 Then
                m = 1
            End If
            incR = Reg(m, y)                                    'Ermittlung Registerinhalt
            If incR = "" Then RecordIncomplete = 1
            xinputvector(n) = incR                              'Eingabewert zuordnung inputNetzZeile
        Next

        'Ausgangssollwert
        For n = 1 To netanz                                       'Sollgrößen
            j = RegOutzuord(n)                                  'Register file zuord
            ' Targets here use RegOutShift, while RegisterGetRecord always reads row 1.
            m = RegOutShift(n) + 1
            incR = Reg(m, j)
            yOutTargetVector(n) = incR
        Next
    End Sub

    ''' <summary>
    ''' Updates the offset correction for the last element. It evaluates the chain on inputs taken
    ''' RegInpShift + 1 rows back, then blends target minus prediction into yOffSetComp with weight
    ''' OffSetAlpha for each numeric output. For example, alpha 0.2, an old offset of 0 and a
    ''' difference of 1.5 give 0.3. An empty target contributes a difference of 0.
    ''' </summary>
    Public Sub OffSetComp()
        'Offset-Korrektur
        '1. InputVektor aus dem Register mit Zeilenverschiebung
        Dim inputanz As Integer
        Dim n As Integer
        Dim m As Integer
        Dim yw As Integer
        Dim outputanz As Integer
        Dim xin() As String
        Dim yout() As String
        Dim incr As String
        Dim incn As Double

        inputanz = NetInputCounts(InputNetIndex)
        outputanz = NetOutputCounts(NetCounts)

        Dim outputessen As Integer
        outputessen = AllOutputCounts - outputanz      'Outputs vor dem Ausgangsnetz
        ReDim xin(inputanz)
        ReDim yout(AllOutputCounts)

        For n = 1 To inputanz                         'get actual iputs
            yw = RegInpzuord(n)                       'Register Inputfile Parameterzuord
            ' ActualRecordShift is not applied here. The row must exist, which SetRegisterLen
            ' provides with RegisterLen set to the largest shift plus one.
            m = RegInpShift(n) + 1                    'Zeilenverschiebung des registers bei NachfeldDelay
            incr = Reg(m, yw)                         'Ermittlung Registerinhalt
            If incr = "" Then RecordIncomplete = 1
            xin(n) = incr                             'Eingabewert zuordnung inputNetzZeile
        Next

        MultiNetFunction(xin, yout)     ' function eval aktueller Ausgangswert

        For n = 1 To outputanz
            yw = MultiOutzuord(alle_netze_count, n)        'Outputparameternummer
            m = MultiClnum(alle_netze_count, yw)         'Classnummer
            If m = 0 Then
                incn = 0
                If yOutTargetVector(n) <> "" Then incn = CDbl(yOutTargetVector(n)) - CDbl(yout(n + outputessen)) 'Average Offset
                ' Class outputs are skipped, so their offset entries keep whatever value they had.
                Me.yOffSetComp(n) = OffSetAlpha * incn + (1 - OffSetAlpha) * CDbl(yOffSetComp(n))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Derives default register assignments from the elements. Inputs of element 1 and outputs of
    ''' the last element take their column from SpaltenPtr and their shift as the negated DelayPtr
    ''' of the mapped parameter. Columns beyond the column count are clamped to it with a message.
    ''' It needs inputlen set and the lists sized, as RegisterInit does, and it ends by recomputing
    ''' the register length.
    ''' </summary>
    Public Sub SetDefaultRegister()
        Dim n As Integer
        Dim netz As Object
        Dim ioz As Integer
        Dim sioz As Integer
        Dim m As Integer

        'haupteingangsnetz
        netz = alle_netze(1)                     'Hauptnetz NNerfassen

        If alle_netze_typ(1) = 1 Then                      'NNetztyp
            For n = 1 To inputlen
                ioz = netz.InputParentIndex(n)                      'Hauptinputzeile ermitteln
                Me.RegisterInpZuord(n) = netz.SpaltenPtr(ioz)       'Spalte des Inputfiles zuordnen
                Me.RegisterInpShift(n) = -netz.DelayPtr(ioz)        'Netze mit delay fehlt
                If Me.RegisterInpZuord(n) > MNInputFileSpaltenCount Then
                    MsgBox(All_Labels(3713, Language) & CStr(n))
                    Me.RegisterInpZuord(n) = MNInputFileSpaltenCount
                End If

            Next
        Else                                   'Usermodultyp
            sioz = 0
            ' When element 1 is not of type 1, input m takes the input-file column whose type is
            ' -m, and its shift is 0.
            For m = 1 To netz.InputCount   'Usermodul
                For n = 1 To MNInputFileSpaltenCount            'Spaltenparameter Inputfile
                    If Me.InputFileColumnTyp(n) = -m Then
                        Me.RegisterInpZuord(m) = n
                    End If
                Next
                Me.RegisterInpShift(m) = 0                    'momentan OhneDelay
            Next
        End If
        netz = Nothing
        'hauptausgangsnetz
        netz = alle_netze(alle_netze_count)                     'Letztes  Netz NNerfassen

        ' Outputs of the last element get their columns and shifts the same way as the inputs of
        ' element 1.
        For n = 1 To netz.OutputCount                          'Hauptnetzzeilenzahl Output
            ioz = netz.OutPutParentIndex(n)                      'Hauptoutputzeile ermitteln
            Me.RegisterOutZuord(n) = netz.SpaltenPtr(ioz)       'Spalte des Inputfiles zuordnen
            Me.RegisterOutShift(n) = -netz.DelayPtr(ioz)        'Netze mit delay fehlt
            If Me.RegisterOutZuord(n) > MNInputFileSpaltenCount Then
                MsgBox(All_Labels(3714, Language) & CStr(n))
                Me.RegisterOutZuord(n) = MNInputFileSpaltenCount
            End If


        Next
        netz = Nothing
        SetRegisterLen()        'Länge des Registers bestimmen
    End Sub

    ''' <summary>
    ''' Sets RegisterLen to the largest input or output shift plus one, so the row at shift + 1
    ''' always exists. For example, shifts 0, 2 and 1 give 3 rows. Register = 1 makes MN_save write
    ''' the register block.
    ''' </summary>
    Public Sub SetRegisterLen()
        'Setzen der Registerlänge
        inpanz = NetInputCounts(1)
        outanz = AllOutputCounts
        Dim n, regz As Integer
        regz = 0
        For n = 1 To inpanz
            If RegisterInpShift(n) > regz Then regz = RegisterInpShift(n)
        Next
        For n = 1 To outanz
            If RegisterOutShift(n) > regz Then regz = RegisterOutShift(n)
        Next
        regz = regz + 1
        Register = 1
        RegisterLen = regz
    End Sub

    ''' <summary>
    ''' Appends a user module as a type 2 element when the load succeeds. Its folder and name are
    ''' set before loading, and MN_save later writes them.
    ''' </summary>
    Public Sub add_UserModule(ByRef filename As String)
        Dim usermodule As New NNUserModule
        Dim path As String
        Dim app As String
        path = pathfile(filename)
        app = appfile(filename)
        usermodule.path = path
        usermodule.applicationname = app
        usermodule.load(filename)
        If usermodule.UserModuleGeladen Then 'Netz erfolgreich geladen
            alle_netze_count = alle_netze_count + 1
            ReDim Preserve alle_netze(alle_netze_count)        'Netz dazuladen
            alle_netze(alle_netze_count) = usermodule
            ReDim Preserve alle_netze_typ(alle_netze_count)
            alle_netze_typ(alle_netze_count) = 2
            ReDim Preserve alle_netze_inputquelle(3, alle_netze_count)
            ReDim Preserve OutputNetzNummer(alle_netze_count)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the element at NetNumber with a newly loaded user module. A failed load keeps the
    ''' old element and shows a message.
    ''' </summary>
    Public Sub change_UserModule(ByRef filename As String)
        Dim usermodule As New NNUserModule
        Dim path As String
        Dim app As String                      'Datei und Pfadnamen vorbereiten
        path = pathfile(filename)
        app = appfile(filename)
        usermodule.load(filename)                         '1. Aufruf der Datei READ
        If usermodule.UserModuleGeladen Then
            alle_netze(NetNumber) = Nothing
            alle_netze(NetNumber) = usermodule
        Else
            MsgBox(All_Labels(3701, Language))
        End If
    End Sub

    ''' <summary>
    ''' Tries to open the file and read one field. If that fails for any reason, FileName (passed
    ''' ByRef) becomes the same name and extension in DefaultVerzeichnis. The new path is not opened
    ''' or checked here.
    ''' </summary>
    Public Sub CheckIOFile(ByRef FileName As String, ByVal DefaultVerzeichnis As String)
        Try
            FileOpen(7, FileName, OpenMode.Input)
            Dim x As String = ""
            Input(7, x)
            FileClose(7)
        Catch ex As Exception
            FileClose(7)
            FileName = DefaultVerzeichnis & "\" & NNToolNet.appfile(FileName) & "." & NNToolNet.Extensionfile(FileName)
        End Try
    End Sub

    ''' <summary>
    ''' Setting a record runs one prediction step. The first call after FirstRecordYes fills the
    ''' register and later calls shift it, and the chain is evaluated only when every input is
    ''' present. Reading returns the last record set. An incomplete record sets NNCSerrcounter to
    ''' -100000 and skips evaluation.
    ''' </summary>
    Public Property EvaluateRecord() As String
        'MultiNetPrediction Evaluieren
        Get
            Return LineRecord
        End Get

        Set(ByVal value As String)
            Dim errocode As Integer
            NNCSerrcode = 0
            LineRecord = value
            linestring = LineRecord
            ' Reset to 1 on every call. GetFirstRecord recomputes it, and GetRecord uses it.
            ActualRecordShift = 1

            If Me.FirstRecordYes Then
                Me.GetFirstRecord(errocode)
                Me.FirstRecordYes = False
            Else
                Me.GetRecord(errocode)
            End If

            If RecordIncomplete = 0 Then
                MultiNetEval()                                       'input vektor vervollständigt
            Else
                MsgBox(All_Labels(3715, Language))
                NNCSerrcounter = -100000
                Exit Property
            End If

            NNCSerrcode = MNErrorcode
        End Set
    End Property

    ''' <summary>
    ''' A full control step per record: register update, evaluation, offset update and controller
    ''' run, in that order, so regler's ZielFu sees this record's offsets. NNCSerrcounter counts
    ''' error-free records up to 10000 and then wraps to 1, and a value of 0 or below from an
    ''' earlier error restarts at 1. A rejected column stores MNErrorcode, and any runtime error
    ''' stores -1.
    ''' </summary>
    Public Property TransferRecord() As String                          'Datensatz einlesen
        Get
            Return LineRecord
        End Get

        Set(ByVal value As String)
            Dim errocode As Integer
            On Error GoTo Nncserr
            NNCSerrcode = 0
            LineRecord = value
            linestring = LineRecord

            If Me.FirstRecordYes Then
                Me.GetFirstRecord(errocode)
                Me.FirstRecordYes = False
            Else
                Me.GetRecord(errocode)
            End If

            If RecordIncomplete = 0 Then
                MultiNetEval()                                       'input vektor vervollständigt
            Else
                MsgBox(All_Labels(3715, Language))
                NNCSerrcounter = -100000
                Exit Property
            End If

            NNCSerrcode = MNErrorcode

            ' Updated after the evaluation, so the offset uses the register as this record left
            ' it.
            OffSetComp()

            Call regler()

            If NNCSerrcode = 0 Then                         'fehlerfreie Records zählen
                NNCSerrcounter = NNCSerrcounter + 1
                If NNCSerrcounter <= 0 Then NNCSerrcounter = 1
                If NNCSerrcounter <= 10000 Then Exit Property
                NNCSerrcounter = 1
            Else
                NNCSerrcounter = NNCSerrcode
            End If
            Exit Property
Nncserr:
            NNCSerrcounter = -1
        End Set
    End Property
    ''' <summary>
    ''' Runs the controller, builds the full input vector with the manipulated values and evaluates
    ''' the chain into YRegel. Restabw is 100 times the square root of the final objective, so
    ''' 0.0004 gives 2. Reduktionsfaktor is the start objective over the final one, and it is left
    ''' unchanged when the ratio is 0.
    ''' </summary>
    Public Sub regler()
        inpanz = NetInputCounts(1)
        outanz = AllOutputCounts
        ReDim xinp(inpanz)
        ReDim YRegel(outanz)

        Dim n, z As Integer
        Dim ikontout As Double
        Dim iker As Double
        Dim iter As Integer

        Call Controller(Stellvalue, ikontout, iker, iter)     'Controlleraufruf

        'schritt 1: voller Inputvektor durch input und regler paramteter gefüllt
        For n = 1 To inpanz
            ' Starts from the current chain inputs, then overwrites the manipulated positions with
            ' the controller's values.
            xinp(n) = Me.MultiNetInput(n)
        Next
        For n = 1 To Me.StellAnzNum
            z = StellGroesseZuord(n)
            xinp(z) = StellGr(n)
        Next

        ' Must always be done so that complete output vector is produced
        Call MultiNetFunction(xinp, YRegel)

        Iterationsschritte = iter
        Restabw = 100 * Math.Sqrt(ikontout)
        If iker <> 0 Then Reduktionsfaktor = 1 / iker
    End Sub

    Public ReadOnly Property StellGrAnz() As Integer
        Get
            StellGrAnz = StellAnzNum
        End Get
    End Property
    Public ReadOnly Property PrognoseGrAnz() As Integer
        Get
            PrognoseGrAnz = AllOutputCounts
        End Get
    End Property
    ''' <summary>
    ''' Output i of the last element, with its smoothed offset added for numeric outputs. Class
    ''' outputs are returned as produced, and the numeric sum is returned as text.
    ''' </summary>
    Public ReadOnly Property PrognoseGr(ByVal i As Integer) As String
        Get   'Offsetkorrigierter Ausgabewert
            Dim anz, ioz, iozcl As Integer
            anz = NetCounts
            ioz = MultiOutzuord(anz, i)
            iozcl = MultiClnum(anz, ioz)
            If iozcl = 0 Then
                PrognoseGr = CDbl(MultiNetOutput(anz, i)) + CDbl(OffSet(i))
            Else
                PrognoseGr = MultiNetOutput(anz, i)
            End If
        End Get
    End Property

End Class
