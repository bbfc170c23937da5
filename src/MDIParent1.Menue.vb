' Implements the main MDI window's menu and toolbar commands. Data files (.pat, Excel, or CSV
' converted to .pat) and network files (.dsc) are opened or saved here, while analysis, training,
' forecasting and tool commands are passed on to the shared model1 object. Several pieces of
' shared state tie the handlers together: model1's path and applicationname give the dialogs their
' defaults, Language selects which texts appear, and All_Labels holds the indexed labels. Every
' handler that loads a new file first closes all MDI child windows and resets CCFormCounter to 0,
' and only then hands the file name to model1.
Imports System
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Math
Imports Microsoft.VisualBasic
Imports Accord.Statistics.Analysis
Imports Microsoft.Win32


Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form
    Private m_ChildFormNumber As Integer = 0

    ''' <summary>
    ''' Offers a .pat, Excel or CSV file and routes it by extension. Excel files go to a viewer
    ''' form; .pat files, and CSV files once converted to .pat, are loaded into model1 and its data
    ''' sheet is built.
    ''' </summary>
    Private Sub OpenFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click, OpenToolStripMenuItem.Click
        Dim OpenFileDialog As New OpenFileDialog
        Dim filename, extension As String
        Dim pat As String
        Dim app As String
        ' The defaults DefPath and DefApplicationname are replaced by model1's current path and
        ' name whenever those are non-empty, so the dialog reopens where the last model lives.
        pat = DefPath
        app = DefApplicationname
        If model1.path <> "" Then
            pat = model1.path
        End If

        If model1.applicationname <> "" Then
            app = model1.applicationname
        End If

        OpenFileDialog.InitialDirectory = pat
        OpenFileDialog.FileName = app
        OpenFileDialog.Filter = "Datenfiles (*.pat)|*.pat|Excel-Dateien (*.xls;*.xlsx)|*.xls;*.xlsx|CSV (Trennzeichen getrennt) (*.csv)|*.csv"
        ' Language 4 switches the filter texts to English; every other value keeps the German
        ' filter strings set just above.
        If Language = 4 Then
            OpenFileDialog.Filter = "Data Files (*.pat)|*.pat|Excel-Files (*.xls;*.xlsx)|*.xls;*.xlsx|CSV (Character Separated Values) (*.csv)|*.csv"
        End If
        If OpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            filename = OpenFileDialog.FileName
            Dim ChildForm As Form

            ' Child windows are closed and the counter reset before anything is loaded. This
            ' happens only after the user confirms a file, so cancelling leaves the open windows
            ' untouched.
            For Each ChildForm In Me.MdiChildren
                ChildForm.Close()
            Next
            CCFormCounter = 0
            ' The extension is lowercased, so for example "Data.XLSX" yields "xlsx" and matches
            ' the Excel branch.
            extension = LCase(Extensionfile(filename))

            ' ChangeCsvPat replaces filename by reference with the new .pat path. For
            ' "C:\d\run.csv" filename becomes "C:\d\run.pat", but extension still holds "csv", so
            ' control falls to the Else branch and loads the converted .pat file. On a False
            ' result the load is abandoned.
            If extension = "csv" Or extension = "CSV" Then
                If Not ChangeCsvPat(filename) Then Exit Sub
            End If

            If extension = "xls" Or extension = "xlsx" Then
                ' The wait cursor covers the Excel path only. The three status labels are cleared
                ' before the viewer form is constructed with the chosen file name.
                Me.Cursor = Cursors.WaitCursor
                model1.AbBlenden()
                mdi.ToolStripStatusLabel.Text = ""
                mdi.ToolStripStatusLabel1.Text = ""
                mdi.ToolStripStatusLabel2.Text = ""
                Dim ExcelViewer As New ExcelViewerForm(filename)
                Me.Cursor = Cursors.Default
            Else
                ' PatFile must be set before LoadPatfile, and DatenBlatt runs after the load so
                ' that it works on the data just read.
                model1.PatFile = filename
                model1.LoadPatfile()
                model1.DatenBlatt()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies a CSV file line by line into a .pat file with the same directory and base name,
    ''' replacing the user's separator with ";". It returns True only when the whole file was
    ''' copied, and in that case FileName is replaced with the .pat path. Every failure path shows a
    ''' message and returns False.
    ''' </summary>
    Private Function ChangeCsvPat(ByRef FileName As String) As Boolean
        Dim textline As String
        Dim patfile As String
        Dim reader As StreamReader = Nothing
        Dim writer As StreamWriter = Nothing
        Dim seperator As String
        Dim i As Integer
        Try
            reader = New StreamReader(FileName)
            ' The target path is built from the source's directory and base name, so
            ' "C:\d\run.csv" maps to "C:\d\run.pat" in the same folder.
            patfile = pathfile(FileName) & "\" & appfile(FileName) & ".pat"
            ' False is the result for every early Exit Function below; only the completed loop
            ' sets True.
            ChangeCsvPat = False
            ' Language 3 gets the German prompt and every other value the English one. Both
            ' suggest ";" as the default answer.
            If Language = 3 Then
                seperator = InputBox("Bitte geben Sie das Listentrennzeichen an," & vbCrLf & "d.h. das Zeichen, das die einzelnen Daten in der Datei voneinander trennt." & vbCrLf & "Typischerweise ; (Semicolon) oder , (Komma) ", _
            "CSV-Datei einlesen - Listentrennzeichen", ";")
            Else
                seperator = InputBox("Please enter the list separator, i.e. the character " & vbCrLf & "that separates different data items." & vbCrLf & "Typically ; (Semicolon) or , (comma) ", _
                                     "Open CSV-File - List Separator", ";")
            End If
            ' InputBox returns an empty string when the user cancels or clears the field. That
            ' case is rejected before the output file is opened, so only the reader needs closing.
            If seperator = "" Then
                MsgBox(All_Labels(244, Language))
                reader.Close()
                Exit Function
            End If
            ' The output file is created only after a non-empty separator has been given.
            writer = New StreamWriter(patfile)

            i = 0
            ' A Do ... Loop Until reads at least one line before EndOfStream is checked.
            Do
                i = i + 1
                textline = reader.ReadLine()
                ' Only the first line is checked for the separator. If it lacks it, the file is
                ' taken as not separated by that character, and both streams are closed before
                ' returning False.
                If i = 1 And Not textline.Contains(seperator) Then
                    MsgBox(All_Labels(244, Language))
                    reader.Close()
                    writer.Close()
                    Exit Function
                End If
                ' CChar keeps just the first character of the entered separator. With "," the line
                ' "a,b,c" becomes "a;b;c"; with ";" lines are copied unchanged.
                If seperator <> ";" Then
                    textline = textline.Replace(CChar(seperator), CChar(";"))
                End If
                writer.WriteLine(textline)
            Loop Until reader.EndOfStream
            reader.Close()
            writer.Close()
            ' FileName is ByRef, so this assignment hands the .pat path back to the caller in
            ' place of the CSV path.
            FileName = patfile
            ChangeCsvPat = True
        Catch
            ' Any exception, such as an unreadable source or an unwritable target, closes
            ' whichever streams were opened and reports label 245. The function result stays
            ' False.
            If reader IsNot Nothing Then reader.Close()
            If writer IsNot Nothing Then writer.Close()
            MsgBox(All_Labels(245, Language))
        End Try
    End Function

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Dim SaveFileDialog As New SaveFileDialog
        SaveFileDialog.InitialDirectory = "E:\temp"
        SaveFileDialog.Filter = "Textdateien (*.txt)|*.txt|Alle Dateien (*.*)|*.*"
        If Language = 4 Then
            SaveFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
        End If
        If SaveFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Dim FileName As String
            FileName = SaveFileDialog.FileName
        End If
    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
    End Sub

    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
        ' Toolbar visibility follows the menu item's Checked state at the time of the click.
        ToolStrip.Visible = ToolBarToolStripMenuItem.Checked
    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        StatusStrip.Visible = StatusBarToolStripMenuItem.Checked
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        ' LayoutMdi arranges the current MDI child windows. The handlers below differ only in the
        ' MdiLayout value they pass.
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticleToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    ''' <summary>
    ''' Closes every MDI child window and resets CCFormCounter to 0, the same reset OpenFile and the
    ''' net loader perform.
    ''' </summary>
    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        Dim ChildForm As Form

        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next
        CCFormCounter = 0
    End Sub

    Private Sub EditMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditMenu.Click
    End Sub

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
    End Sub

    Private Sub AnalyseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalyseToolStripMenuItem.Click, AnalyseToolStripButton.Click
        ' Any exception from the model is shown as a message by this handler.
        Try
            model1.Analyse()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Like the analysis handler, it shows any exception from model1 as a message instead of
    ''' letting it escape the click handler.
    ''' </summary>
    Private Sub LernparameterSetzenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LernparameterSetzenToolStripMenuItem.Click, LernParameterToolStripButton.Click
        Try
            model1.LernParameterSetzen()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub LernvorgangStartenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LernvorgangStartenToolStripMenuItem.Click, StartLernenToolStripButton.Click
        ' A wait cursor is shown for the duration of the model call and restored afterwards. The
        ' prognosis, influence-analysis and outlier handlers below follow the same pattern.
        Me.Cursor = Cursors.WaitCursor
        model1.StartLernen()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AutodokuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutodokuToolStripMenuItem.Click, AutoDokuToolStripButton.Click
        AutoDoku()
    End Sub

    Private Sub PrognoseLernsetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrognoseLernsetToolStripMenuItem.Click, TestSetToolStripButton.Click
        Me.Cursor = Cursors.WaitCursor
        model1.ProgLernTestSet()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ParameterSetzenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParameterSetzenToolStripMenuItem.Click, ParameterSetzenToolStripButton.Click
        ' Tab 0 of Analyseform1 is selected only after ShowAnalyseResults has run, so the results
        ' display is set up before the tab is chosen.
        model1.ShowAnalyseResults()
        Analyseform1.TabControl1.SelectedIndex = 0
    End Sub

    Private Sub ExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelToolStripMenuItem.Click, ExcelToolStripButton.Click
        Datenvorverarbeitung()
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first so that the controls exist before SetHelpFile runs and
    ''' before the status labels and progress bar are touched.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetHelpFile()
        ' The window starts with empty status texts and a hidden progress bar.
        ToolStripStatusLabel.Text = ""
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripProgressBar1.Visible = False
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click, HelpToolStripButton.Click
        ' Help contents, index and search all open the same helpfilename. The search entry uses
        ' HelpNavigator.AssociateIndex.
        Help.ShowHelp(Me, helpfilename)
    End Sub

    Private Sub HelpMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenu.Click
    End Sub

    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        Help.ShowHelpIndex(Me, helpfilename)
    End Sub

    Private Sub SearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchToolStripMenuItem.Click
        Help.ShowHelp(Me, helpfilename, HelpNavigator.AssociateIndex)
    End Sub

    Private Sub ToolStrip_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip.ItemClicked
    End Sub

    ''' <summary>
    ''' Sets every menu and toolbar caption from All_Labels using the current Language. It reads
    ''' Language at call time, so calling it again after Language changes refreshes all texts. A
    ''' menu item and its matching toolbar button share one label index and therefore always show
    ''' the same text.
    ''' </summary>
    Public Sub SetLabels()

        FileMenu.Text = All_Labels(1, Language)
        EditMenu.Text = All_Labels(9, Language)
        NetztrainingMenu.Text = All_Labels(34, Language)
        ViewMenu.Text = All_Labels(222, Language)
        ToolsMenu.Text = All_Labels(66, Language)
        ' This caption does not come from All_Labels. Language values above 3 get the English text
        ' and all others the German one.
        Dim OnlineAnwendungenLabel As String = "Online-Anwendungen"
        If Language > 3 Then OnlineAnwendungenLabel = "Online-Applications"
        MultiNetzAnwendungenToolStripMenuItem.Text = OnlineAnwendungenLabel
        WindowsMenu.Text = All_Labels(76, Language)
        HelpMenu.Text = All_Labels(81, Language)

        ExcelToolStripMenuItem.Text = All_Labels(2, Language)
        ExcelToolStripButton.Text = All_Labels(2, Language)
        OpenToolStripMenuItem.Text = All_Labels(4, Language)
        OpenToolStripButton.Text = All_Labels(4, Language)
        LoadNetToolStripMenuItem.Text = All_Labels(5, Language)
        LoadNetToolStripButton.Text = All_Labels(5, Language)
        NetzSpeichernUnterToolStripMenuItem.Text = All_Labels(216, Language)
        DatenfilesVerkettenToolStripMenuItem.Text = All_Labels(220, Language)
        DatenfileReduzierenToolStripMenuItem.Text = All_Labels(221, Language)
        DatenFileFilterToolStripMenuItem.Text = All_Labels(256, Language)
        ExitToolStripMenuItem.Text = All_Labels(8, Language)

        DatenblattToolStripMenuItem.Text = All_Labels(10, Language)
        KennungenDeaktivierenToolStripMenuItem.Text = All_Labels(19, Language)
        KennungenToolStripButton.Text = All_Labels(19, Language)
        AnalyseToolStripMenuItem.Text = All_Labels(20, Language)
        AnalyseToolStripButton.Text = All_Labels(20, Language)
        ParameterSetzenToolStripMenuItem.Text = All_Labels(21, Language)
        ParameterSetzenToolStripButton.Text = All_Labels(21, Language)
        DatenverlaufToolStripMenuItem.Text = All_Labels(22, Language)
        CrossCorrelationsToolStripMenuItem.Text = All_Labels(24, Language)
        OptimaleEingaengeToolStripMenuItem.Text = All_Labels(25, Language)
        DatenUnterbrechungenMenuItem.Text = All_Labels(27, Language)
        TotzeitenToolStripMenuItem.Text = All_Labels(28, Language)
        ParameterGlaettenToolStripMenuItem.Text = All_Labels(224, Language)

        LernparameterSetzenToolStripMenuItem.Text = All_Labels(35, Language)
        LernParameterToolStripButton.Text = All_Labels(35, Language)
        LernvorgangStartenToolStripMenuItem.Text = All_Labels(36, Language)
        StartLernenToolStripButton.Text = All_Labels(36, Language)
        PrognoseLernsetToolStripMenuItem.Text = All_Labels(41, Language)
        TestSetToolStripButton.Text = All_Labels(41, Language)
        PrognosePatFileToolStripMenuItem.Text = All_Labels(270, Language)
        PrognoseValidationsetToolStripMenuItem.Text = All_Labels(44, Language)
        AusreisserToolStripMenuItem.Text = All_Labels(45, Language)
        AusreisserToolStripButton1.Text = All_Labels(45, Language)
        EinflussanalyseToolStripMenuItem.Text = All_Labels(47, Language)
        EinflussAnalyseToolStripButton.Text = All_Labels(47, Language)
        EinflussplotToolStripMenuItem.Text = All_Labels(48, Language)
        EinflussPlotToolStripButton.Text = All_Labels(48, Language)
        AutodokuToolStripMenuItem.Text = All_Labels(50, Language)
        AutoDokuToolStripButton.Text = All_Labels(50, Language)
        InputOptimierungslaufToolStripMenuItem.Text = All_Labels(225, Language)

        ToolBarToolStripMenuItem.Text = All_Labels(226, Language)
        StatusBarToolStripMenuItem.Text = All_Labels(227, Language)

        MischpultToolStripMenuItem.Text = All_Labels(68, Language)
        MischPultToolStripButton.Text = All_Labels(68, Language)
        OptimierungToolStripMenuItem.Text = All_Labels(69, Language)
        OptimierungToolStripButton1.Text = All_Labels(69, Language)
        VersuchsplanungToolStripMenuItem.Text = All_Labels(70, Language)
        VersuchsplanungToolStripButton.Text = All_Labels(70, Language)
        DynaSimToolStripMenuItem.Text = All_Labels(219, Language)
        DynaSimToolStripButton.Text = All_Labels(219, Language)
        BatchdateiErzeugenToolStripMenuItem.Text = All_Labels(74, Language)

        OptionsToolStripMenuItem.Text = All_Labels(6, Language)

        NeuesUsermoduleToolStripMenuItem.Text = All_Labels(228, Language)
        UsermoduleÖffnenToolStripMenuItem.Text = All_Labels(229, Language)
        NeueMultinetzanwendungToolStripMenuItem.Text = All_Labels(230, Language)
        MultinetzanwendungÖffnenToolStripMenuItem.Text = All_Labels(231, Language)
        ToolStripMenuItem1.Text = All_Labels(232, Language)
        OnlineAnwendungÖffnenToolStripMenuItem.Text = All_Labels(233, Language)
        DataReconciliationAnwendungÖffnenToolStripMenuItem.Text = All_Labels(4481, Language)

        CascadeToolStripMenuItem.Text = All_Labels(77, Language)
        TileVerticalToolStripMenuItem.Text = All_Labels(234, Language)
        TileHorizontalToolStripMenuItem.Text = All_Labels(78, Language)
        CloseAllToolStripMenuItem.Text = All_Labels(235, Language)
        ArrangeIconsToolStripMenuItem.Text = All_Labels(79, Language)

        ContentsToolStripMenuItem.Text = All_Labels(81, Language)
        HelpToolStripButton.Text = All_Labels(81, Language)
        IndexToolStripMenuItem.Text = All_Labels(237, Language)
        SearchToolStripMenuItem.Text = All_Labels(238, Language)
        ' Index and Search entries are visible only when Language is 3 and hidden for every other
        ' value.
        If Language = 3 Then
            IndexToolStripMenuItem.Visible = True
            SearchToolStripMenuItem.Visible = True
        Else
            IndexToolStripMenuItem.Visible = False
            SearchToolStripMenuItem.Visible = False
        End If
        AboutToolStripMenuItem.Text = All_Labels(239, Language)
    End Sub

    ''' <summary>
    ''' Loads a saved network (.dsc) into model1. The dialog defaults work as in OpenFile, and the
    ''' existing child windows are closed before loading.
    ''' </summary>
    Private Sub LoadNetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadNetToolStripMenuItem.Click, LoadNetToolStripButton.Click
        ' In the Demo version no network can be loaded; label 246 is shown and the handler returns
        ' before any dialog opens.
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim OpenFileDialog As New OpenFileDialog

        Dim fn As String
        Dim pat As String
        Dim app As String
        pat = DefPath
        app = DefApplicationname
        If model1.path <> "" Then
            pat = model1.path
        End If

        If model1.applicationname <> "" Then
            app = model1.applicationname
        End If

        OpenFileDialog.InitialDirectory = pat
        OpenFileDialog.FileName = app
        ' Language 4 selects the English filter text, while other values keep the German one.
        OpenFileDialog.Filter = "NN-Tool Netzfiles (*.dsc)|*.dsc|Alle Dateien (*.*)|*.*"
        If Language = 4 Then
            OpenFileDialog.Filter = "NN-Tool Net Files (*.dsc)|*.dsc|All Files (*.*)|*.*"
        End If
        ' Cancelling the dialog changes nothing. On OK all child windows are closed and the
        ' counter reset, then DscFile is set before NetzLaden so that the load reads the chosen
        ' file.
        If OpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Dim ChildForm As Form
            fn = OpenFileDialog.FileName
            For Each ChildForm In Me.MdiChildren
                ChildForm.Close()
            Next
            CCFormCounter = 0
            model1.DscFile = fn
            model1.NetzLaden()
        End If
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        model1.ShowOptions()
    End Sub

    ''' <summary>
    ''' Any exception raised by model1.kennungen is shown as a message box.
    ''' </summary>
    Private Sub KennungenDeaktivierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KennungenDeaktivierenToolStripMenuItem.Click, KennungenToolStripButton.Click
        Try
            model1.kennungen()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub EinflussanalyseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EinflussanalyseToolStripMenuItem.Click, EinflussAnalyseToolStripButton.Click
        Me.Cursor = Cursors.WaitCursor
        model1.Einflussanalyse()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TotzeitenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TotzeitenToolStripMenuItem.Click
        model1.TotZeitenSetzen()
    End Sub

    Private Sub AusreisserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AusreisserToolStripMenuItem.Click, AusreisserToolStripButton1.Click
        Me.Cursor = Cursors.WaitCursor
        model1.Ausreisser()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub EinflussplotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EinflussplotToolStripMenuItem.Click, EinflussPlotToolStripButton.Click
        model1.Einflussplot()
    End Sub

    Private Sub MischpultToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MischpultToolStripMenuItem.Click, MischPultToolStripButton.Click
        model1.Mischpult()
    End Sub

    Private Sub OptimierungToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptimierungToolStripButton1.Click, OptimierungToolStripMenuItem.Click
        model1.Optimierung()
    End Sub

    Private Sub VersuchsplanungToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles VersuchsplanungToolStripMenuItem.Click, VersuchsplanungToolStripButton.Click
        model1.Versuchsplanung()
    End Sub

    ''' <summary>
    ''' Saves the current network under a user-chosen .dsc name through model1. The Demo version is
    ''' blocked with the same label 246 as loading.
    ''' </summary>
    Private Sub NetzSpeichernUnterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetzSpeichernUnterToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If

        Dim sd As New SaveFileDialog
        Dim filename As String
        Try

            ' The proposed name combines model1's path and applicationname, so a model at path
            ' "C:\d" named "run" suggests "C:\d\run.dsc".
            filename = model1.path & "\" & model1.applicationname & ".dsc"
            sd.FileName = filename
            sd.Filter = "NNTool-Files (*.dsc)|*.dsc|Alle Dateien (*.*)|*.*"
            If Language = 4 Then
                sd.Filter = "NNTool-Files (*.dsc)|*.dsc|All Files (*.*)|*.*"
            End If
            ' Cancelling leaves the handler before NetzSpeichernUnter is called, so nothing is
            ' written.
            If sd.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                filename = sd.FileName
            Else
                Exit Sub
            End If
            ' Exceptions from the dialog and from saving land in the Catch, which shows the
            ' message.
            model1.NetzSpeichernUnter(filename)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the info window as a child of the main MDI form with the same icon. The window state
    ''' is set to Normal after Show, so the form appears restored rather than minimized or
    ''' maximized.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim InfoFenster As New InfoForm
        InfoFenster.MdiParent = mdi
        InfoFenster.Icon = mdi.Icon
        InfoFenster.Show()
        InfoFenster.WindowState = FormWindowState.Normal
    End Sub

End Class
