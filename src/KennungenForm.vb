' Shows every network parameter in a grid with its number, its name and an X or - mark, and
' changes the mark for the selected rows. Button1 passes each selected parameter number to
' Netz1.Kennung, and Button2 sets its code to "E". Both buttons then rebuild the grid from the
' network and clear the selection. Captions are looked up in All_Labels for the current Language.
Imports NNTool_2024.MainModule
Public Class KennungenForm
    Public Sub New()
        InitializeComponent()
        ' Increments the shared KennungenFormCounter each time a form is constructed.
        KennungenFormCounter += 1
        SetLabels()
        ' Button2 is wired here and not with Handles, so adding a Handles clause as well would run
        ' its handler twice per click.
        AddHandler Button2.Click, AddressOf Button2_Click
    End Sub

    Public Sub KennungenAusgabe()
        Dim i As Integer
        Dim Auswahl As String

        With DataGridView1
            ' The grid is resized to NNParamsges rows on every call, so calling it again after a
            ' change redraws all rows.
            .RowCount = model1.Netz1.NNParamsges : .ColumnCount = 3
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Columns(0).Name = "" : .Columns(1).Name = "Parameter" : .Columns(2).Name = "X/-"
            .Columns(0).Width = 30 : .Columns(1).Width = 300 : .Columns(2).Width = 70

            With model1.Netz1
                For i = 1 To .NNParamsges

                    ' Grid rows start at 0 and parameters at 1, so row i-1 shows parameter i.
                    DataGridView1.Rows(i - 1).Cells.Item(0).Value = i
                    DataGridView1.Rows(i - 1).Cells.Item(1).Value = .ParameterNames(i)

                    Auswahl = "X"
                    ' Parameters coded "K" show "-", and all others show "X".
                    If model1.Netz1(i) = "K" Then Auswahl = "-"

                    DataGridView1.Rows(i - 1).Cells.Item(2).Value = Auswahl

                Next i
            End With
        End With
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer

        With DataGridView1
            ' Scans every row and tests whether it is selected, so selected parameters are applied
            ' in grid order.
            For i = 0 To .RowCount - 1
                If .SelectedRows.Contains(.Rows(i)) Then
                    model1.Netz1.Kennung(i + 1)
                End If
            Next
        End With
        KennungenAusgabe()
        DataGridView1.ClearSelection()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer

        With DataGridView1
            For i = 0 To .RowCount - 1
                If .SelectedRows.Contains(.Rows(i)) Then
                    ' Row i maps to parameter i + 1; "E" makes an identifier an input again.
                    model1.Netz1(i + 1) = "E"
                End If
            Next
        End With
        KennungenAusgabe()
        DataGridView1.ClearSelection()
    End Sub

    Private Sub KennungenForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        KennungenAusgabe()
    End Sub

    Public Sub SetLabels()

        Me.Text = All_Labels(621, Language)                                 'Kennungen
        Button1.Text = All_Labels(625, Language)                            'Kennung
        Button2.Text = All_Labels(626, Language)                            'Aktiv
    End Sub
End Class
