''' <summary>
''' The program's hub: holds the current net and opens the job windows as children of the main
''' window. The menu handlers of MDIParent1 call these members.
''' </summary>
Public Class ModelCreator

    Public Netz1 As New NNToolNet
    ''' <summary>
    ''' The folder of the executable, where the data files, the examples and the outside
    ''' programs lie. Set here, because ReadDefaults reads it before anything else runs.
    ''' </summary>
    Public installverz As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
    Public PatFile As String = ""
    Public DscFile As String = ""
    Public CobFile As String = ""
    ''' <summary>
    ''' True while an input optimisation run trains; StartLernen then shows no results.
    ''' </summary>
    Public InpOptRun As Boolean
    ''' <summary>
    ''' The stage Freigeben set last.
    ''' </summary>
    Private Stand As Integer

    Public ReadOnly Property path As String
        Get
            Return Netz1.path
        End Get
    End Property

    Public ReadOnly Property applicationname As String
        Get
            Return Netz1.applicationname
        End Get
    End Property

    ''' <summary>
    ''' Greys out every menu item and toolbar button that needs loaded data, an analysis or a
    ''' net. Freigeben enables them again stage by stage.
    ''' </summary>
    Public Sub AbBlenden()
        Freigeben(0)
    End Sub

    ''' <summary>
    ''' Stage 0: nothing loaded, 1: data loaded, 2: data analysed, 3: net trained or loaded.
    ''' Each stage enables its own items and those of the stages below.
    ''' </summary>
    Private Sub Freigeben(ByVal Stufe As Integer)
        Stand = Stufe
        With mdi
            For Each Item As ToolStripItem In {.DatenblattToolStripMenuItem, .DatenverlaufToolStripMenuItem,
                    .KennungenDeaktivierenToolStripMenuItem, .KennungenToolStripButton, .AnalyseToolStripMenuItem,
                    .AnalyseToolStripButton, .DatenUnterbrechungenMenuItem, .ParameterGlaettenToolStripMenuItem,
                    .DatenfileReduzierenToolStripMenuItem}
                Item.Enabled = Stufe >= 1
            Next
            For Each Item As ToolStripItem In {.ParameterSetzenToolStripMenuItem, .ParameterSetzenToolStripButton,
                    .CrossCorrelationsToolStripMenuItem, .OptimaleEingaengeToolStripMenuItem, .TotzeitenToolStripMenuItem,
                    .LernparameterSetzenToolStripMenuItem, .LernParameterToolStripButton, .LernvorgangStartenToolStripMenuItem,
                    .StartLernenToolStripButton, .InputOptimierungslaufToolStripMenuItem, .DataReconciliationToolStripMenuItem}
                Item.Enabled = Stufe >= 2
            Next
            For Each Item As ToolStripItem In {.PrognoseLernsetToolStripMenuItem, .TestSetToolStripButton,
                    .PrognosePatFileToolStripMenuItem, .PrognoseValidationsetToolStripMenuItem, .AusreisserToolStripMenuItem,
                    .AusreisserToolStripButton1, .EinflussanalyseToolStripMenuItem, .EinflussAnalyseToolStripButton,
                    .EinflussplotToolStripMenuItem, .EinflussPlotToolStripButton, .AutodokuToolStripMenuItem,
                    .AutoDokuToolStripButton, .MischpultToolStripMenuItem, .MischPultToolStripButton,
                    .OptimierungToolStripMenuItem, .OptimierungToolStripButton1, .VersuchsplanungToolStripMenuItem,
                    .VersuchsplanungToolStripButton, .DynaSimToolStripMenuItem, .DynaSimToolStripButton,
                    .NetzSpeichernUnterToolStripMenuItem}
                Item.Enabled = Stufe >= 3
            Next
            If Stufe = 0 Then
                .ToolStripStatusLabel.Text = ""
                .ToolStripStatusLabel1.Text = ""
                .ToolStripStatusLabel2.Text = ""
            Else
                .ToolStripStatusLabel.Text = Netz1.path & "\" & Netz1.applicationname
                .ToolStripStatusLabel1.Text = Netz1.NNDatages & If(Language = 4, " records, ", " Datensätze, ") &
                    Netz1.NNParamsges & " Parameter"
                If Stufe < 2 Then .ToolStripStatusLabel2.Text = ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens model1.PatFile into a fresh net that takes the training defaults.
    ''' </summary>
    Public Sub LoadPatfile()
        AbBlenden()
        Netz1 = New NNToolNet
        With Netz1
            .MinInnerNodes = defmininnere
            .MaxInnerNodes = defmaxinnere
            .MinLernSteps = defminlern
            .MaxLernSteps = defmaxlern
            .LernStepSize = defsteplern
            .TestSetShare = deftestsetanteil
            .MultiThreading = DefMultiThreading
            If Not .NNOpenPatfileF(PatFile) Then
                MsgBox(.NNErrorMessage)
                Exit Sub
            End If
        End With
        Freigeben(1)
    End Sub

    Public Sub DatenBlatt()
        If Stand < 1 Then Exit Sub
        If DBFormCounter < 1 Then DBForm = New DatenBlattForm
        ShowChild(DBForm)
    End Sub

    Public Sub NetzLaden()
        AbBlenden()
        Netz1 = New NNToolNet
        If Not Netz1.NNLoadF(DscFile) Then
            MsgBox(All_Labels(159, Language) & DscFile)
            Exit Sub
        End If
        NewLastApplication(DscFile)
        Netz1.CalcLernTestSetF()
        Freigeben(3)
    End Sub

    ''' <summary>
    ''' Writes the net's description, weights and learn/test split under the new name and copies
    ''' its data file there, so the saved net loads on its own.
    ''' </summary>
    Public Sub NetzSpeichernUnter(ByVal FileName As String)
        Dim OldPat As String = Netz1.path & "\" & Netz1.applicationname & ".pat"
        Netz1.path = PathFile(FileName)
        Netz1.applicationname = AppFile(FileName)
        Dim NewPat As String = Netz1.path & "\" & Netz1.applicationname & ".pat"
        If OldPat <> NewPat Then FileCopy(OldPat, NewPat)
        Netz1.rausschreiben_dsc()
        Netz1.Write_WgtFile()
        Netz1.write_lt_matrix()
        NewLastApplication(FileName)
        Freigeben(3)
    End Sub

    Public Sub kennungen()
        If KennungenFormCounter < 1 Then Kennung = New KennungenForm
        ShowChild(Kennung)
    End Sub

    Public Sub Analyse()
        Netz1.Analyse()
        Freigeben(2)
        ShowAnalyseResults()
    End Sub

    Public Sub ShowAnalyseResults()
        If Analyseformcounter < 1 Then Analyseform1 = New AnalyseForm
        Analyseform1.DatenAnalyseAusgabe()
        Analyseform1.IOAusgabe()
        Analyseform1.LernParameterAusgabe()
        ShowChild(Analyseform1)
    End Sub

    ''' <summary>
    ''' The training settings stand on the last page of the analysis window.
    ''' </summary>
    Public Sub LernParameterSetzen()
        ShowAnalyseResults()
        Analyseform1.TabControl1.SelectedIndex = Analyseform1.TabControl1.TabCount - 1
    End Sub

    ''' <summary>
    ''' The dead-time steps are entered in the last column of the analysis window's parameter
    ''' page and set by its button.
    ''' </summary>
    Public Sub TotZeitenSetzen()
        ShowAnalyseResults()
        With Analyseform1
            .TabControl1.SelectedIndex = 0
            For Each Row As DataGridViewRow In .DataGridView1.Rows
                If Not Row.Cells(12).ReadOnly Then
                    .DataGridView1.CurrentCell = Row.Cells(12)
                    Exit For
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' A parameter number above 0 is chosen as the first line.
    ''' </summary>
    Public Sub DatenVerlauf(ByVal Parameter As Integer)
        If DVFormCounter < 1 Then DVForm = New DatenVerlaufForm
        If Parameter > 0 Then DVForm.ComboBox1.SelectedIndex = Parameter - 1
        ShowChild(DVForm)
    End Sub

    ''' <summary>
    ''' Opens the cross-correlation window on the given page (0 correlations, 2 optimal inputs).
    ''' </summary>
    Public Sub CrossCorrelations(ByVal Seite As Integer)
        If CCFormCounter < 1 Then CCForm = New CrossCorrelationsForm
        CCForm.CrossCorrelationsAusgabe()
        CCForm.TabControl1.SelectedIndex = Seite
        ShowChild(CCForm)
    End Sub

    Public Sub ParameterGlaetten()
        If PGFormCounter < 1 Then PGForm = New ParameterGlaettenForm
        ShowChild(PGForm)
    End Sub

    Public Sub PatFileReduzieren()
        If PRFormCounter < 1 Then PRForm = New PatFilesReduzierenForm
        ShowChild(PRForm)
    End Sub

    Public Sub PatFilesVerketten()
        If PFVFormCounter < 1 Then PFVForm = New PatFilesVerkettenForm
        ShowChild(PFVForm)
    End Sub

    ''' <summary>
    ''' Trains the net. Without multithreading LernenF runs nnrun.exe; with it LernenF only
    ''' prepares and the training manager trains. Afterwards the learn/test results are computed
    ''' and, outside an input optimisation run, shown.
    ''' </summary>
    Public Sub StartLernen()
        Dim Mehrfach As Boolean = Netz1.MultiThreading
        If Not Netz1.LernenF() Then
            MsgBox(Netz1.NNErrorMessage)
            Exit Sub
        End If
        If Mehrfach Then TrainingManager()
        Netz1.CalcLernTestSetF()
        Freigeben(3)
        If Not InpOptRun Then ProgLernTestSet()
    End Sub

    ''' <summary>
    ''' The training manager trains, saves and writes its protocol inside its constructor.
    ''' </summary>
    Public Sub TrainingManager()
        TrainManForm = New TrainingManagerForm
    End Sub

    Public Sub ProgLernTestSet()
        If Not Netz1.NetzGeladen Then
            MsgBox(All_Labels(173, Language))
            Exit Sub
        End If
        If Not Netz1.CalcLernTestSetF() Then
            MsgBox(Netz1.NNErrorMessage)
            Exit Sub
        End If
        If TrainingResultsFormCounter < 1 Then TRForm = New TrainingResultsForm
        TRForm.TrainingResultsAusgabe()
        TRForm.LernsetResultsAusgabe()
        TRForm.TestsetResultsAusgabe()
        ShowChild(TRForm)
    End Sub

    ''' <summary>
    ''' An empty name shows the validation window that is already open.
    ''' </summary>
    Public Sub ProgValidationset(ByVal FileName As String)
        If ValiFormCounter < 1 Then
            If FileName = "" Then Exit Sub
            ValiForm = New ValidationForm(FileName)
        End If
        ShowChild(ValiForm)
    End Sub

    ''' <summary>
    ''' Lists the records whose prediction error exceeds the factor in the outlier window
    ''' (its default, 2, until the user recalculates there).
    ''' </summary>
    Public Sub Ausreisser()
        If Not Netz1.NetzGeladen Then
            MsgBox(All_Labels(173, Language))
            Exit Sub
        End If
        Dim AForm As New AusreisserForm
        Netz1.CalcLernTestSetF()
        If Not Netz1.CalcAusreisserListeF(CSng(AForm.TextBox1.Text)) Then
            MsgBox(Netz1.NNErrorMessage)
            AForm.Dispose()
            Exit Sub
        End If
        AForm.AusreisserAusgabe()
        ShowChild(AForm)
    End Sub

    Public Sub Einflussanalyse()
        If Not Einfluesse() Then Exit Sub
        If EFluAnaFormCounter < 1 Then EFluAnaForm = New EinflussAnalyseForm
        EFluAnaForm.EinflussAusgabe()
        ShowChild(EFluAnaForm)
    End Sub

    Public Sub Einflussplot()
        If Not Einfluesse() Then Exit Sub
        If EFluFormCounter < 1 Then EFluForm = New EinflussPlotForm
        ShowChild(EFluForm)
    End Sub

    ''' <summary>
    ''' Computes the influences of the inputs on the outputs (influ.exe); False with the
    ''' program's message when there is no net or the computation fails.
    ''' </summary>
    Private Function Einfluesse() As Boolean
        If Not Netz1.NetzGeladen Then
            MsgBox(All_Labels(173, Language))
            Return False
        End If
        If Not Netz1.CalcInfluencesF() Then
            MsgBox(Netz1.NNErrorMessage)
            Return False
        End If
        Return True
    End Function

    Public Sub InputOptimieren()
        If InpOptFormCounter < 1 Then InpOptForm = New InputOptimizationForm
        ShowChild(InpOptForm)
    End Sub

    Public Sub Mischpult()
        If Not NetzDa() Then Exit Sub
        If MPultFormCounter < 1 Then MPForm = New MischPultForm
        ShowChild(MPForm)
    End Sub

    Public Sub Optimierung()
        If Not NetzDa() Then Exit Sub
        If OptiFormCounter < 1 Then OptiForm = New OptimierungForm
        ShowChild(OptiForm)
    End Sub

    Public Sub Versuchsplanung()
        If Not NetzDa() Then Exit Sub
        If VPFormCounter < 1 Then VPForm = New VersuchsPlanungForm
        ShowChild(VPForm)
    End Sub

    ''' <summary>
    ''' An empty name shows the DynaSim window that is already open.
    ''' </summary>
    Public Sub DynaSim(ByVal FileName As String)
        If DSFormCounter < 1 Then DSForm = New DynaSimForm
        If FileName <> "" Then DSForm.Simulieren(FileName)
        ShowChild(DSForm)
    End Sub

    Public Sub ShowOptions()
        If Options1Counter < 1 Then Options1 = New OptionsForm
        ShowChild(Options1)
    End Sub

    ''' <summary>
    ''' Writes a batch file (.cob, one token a line) that repeats the current model: open the
    ''' data, identifiers, outputs, passive parameters, transformations, input assignment,
    ''' training with the current settings and the documentation, in the commands
    ''' BatchModeExecution reads.
    ''' </summary>
    Public Sub CreateBatchFile()
        Dim sd As New SaveFileDialog
        Dim i As Integer
        sd.FileName = Netz1.path & "\" & Netz1.applicationname & ".cob"
        sd.Filter = "NN-Tool Batch (*.cob)|*.cob"
        If sd.ShowDialog(mdi) <> DialogResult.OK Then Exit Sub
        Dim w As New IO.StreamWriter(sd.FileName)
        With Netz1
            w.WriteLine("!path") : w.WriteLine(.path)
            w.WriteLine("!application") : w.WriteLine(.applicationname)
            w.WriteLine("!datenfile_oeffnen") : w.WriteLine(.applicationname)
            For Each Befehl As String In {"!kennungen", "!ausgaenge", "!passive"}
                Dim Liste As New List(Of Integer)
                For i = 1 To .NNParamsges
                    If Befehl = "!kennungen" And .NNEA(i) = "K" Then Liste.Add(i)
                    If Befehl = "!ausgaenge" And .NNEA(i) = "A" And .NNAP(i) = "A" Then Liste.Add(i)
                    If Befehl = "!passive" And .NNEA(i) <> "K" And .NNAP(i) = "P" Then Liste.Add(i)
                Next
                If Liste.Count > 0 Or Befehl = "!ausgaenge" Then
                    w.WriteLine(Befehl)
                    If Liste.Count > 0 Then
                        w.WriteLine("{")
                        For Each p As Integer In Liste
                            w.WriteLine(p)
                        Next
                        w.WriteLine("}")
                    End If
                End If
            Next
            ' Transformations other than the linear default, as column and type.
            Dim Trafos As List(Of Integer) = Enumerable.Range(1, .NNParamsges).Where(Function(p) Netz1.NNEA(p) <> "K" And Netz1.NNAP(p) = "A" And Netz1.TrafoType(p) <> "Lin").ToList()
            If Trafos.Count > 0 Then
                w.WriteLine("!transformationstype") : w.WriteLine("{")
                For Each p As Integer In Trafos
                    w.WriteLine(p) : w.WriteLine(.TrafoType(p))
                Next
                w.WriteLine("}")
            End If
            ' Per output column the input columns switched off for it (0) or monotone (2).
            For Each Wert As Integer In {0, 2}
                Dim Block As New List(Of String)
                For o As Integer = 1 To .OutputCount
                    Dim Eingaenge As List(Of String) = Enumerable.Range(1, .InputCount).Where(Function(k) Netz1.NNIOZuordnung(o, k) = Wert).Select(Function(k) CStr(Netz1.InputParentIndex(k))).ToList()
                    If Eingaenge.Count > 0 Then
                        Block.Add(CStr(.OutputParentIndex(o))) : Block.Add("{") : Block.AddRange(Eingaenge) : Block.Add("}")
                    End If
                Next
                If Block.Count > 0 Then
                    w.WriteLine(If(Wert = 0, "!io-zuordnung", "!io-zuordnung_mono")) : w.WriteLine("{")
                    Block.ForEach(Sub(z) w.WriteLine(z))
                    w.WriteLine("}")
                End If
            Next
            w.WriteLine("!lernen automatisch") : w.WriteLine("{")
            w.WriteLine("mininnere") : w.WriteLine(.MinInnerNodes)
            w.WriteLine("maxinnere") : w.WriteLine(.MaxInnerNodes)
            w.WriteLine("minlern") : w.WriteLine(.MinLernSteps)
            w.WriteLine("maxlern") : w.WriteLine(.MaxLernSteps)
            w.WriteLine("steplern") : w.WriteLine(.LernStepSize)
            w.WriteLine("testsetanteil") : w.WriteLine(.TestSetShare)
            w.WriteLine("multithreading") : w.WriteLine(.MultiThreading)
            w.WriteLine("}")
            w.WriteLine("!auto_doku")
            w.WriteLine("!programm_ende")
        End With
        w.Close()
    End Sub

    Public Sub BatchMode()
        Netz1.BatchModeExecution(CobFile)
        If Netz1.NetzGeladen Then Freigeben(3)
    End Sub

    Private Function NetzDa() As Boolean
        If Netz1.NetzGeladen Then Return True
        MsgBox(All_Labels(173, Language))
        Return False
    End Function

    ''' <summary>
    ''' Shows a job window as a child of the main window, as the menu handlers do.
    ''' </summary>
    Private Sub ShowChild(ByVal Child As Form)
        With Child
            .MdiParent = mdi
            .Icon = mdi.Icon
            .Show()
            .BringToFront()
        End With
    End Sub

End Class
