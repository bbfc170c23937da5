Imports System.Globalization
Imports System.IO
Imports System.Threading

Public Class DataRecTests

    ''' <summary>
    ''' x2 follows x1 closely and x3 is independent, so the correlation matrix has one large, one
    ''' middle and one small eigenvalue.
    ''' </summary>
    Private Function WritePatFile() As String
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        ' The progress windows take their titles from the label table.
        ReadLabels()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "nntool_datarec_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim r As New Random(7)
        Dim Lines As New List(Of String) From {"x1;x2;x3"}
        For i = 1 To 200
            Dim x1 = r.NextDouble() * 10
            Lines.Add(String.Join(";", x1.ToString("0.0000"), (2 * x1 + 1 + (r.NextDouble() - 0.5) * 0.1).ToString("0.0000"), (r.NextDouble() * 5).ToString("0.0000")))
        Next
        File.WriteAllLines(Path.Combine(Folder, "pca.pat"), Lines)
        ' The program splits paths at "\" only.
        Return Folder & "\pca.pat"
    End Function

    <Fact>
    Public Sub PcaOfTheCorrelationMatrixSortsEigenvaluesAndReconstructsAMissingValue()
        Dim DR As New DataRec()
        Dim Pat As String = WritePatFile()
        DR.Path = PathFile(Pat)
        DR.Application = "pca"
        Assert.True(DR.OpenPatfile(Pat), DR.ErrorMessage)
        Assert.True(DR.Analyse(), DR.ErrorMessage)
        Assert.True(DR.CreateCorrMatrix(), DR.ErrorMessage)
        Assert.True(DR.CreatePCA(), DR.ErrorMessage)

        ' The eigenvalues of a 3x3 correlation matrix add up to 3; the strongly correlated pair
        ' gives one near 2 and one near 0.
        Assert.Equal(3.0, DR.EigenValues(1) + DR.EigenValues(2) + DR.EigenValues(3), 6)
        Assert.InRange(DR.EigenValues(1), 1.9, 2.1)
        Assert.InRange(DR.EigenValues(2), 0.9, 1.1)
        Assert.InRange(DR.EigenValues(3), 0, 0.01)
        ' The first component loads x1 and x2 equally.
        Assert.Equal(Math.Abs(DR.PCA1.ComponentMatrix(0, 0)), Math.Abs(DR.PCA1.ComponentMatrix(1, 0)), 3)

        Assert.True(DR.DetermineDegreesOfFreedom(60), DR.ErrorMessage)
        Assert.Equal(1, DR.DegFreedom)
        Assert.True(DR.Trafo_X2PC(), DR.ErrorMessage)
        Assert.True(DR.Trafo_PC2X(), DR.ErrorMessage)

        ' With x2 missing, the one kept component (along x1 and x2) fills it in from x1: 2 * 4 + 1 = 9.
        DR.InPut(1) = "4"
        DR.InPut(2) = ""
        DR.InPut(3) = "2.5"
        DR.EvalLin()
        Assert.InRange(CDbl(DR.OutPut(2)), 8.8, 9.2)
    End Sub

    <Fact>
    Public Sub TheReconciliationNetIsTrainedByTheTrainingManager()
        Starten()
        Dim DR As New DataRec()
        DR.NN_MultiThreading = True
        Assert.True(DR.CreateDataRecDirect(WritePatFile(), 60), DR.ErrorMessage)
        Assert.True(model1.Netz1.NetzGeladen)
        Assert.Equal(3, model1.Netz1.OutputCount)
        Assert.True(File.Exists(Path.Combine(model1.path, model1.applicationname & ".pro")))
    End Sub

End Class
