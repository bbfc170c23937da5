' Extends the main MDI window with menu and toolbar handlers that either hand work to the shared
' model1 object or replace the open child windows with a single tool form. Most handlers first
' compare VersionType with "Demo" and stop with a localized message from All_Labels. The
' simulation and validation handlers also require model1.Netz1.NetzGeladen. The form-opening
' handlers share one sequence: close every MDI child, reset CCFormCounter, build the target form
' only when its counter is below one, then attach it to mdi, maximize it, copy the icon and show
' it. File dialogs use German filter text and switch to English when Language is 4.
Imports Microsoft.Office.Interop
Imports Accord.Statistics.Distributions.Univariate
Imports Accord.Math
Imports System.Drawing.Drawing2D
Imports System.IO


Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Wired to both the menu item and the toolbar button, so either one starts the same simulation
    ''' through model1.DynaSim.
    ''' </summary>
    Private Sub DynaSimToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DynaSimToolStripMenuItem.Click, DynaSimToolStripButton.Click
        Dim DatenFile As New System.Windows.Forms.OpenFileDialog
        Dim DNFileName As String

        ' Without a loaded net the handler shows label 173 and returns before any dialog opens.
        If model1.Netz1.NetzGeladen = False Then
            MsgBox(All_Labels(173, Language))
            Exit Sub
        End If
        ' When DSFormCounter is one or more, DynaSim gets an empty file name and no dialog is
        ' shown, so only the first call asks for a data file.
        If DSFormCounter >= 1 Then
            model1.DynaSim("")
        Else
            ' The dialog proposes the application's own data file: path "D:\Runs" and application
            ' "Pump" give "D:\Runs\Pump.pat". If the user cancels, DynaSim is not called.
            DNFileName = model1.path & "\" & model1.applicationname & ".pat"
            DatenFile.FileName = DNFileName
            DatenFile.Filter = "NNTool-Datenfiles (*.pat)|*.pat|Alle Dateien (*.*)|*.*"
            ' Each filter is a display text followed by its pattern. The English set replaces the
            ' German one when Language is 4 and keeps the same *.pat and *.* patterns.
            If Language = 4 Then DatenFile.Filter = "NNTool Data Files (*.pat)|*.pat|All Files (*.*)|*.*"
            If DatenFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                DNFileName = DatenFile.FileName
                model1.DynaSim(DNFileName)
            End If

        End If
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click

    End Sub

    Private Sub DatenblattToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatenblattToolStripMenuItem.Click
        model1.DatenBlatt()

    End Sub

    Private Sub DatenverlaufToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatenverlaufToolStripMenuItem.Click
        Call model1.DatenVerlauf(0)
    End Sub

    ''' <summary>
    ''' Runs CrossCorrelations in mode 0. The wait cursor is set before the call and reset after it,
    ''' because the call holds the UI thread until it returns.
    ''' </summary>
    Private Sub CrossCorrelationsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrossCorrelationsToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        Call model1.CrossCorrelations(0)
        Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Makes the same call as the cross-correlation item but passes mode 2, so both menu entries
    ''' share one routine and differ only in this argument.
    ''' </summary>
    Private Sub OptimaleEingaengeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptimaleEingaengeToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        Call model1.CrossCorrelations(2)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Follows the same steps as the DynaSim handler, but for validation data: a demo check, a
    ''' loaded-net check, then either a call with no dialog or a file prompt.
    ''' </summary>
    Private Sub PrognoseValidationsetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrognoseValidationsetToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim DatenFile As New System.Windows.Forms.OpenFileDialog
        Dim DNFileName As String

        If model1.Netz1.NetzGeladen = False Then
            MsgBox(All_Labels(173, Language))
            Exit Sub
        End If
        ' When ValiFormCounter is one or more, ProgValidationset gets an empty name and no file is
        ' requested.
        If ValiFormCounter >= 1 Then
            model1.ProgValidationset("")
        Else
            ' The default name uses the .vali extension, so "Pump" in "D:\Runs" gives
            ' "D:\Runs\Pump.vali".
            DNFileName = model1.path & "\" & model1.applicationname & ".vali"
            DatenFile.FileName = DNFileName
            DatenFile.Filter = "NNTool-Validationfiles (*.vali)|*.vali|Alle Dateien (*.*)|*.*"
            If Language = 4 Then
                DatenFile.Filter = "NNTool Validation Files (*.vali)|*.vali|All Files (*.*)|*.*"
            End If
            If DatenFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                DNFileName = DatenFile.FileName
                model1.ProgValidationset(DNFileName)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Demo builds stop here; otherwise model1.PatFilesVerketten runs with no further checks in
    ''' this handler.
    ''' </summary>
    Private Sub DatenfilesVerkettenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatenfilesVerkettenToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If

        model1.PatFilesVerketten()


    End Sub


    ''' <summary>
    ''' Opens a saved multi-net application file, chosen by the user, into MultiNetApplicationForm.
    ''' </summary>
    Private Sub MultinetzanwendungÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultinetzanwendungÖffnenToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim dialog As New System.Windows.Forms.OpenFileDialog
        Dim fName As String = ""
        Dim InitPath As String
        Dim InitAppName As String
        Dim frm As Form
        ' The dialog starts in the current model's folder and name when they are set. It falls
        ' back to DefPath and DefApplicationname when either one is an empty string.
        InitPath = DefPath
        If Not model1.path = "" Then InitPath = model1.path
        InitAppName = DefApplicationname
        If Not model1.applicationname = "" Then InitAppName = model1.applicationname
        dialog.InitialDirectory = InitPath
        dialog.FileName = InitAppName
        dialog.Filter = "MultiNetzfiles (*.mna)|*.mna|Alle Dateien (*.*)|*.*"
        If Language = 4 Then
            dialog.Filter = "Multi Net Files (*.mna)|*.mna|All Files (*.*)|*.*"
        End If
        If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            fName = dialog.FileName
            ' Existing children are closed only after the user confirms a file, so cancelling
            ' leaves the open windows as they are.
            For Each frm In Me.MdiChildren
                frm.Close()
            Next
            CCFormCounter = 0
            ' MNAForm is reused while MNAFormCounter is one or more and built new otherwise.
            ' MNALoad then fills that instance before it is shown, and its title becomes the
            ' chosen path.
            If MNAFormCounter < 1 Then MNAForm = New MultiNetApplicationForm
            With MNAForm
                .MdiParent = mdi
                .WindowState = FormWindowState.Maximized
                .Icon = mdi.Icon
                .MNALoad(fName)
                .Text = fName
                .Show()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Starts an empty multi-net application with the same close-and-reuse sequence as the open
    ''' handler. There is no dialog, so all children close at once.
    ''' </summary>
    Private Sub NeueMultinetzanwendungToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NeueMultinetzanwendungToolStripMenuItem.Click
        Dim frm As Form

        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        For Each frm In Me.MdiChildren

            frm.Close()

        Next
        CCFormCounter = 0
        If MNAFormCounter < 1 Then MNAForm = New MultiNetApplicationForm
        With MNAForm
            .MdiParent = mdi
            .WindowState = FormWindowState.Maximized
            .Icon = mdi.Icon
            ' No file backs a new application, so the title comes from label 249 instead of a
            ' path.
            .Text = All_Labels(249, Language)
            .Show()
        End With

    End Sub

    ''' <summary>
    ''' Opens an .mna file into OnLineApplicationForm. Unlike the multi-net open, this dialog gets
    ''' no initial folder or file name.
    ''' </summary>
    Private Sub OnlineAnwendungÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnlineAnwendungÖffnenToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim dialog As New System.Windows.Forms.OpenFileDialog
        Dim fName As String
        Dim frm As Form

        dialog.Filter = "MultiNetzfiles (*.mna)|*.mna|Alle Dateien (*.*)|*.*"
        If Language = 4 Then
            dialog.Filter = "Multi Net Files (*.mna)|*.mna|All Files (*.*)|*.*"
        End If

        If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            fName = dialog.FileName
            For Each frm In Me.MdiChildren
                frm.Close()
            Next
            CCFormCounter = 0
            If OLAFormCounter < 1 Then OLAForm = New OnLineApplicationForm
            With OLAForm
                .MdiParent = mdi
                .WindowState = FormWindowState.Maximized
                .Icon = mdi.Icon
                .OLALoad(fName)
                .Text = fName
                .Show()
            End With
        End If

    End Sub

    ''' <summary>
    ''' Starts an empty online application titled with label 250, and reuses OLAForm while
    ''' OLAFormCounter is one or more.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim frm As Form
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        For Each frm In Me.MdiChildren

            frm.Close()

        Next
        CCFormCounter = 0
        If OLAFormCounter < 1 Then OLAForm = New OnLineApplicationForm
        With OLAForm
            .MdiParent = mdi
            .WindowState = FormWindowState.Maximized
            .Icon = mdi.Icon
            .Text = All_Labels(250, Language)
            .Show()
        End With

    End Sub

    ''' <summary>
    ''' Loads a .mod user module into UserModuleApplicationForm through UMLoad, and reuses UMAForm
    ''' while UMAFormCounter is one or more.
    ''' </summary>
    Private Sub UsermoduleÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsermoduleÖffnenToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim dialog As New System.Windows.Forms.OpenFileDialog
        Dim fName As String
        Dim frm As Form
        dialog.Filter = "Usermodulefiles (*.mod)|*.mod|Alle Dateien (*.*)|*.*"
        If Language = 4 Then
            dialog.Filter = "User Module Files (*.mod)|*.mod|All Files (*.*)|*.*"
        End If
        ' Children are closed only after a file is chosen.
        If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            fName = dialog.FileName
            For Each frm In Me.MdiChildren

                frm.Close()

            Next
            CCFormCounter = 0
            If UMAFormCounter < 1 Then UMAForm = New UserModuleApplicationForm
            With UMAForm
                .MdiParent = mdi
                .WindowState = FormWindowState.Maximized
                .Icon = mdi.Icon
                .UMLoad(fName)
                .Text = fName
                .Show()
            End With
        End If

    End Sub

    ''' <summary>
    ''' Opens the user-module form without reading any file, and leaves the title as the form sets
    ''' it.
    ''' </summary>
    Private Sub NeuesUsermoduleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NeuesUsermoduleToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim dialog As New System.Windows.Forms.OpenFileDialog
        Dim frm As Form
        For Each frm In Me.MdiChildren
            frm.Close()

        Next
        CCFormCounter = 0
        If UMAFormCounter < 1 Then UMAForm = New UserModuleApplicationForm
        With UMAForm
            .MdiParent = mdi
            .WindowState = FormWindowState.Maximized
            .Icon = mdi.Icon
            .Show()
        End With

    End Sub

    ''' <summary>
    ''' Demo builds stop here; otherwise model1.CreateBatchFile runs.
    ''' </summary>
    Private Sub BatchdateiErzeugenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BatchdateiErzeugenToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        model1.CreateBatchFile()

    End Sub


    ''' <summary>
    ''' Every attempt to close the main window asks for confirmation first.
    ''' </summary>
    Private Sub MDIParent1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim z As Integer
        z = MsgBox(All_Labels(183, Language), MsgBoxStyle.YesNo)
        ' Answering No sets e.Cancel, which keeps the window and all its children open. Yes lets
        ' the close go ahead.
        If z = MsgBoxResult.No Then e.Cancel = True

    End Sub

    ''' <summary>
    ''' Opens the data sheet through model1.DatenBlatt and then reveals GroupBox2 on DBForm. The
    ''' group box is touched only after DatenBlatt has run.
    ''' </summary>
    Private Sub DatenUnterbrechungenMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatenUnterbrechungenMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Call model1.DatenBlatt()
        DBForm.GroupBox2.Visible = True
    End Sub

    ''' <summary>
    ''' Blocked in demo builds; otherwise the smoothing is left entirely to
    ''' model1.ParameterGlaetten.
    ''' </summary>
    Private Sub ParameterGlaettenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParameterGlaettenToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        model1.ParameterGlaetten()
    End Sub

    ''' <summary>
    ''' Blocked in demo builds; otherwise the reduction is left entirely to
    ''' model1.PatFileReduzieren.
    ''' </summary>
    Private Sub DatenfileReduzierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatenfileReduzierenToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        model1.PatFileReduzieren()
    End Sub

    ''' <summary>
    ''' Each of the ten recent-file items passes its own Text to LoadLastFile, so an item's caption
    ''' must be the full path of the file to load.
    ''' </summary>
    Private Sub LF1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF1ToolStripMenuItem.Click
        LoadLastFile(LF1ToolStripMenuItem.Text)
    End Sub
    Private Sub LF2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF2ToolStripMenuItem.Click
        LoadLastFile(LF2ToolStripMenuItem.Text)
    End Sub

    Private Sub LF3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF3ToolStripMenuItem.Click
        LoadLastFile(LF3ToolStripMenuItem.Text)
    End Sub

    Private Sub LF4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF4ToolStripMenuItem.Click
        LoadLastFile(LF4ToolStripMenuItem.Text)
    End Sub

    Private Sub LF5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF5ToolStripMenuItem.Click
        LoadLastFile(LF5ToolStripMenuItem.Text)
    End Sub

    Private Sub LF6ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF6ToolStripMenuItem.Click
        LoadLastFile(LF6ToolStripMenuItem.Text)
    End Sub

    Private Sub LF7ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF7ToolStripMenuItem.Click
        LoadLastFile(LF7ToolStripMenuItem.Text)
    End Sub

    Private Sub LF8ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF8ToolStripMenuItem.Click
        LoadLastFile(LF8ToolStripMenuItem.Text)
    End Sub

    Private Sub LF9ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF9ToolStripMenuItem.Click
        LoadLastFile(LF9ToolStripMenuItem.Text)
    End Sub

    Private Sub LF10ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF10ToolStripMenuItem.Click
        LoadLastFile(LF10ToolStripMenuItem.Text)
    End Sub

    ''' <summary>
    ''' Loads a net from a recent-file path into model1. Any exception is shown in a message box
    ''' instead of escaping the click handler.
    ''' </summary>
    Private Sub LoadLastFile(ByVal DscFileName As String)
        Dim frm As Form
        Try
            If VersionType = "Demo" Then
                MsgBox(All_Labels(246, Language))
                Exit Sub
            End If
            ' The path is checked before anything is closed. A missing file leaves the open
            ' windows as they are and shows label 159 followed by the path.
            If System.IO.File.Exists(DscFileName) = True Then
                For Each frm In Me.MdiChildren
                    frm.Close()

                Next
                CCFormCounter = 0
                ' DscFile must be set before NetzLaden, which takes no arguments and so reads the
                ' file name from model1.
                model1.DscFile = DscFileName
                model1.NetzLaden()
            Else
                MsgBox(All_Labels(159, Language) & DscFileName)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies stretched layout on each resize so the background image fills the new client area.
    ''' </summary>
    Private Sub MDIParent1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.BackgroundImageLayout = ImageLayout.Stretch
    End Sub

    ''' <summary>
    ''' Calls model1.InputOptimieren directly, with no demo or loaded-net check in this handler.
    ''' </summary>
    Private Sub InputOptimierungslaufToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputOptimierungslaufToolStripMenuItem.Click
        model1.InputOptimieren()
    End Sub


    ''' <summary>
    ''' Points HelpProvider1 at a help file inside model1.installverz and also stores the name in
    ''' helpfilename. The German compiled help is used by default and the English HTML page when
    ''' Language is 4.
    ''' </summary>
    Sub SetHelpFile()
        helpfilename = IO.Path.Combine(model1.installverz, "ManuOnlineGerman.chm")
        If Language = 4 Then helpfilename = IO.Path.Combine(model1.installverz, "ManuOnlineEnglish.html")
        HelpProvider1.HelpNamespace = helpfilename
    End Sub

    ''' <summary>
    ''' Opens ClosedLoopSimulationForm with the common close-and-reuse sequence, controlled by
    ''' CLSFormCounter.
    ''' </summary>
    Private Sub ClosedLoopSimuMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClosedLoopSimuMenuItem.Click
        Dim frm As Form
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        For Each frm In Me.MdiChildren

            frm.Close()

        Next
        CCFormCounter = 0
        If CLSFormCounter < 1 Then CLSForm = New ClosedLoopSimulationForm
        With CLSForm
            .MdiParent = mdi
            .WindowState = FormWindowState.Maximized
            .Icon = mdi.Icon
            .Text = "Closed Loop Simulation"
            .Show()
        End With

    End Sub

    ''' <summary>
    ''' Opens DataFilterForm, controlled by DataFilterFormCounter. This handler has no demo check,
    ''' and it is wired to DatenFileFilterToolStripMenuItem.
    ''' </summary>
    Private Sub DataFilterMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatenFileFilterToolStripMenuItem.Click
        Dim frm As Form
        For Each frm In Me.MdiChildren

            frm.Close()

        Next
        CCFormCounter = 0
        If DataFilterFormCounter < 1 Then DFilterForm = New DataFilterForm
        With DFilterForm
            .MdiParent = mdi
            .WindowState = FormWindowState.Maximized
            .Icon = mdi.Icon
            .Text = "Data Filter"
            .Show()
        End With

    End Sub


    ''' <summary>
    ''' Opens the German PDF handbook from the install folder. It first starts a specific PDF reader
    ''' executable; if that throws, it hands the quoted path to the shell so the default PDF program
    ''' opens it.
    ''' </summary>
    Sub ShowHandbuch()
        Dim handbuch As String
        Dim handbuch1 As String

        Try
            handbuch = model1.installverz & "\Handbuch_NNTool.pdf"
            ' Chr(34) wraps the path in double quotes so that a folder name with spaces reaches
            ' the reader as one argument.
            handbuch1 = Chr(34) & handbuch & Chr(34)
            Process.Start("AcroRd32.exe", handbuch1)
        Catch
            Try
                handbuch = model1.installverz & "\Handbuch_NNTool.pdf"
                handbuch1 = Chr(34) & handbuch & Chr(34)
                ' Only a failure of this second start is shown to the user, because the outer bare
                ' Catch swallows the first failure.
                Process.Start(handbuch1)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Try


    End Sub
    ''' <summary>
    ''' Uses the same two-step launch as ShowHandbuch, but for the English Manual_NNTool.pdf.
    ''' </summary>
    Sub ShowManual()
        Dim manu, manu1 As String
        Try
            manu = model1.installverz & "\Manual_NNTool.pdf"
            manu1 = Chr(34) & manu & Chr(34)
            Process.Start("AcroRd32.exe", manu1)
        Catch
            Try
                manu = model1.installverz & "\Manual_NNTool.pdf"
                manu1 = Chr(34) & manu & Chr(34)
                Process.Start(manu1)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Try


    End Sub

    ''' <summary>
    ''' The menu items and toolbar buttons for both documents call the same ShowHandbuch and
    ''' ShowManual routines.
    ''' </summary>
    Private Sub HandbuchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HandbuchToolStripMenuItem.Click
        ShowHandbuch()
    End Sub
    Private Sub ManualToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualToolStripMenuItem.Click
        ShowManual()
    End Sub

    Private Sub HandbuchToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HandbuchToolStripButton.Click
        ShowHandbuch()
    End Sub

    Private Sub ManualToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualToolStripButton.Click
        ShowManual()
    End Sub

    ''' <summary>
    ''' Opens the Excel add-in manager without closing other children or maximizing, so it sits
    ''' beside any open forms. An existing instance is reused while EAIManagerFormCounter is one or
    ''' more.
    ''' </summary>
    Private Sub EAI_ManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EAI_ManagerToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        If EAIManagerFormCounter < 1 Then EAIManagerForm = New EAI_Manager_Form
        With EAIManagerForm
            .MdiParent = mdi
            .Icon = mdi.Icon
            .Text = "Excel Add-In Manager"
            .Show()
        End With

    End Sub

    ''' <summary>
    ''' Builds a data-reconciliation creation form around a PCA data file named after the current
    ''' application.
    ''' </summary>
    Private Sub DataReconciliationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataReconciliationToolStripMenuItem.Click
        Dim DataRecCreateForm As New DataRec_Create_Form
        Dim DRCform As DataRec_Create_Form
        ' DRCform and DataRecCreateForm refer to the same instance, so the With block and the
        ' direct calls below act on one form.
        DRCform = DataRecCreateForm
        With DRCform
            .MdiParent = mdi
            .Icon = mdi.Icon
            .TextBox1.Text = model1.applicationname & "_PCA"
            ' For application "Pump" in "D:\Runs" the file is "D:\Runs\Pump_PCA.pat", and TextBox1
            ' shows "Pump_PCA".
            .OrigPatFileName = model1.path & "\" & model1.applicationname & "_PCA.pat"
            ' If CreatePCAPatfile returns False, the form's ErrorMessage is shown and the form is
            ' disposed without ever being displayed.
            If DataRecCreateForm.CreatePCAPatfile(.OrigPatFileName) = False Then
                MsgBox(DataRecCreateForm.ErrorMessage)
                DataRecCreateForm.Dispose()
                Exit Sub
            End If
            .Show()
        End With

    End Sub
    Private Sub PrognosePatFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrognosePatFileToolStripMenuItem.Click
        PatFilePrognose()

    End Sub


    ''' <summary>
    ''' Builds a new DataRec_Application_Form on every click with no counter check, so repeated
    ''' clicks create separate instances.
    ''' </summary>
    Private Sub DataReconciliationAnwendungÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataReconciliationAnwendungÖffnenToolStripMenuItem.Click
        Dim DRAForm As DataRec_Application_Form
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        DRAForm = New DataRec_Application_Form
        With DRAForm
            .MdiParent = mdi
            .WindowState = FormWindowState.Maximized
            .Refresh()
            .Icon = mdi.Icon
            .Show()
            ' Maximized is set again after Show and the form is refreshed, so the child is
            ' maximized once it is displayed inside the parent.
            .WindowState = FormWindowState.Maximized
            .Refresh()
        End With

    End Sub


    Private Sub MDIParent1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    ''' <summary>
    ''' Delegates the prognosis for a data file entirely to PatFileToExcel.
    ''' </summary>
    Sub PatFilePrognose()
        PatFileToExcel()
        Return

    End Sub

End Class
