''' <summary>
''' Shows the values that ReadDefaults reads, one row each, and saves them with WriteDefaults.
''' A colour row is changed by a double-click, which opens the colour dialog.
''' </summary>
Public Class OptionsForm
    ' Row numbers of the grid.
    Private Const ZeilePfad As Integer = 0, ZeileName As Integer = 1, ZeileSprache As Integer = 2
    ''' <summary>
    ''' The six training values fill rows 3 to 8 (ZeileTraining plus 0 to 5), so the multithreading
    ''' row is 9; Button1_Click reads the six values back in the same order.
    ''' </summary>
    Private Const ZeileTraining As Integer = 3, ZeileMulti As Integer = 9, ZeileLoadNet As Integer = 10
    Private Const ZeileFarben As Integer = 11

    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        Options1Counter += 1
        OptionenAusgabe()
    End Sub

    Private Sub OptionsForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Options1Counter -= 1
    End Sub

    Private Sub OptionenAusgabe()
        Dim i As Integer
        Dim Namen() As String
        Dim Farben() As Integer = {eingangsparameterfarbe, ausgangsparameterfarbe, klassifikatorenfarbe, nonlinfarbe,
            ChartBackFarbe, AxisFarbe}
        ' Language 4 is English; every other value, including 3 for German, gives the German texts
        ' here.
        If Language = 4 Then
            Me.Text = "Options" : Button1.Text = "Apply"
            Namen = {"Data folder", "Application name", "Language", "Min. inner nodes", "Max. inner nodes",
                "Min. learning steps", "Max. learning steps", "Learning step size", "Test set share (every n-th record)",
                "Multithreading", "LoadNet file", "Colour inputs", "Colour outputs", "Colour identifiers",
                "Colour nonlinear", "Chart background", "Axes"}
        Else
            Me.Text = "Optionen" : Button1.Text = "Übernehmen"
            Namen = {"Datenverzeichnis", "Anwendungsname", "Sprache", "Min. innere Knoten", "Max. innere Knoten",
                "Min. Lernschritte", "Max. Lernschritte", "Lernschrittweite", "Testsatzanteil (jeder n-te Datensatz)",
                "Multithreading", "LoadNet-Datei", "Farbe Eingänge", "Farbe Ausgänge", "Farbe Kennungen",
                "Farbe nichtlinear", "Diagrammhintergrund", "Achsen"}
        End If
        With DataGridView1
            .ColumnCount = 2
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False
            ' Column 0 holds the fixed labels and cannot be edited, so only column 1 carries
            ' values.
            .Columns(0).Width = 250 : .Columns(0).ReadOnly = True
            .Columns(1).Width = 400
            .Columns(0).HeaderText = "" : .Columns(1).HeaderText = ""
            ' Rows 0 to 10 are the plain settings, followed by six colour rows and ten line-colour
            ' rows: 11 + 6 + 10 = 27 rows, numbered 0 to 26.
            .RowCount = ZeileFarben + Farben.Length + 10
            For i = 0 To .RowCount - 1
                If i < Namen.Length Then
                    .Rows(i).Cells(0).Value = Namen(i)
                Else
                    .Rows(i).Cells(0).Value = If(Language = 4, "Line ", "Linie ") & (i - Namen.Length + 1)
                End If
            Next
            .Rows(ZeilePfad).Cells(1).Value = DefPath
            .Rows(ZeileName).Cells(1).Value = DefApplicationname
            Dim Sprache As New DataGridViewComboBoxCell
            Sprache.Items.AddRange("Deutsch", "English")
            ' The combo cell replaces the text cell before it gets its value, which is one of its
            ' two items; a language other than 4 shows as Deutsch and becomes 3 when applied.
            .Rows(ZeileSprache).Cells(1) = Sprache
            Sprache.Value = If(Language = 4, "English", "Deutsch")
            Dim Werte() As Integer = {defmininnere, defmaxinnere, defminlern, defmaxlern, defsteplern, deftestsetanteil}
            For i = 0 To Werte.Length - 1
                .Rows(ZeileTraining + i).Cells(1).Value = Werte(i)
            Next
            .Rows(ZeileMulti).Cells(1) = New DataGridViewCheckBoxCell With {.Value = DefMultiThreading}
            .Rows(ZeileLoadNet).Cells(1).Value = LoadNetFileName
            For i = 0 To Farben.Length - 1
                ' Colours are shown only as the cell's background and have no text;
                ' double-clicking the row changes them.
                .Rows(ZeileFarben + i).Cells(1).Style.BackColor = Color.FromArgb(Farben(i))
            Next
            For i = 1 To 10
                ' Linienfarbe is indexed from 1, so i = 1 goes to row 11 + 6 + 0 = 17 and i = 10
                ' goes to row 26.
                .Rows(ZeileFarben + Farben.Length + i - 1).Cells(1).Style.BackColor = Color.FromArgb(Linienfarbe(i))
            Next
        End With
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Only the colour rows, 11 and up, open the dialog; a header double-click has row index -1
        ' and also exits here.
        If e.RowIndex < ZeileFarben Then Exit Sub
        Dim Zelle As DataGridViewCell = DataGridView1.Rows(e.RowIndex).Cells(1)
        Dim cd As New ColorDialog With {.Color = Zelle.Style.BackColor}
        If cd.ShowDialog(Me) = DialogResult.OK Then Zelle.Style.BackColor = cd.Color
    End Sub

    ''' <summary>
    ''' Takes the values over, saves them and relabels the main window. A number that does not
    ''' parse keeps its old value.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim i As Integer
        Dim Werte() As Integer = {defmininnere, defmaxinnere, defminlern, defmaxlern, defsteplern, deftestsetanteil}
        With DataGridView1
            ' Commits a cell that is still being edited, so its typed text is in Value before the
            ' rows are read; without this the last edit would be lost.
            .EndEdit()
            DefPath = CStr(.Rows(ZeilePfad).Cells(1).Value)
            DefApplicationname = CStr(.Rows(ZeileName).Cells(1).Value)
            Language = If(CStr(.Rows(ZeileSprache).Cells(1).Value) = "English", 4, 3)
            For i = 0 To Werte.Length - 1
                Integer.TryParse(CStr(.Rows(ZeileTraining + i).Cells(1).Value), Werte(i))
            Next
            ' The order of these assignments matches the Werte array in OptionenAusgabe, which
            ' fills rows 3 to 8.
            defmininnere = Werte(0) : defmaxinnere = Werte(1) : defminlern = Werte(2)
            defmaxlern = Werte(3) : defsteplern = Werte(4) : deftestsetanteil = Werte(5)
            DefMultiThreading = CBool(.Rows(ZeileMulti).Cells(1).Value)
            LoadNetFileName = CStr(.Rows(ZeileLoadNet).Cells(1).Value)
            eingangsparameterfarbe = .Rows(ZeileFarben).Cells(1).Style.BackColor.ToArgb
            ausgangsparameterfarbe = .Rows(ZeileFarben + 1).Cells(1).Style.BackColor.ToArgb
            klassifikatorenfarbe = .Rows(ZeileFarben + 2).Cells(1).Style.BackColor.ToArgb
            nonlinfarbe = .Rows(ZeileFarben + 3).Cells(1).Style.BackColor.ToArgb
            ChartBackFarbe = .Rows(ZeileFarben + 4).Cells(1).Style.BackColor.ToArgb
            AxisFarbe = .Rows(ZeileFarben + 5).Cells(1).Style.BackColor.ToArgb
            For i = 1 To 10
                ' ZeileFarben + 5 + i gives rows 17 to 26 for i = 1 to 10, the same rows that
                ' OptionenAusgabe filled from Linienfarbe(1) to Linienfarbe(10).
                Linienfarbe(i) = .Rows(ZeileFarben + 5 + i).Cells(1).Style.BackColor.ToArgb
            Next
        End With
        ' The settings are saved first, so the main window relabels itself in the language just
        ' chosen.
        WriteDefaults()
        mdi.SetLabels()
        mdi.SetHelpFile()
        ' Rebuilds the grid, so its labels follow a changed language and each row shows the values
        ' as now stored.
        OptionenAusgabe()
    End Sub
End Class
