' Builds the optimization form from the network in model1.Netz1 and tracks how many such forms
' exist. The constructor sizes the per-input arrays and fills the operator and output lists. It
' creates one name/cost text box pair for each input node and sets default optimization
' parameters. Only then does it call the display routines, which can read all of that state. The
' Disposed handler undoes the counter increment made in the constructor.
Partial Public Class OptimierungForm
    Inherits System.Windows.Forms.Form

    Public Sub New()

        Dim i, j, k As Integer
        Dim s As String

        InitializeComponent()

        ' Paired with the decrement in the Disposed handler, so the counter reflects forms
        ' constructed but not yet disposed.
        OptiFormCounter = OptiFormCounter + 1

        SetLabels()

        RezGrCount = 0
        TargetCount = 0

        With model1.Netz1
            ' Inputs are indexed from 1, so element 0 of each array stays unused.
            ReDim RGParentIndex(.InputCount)
            ReDim SelectedClassIndex(.InputCount)
            ReDim FreeInputMin(.InputCount)
            ReDim FreeInputMax(.InputCount)

            For i = 1 To .InputCount
                ' Only inputs without classes get a range copied; entries for classed inputs keep
                ' their default of 0.
                If .InputClNum(i) = 0 Then
                    FreeInputMin(i) = .InputMin(i)
                    FreeInputMax(i) = .InputMax(i)
                End If
            Next

            ListBox3.Items.Clear()
            ListBox3.Items.Add("   <  ")
            ListBox3.Items.Add("   =  ")
            ListBox3.Items.Add("   >  ")
            ListBox3.SelectedIndex = 1

            ListBox2.Items.Clear()
            For i = 1 To .OutputCount
                s = .OutputNames(i)
                If .OutputClNum(i) > 0 Then s = "Class " & .OutputNames(i)
                ListBox2.Items.Add(s)
            Next
            ' This assumes at least one output, because setting index 0 on an empty list throws.
            ListBox2.SelectedIndex = 0


            ' j counts input nodes: one per unclassed input, and one per class of a classed input.
            ' For example, InputClNum values 0, 3, 0 give j = 5, so InputNodeCount must be at
            ' least that total.
            ReDim InpNamesText(.InputNodeCount)
            ReDim KostenText(.InputNodeCount)
            j = 0
            For i = 1 To .InputCount
                If .InputClNum(i) = 0 Then
                    j = j + 1
                    InpNamesText(j) = New TextBox
                    InpNamesText(j).Text = .InputNames(i)
                    InpNamesText(j).Width = 500
                    InpNamesText(j).Height = 15
                    ' Rows are stacked 20 pixels apart, so j = 1..5 give tops of 5, 25, 45, 65 and
                    ' 85.
                    InpNamesText(j).Top = 5 + (j - 1) * 20
                    InpNamesText(j).Left = 5
                    Panel16.Controls.Add(InpNamesText(j))
                    KostenText(j) = New TextBox
                    KostenText(j).Text = "0"
                    KostenText(j).Width = 120
                    KostenText(j).Height = 15
                    KostenText(j).Top = 5 + (j - 1) * 20
                    KostenText(j).Left = 508
                    Panel16.Controls.Add(KostenText(j))
                Else
                    For k = 1 To .InputClNum(i)
                        j = j + 1
                        InpNamesText(j) = New TextBox
                        InpNamesText(j).Text = .InputNames(i) & " " & .InputClNames(i, k)
                        InpNamesText(j).Width = 500
                        InpNamesText(j).Height = 15
                        InpNamesText(j).Top = 5 + (j - 1) * 20
                        InpNamesText(j).Left = 5
                        Panel16.Controls.Add(InpNamesText(j))
                        KostenText(j) = New TextBox
                        KostenText(j).Text = "0"
                        KostenText(j).Width = 120
                        KostenText(j).Height = 15
                        KostenText(j).Top = 5 + (j - 1) * 20
                        KostenText(j).Left = 508
                        Panel16.Controls.Add(KostenText(j))
                    Next
                End If
            Next

            ListBox5.Items.Clear()
            ListBox5.Items.Add("   <  ")
            ListBox5.Items.Add("   =  ")
            ListBox5.Items.Add("   >  ")
            ' Unlike ListBox3, which defaults to "=", this list starts on "<".
            ListBox5.SelectedIndex = 0

        End With

        IterCountMax = 200
        ExchangeCountMax = 20
        EpsGradient = 0.00000001
        ReductionMin = 1.2
        KontiEinfluss = 0.02
        GrenzKonz = 0.00001
        StartMode = 1
        GesamtKonzentration = 100

        ' These run last because they display the arrays, controls and defaults set above.
        FreieParamAusgabe()
        RezGruppenAusgabe()
        UebersichtAusgabe()
        OptionenAusgabe()
        TargetAusgabe()

    End Sub

    Private Sub OptimierungForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        ' Keeps the counter balanced with the increment in New.
        OptiFormCounter = OptiFormCounter - 1

    End Sub

End Class
