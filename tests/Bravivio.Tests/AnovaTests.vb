Imports System.Text.RegularExpressions

''' <summary>
''' The menus of frmMain.RemainingMenus.vb and frmMain.ManovaAndGTestMenus.vb: Descriptive Table and Covariance, t-tests, ANOVA,
''' ANCOVA, the Categorical tests, Multivariate, Tables, Study, Tools, Windows and Help. Expected
''' figures were worked out apart from the program (scipy/numpy).
''' </summary>
Public Class AnovaTests

    Private Const Ancova As String = "[Science][Salary] = { 35 47 65 51 45 } [Science][Years] = { 2 7 22 14 4 }" & vbCrLf &
        "[Humanities][Salary] = { 68 54 38 59 47 36 32 } [Humanities][Years] = { 28 17 6 19 10 5 4 }" & vbCrLf &
        "[Business][Salary] = { 46 39 47 63 68 } [Business][Years] = { 5 1 7 18 22 }"
    Private Const Pca As String = "[Math] = { 90 88 78 84 80 72 } [Physics] = { 85 86 70 80 78 70 } [Art] = { 60 75 80 70 82 66 }"

    ''' <summary>Each test starts from the program's own settings: point, two decimals, free style.</summary>
    Public Sub New()
        Ui.Run(Sub()
                   isDecimalComma = False
                   bFreeDeci = True
                   iDeci = 2
                   iDeciP = 4
               End Sub)
    End Sub

    ''' <summary>Runs a menu entry on the data and, if it opens a dialog, fills and confirms it.</summary>
    Private Shared Function Job(ByVal data As String, ByVal item As Func(Of frmMain, ToolStripItem), Optional ByVal ok As Action = Nothing) As String
        Ui.Menu(data, item)
        If ok IsNot Nothing Then Ui.Run(ok)
        Return Ui.Results()
    End Function

    Private Shared Sub Has(ByVal text As String, ParamArray parts() As String)
        For Each p As String In parts
            Assert.Contains(p, text)
        Next
    End Sub

    <Fact>
    Public Sub DescriptiveTableCovarianceAndCovarianceMatrix()
        Has(Job("[Female] = { 92 85 89 91 94 } [Male] = { 98 88 84 92 90 86 }", Function(m) m.TableToolStripMenuItem),
            "Sum           451         0          46.8", "Mean         89.67         0         20.56")
        Has(Job("[X] = { 2 4 6 8 10 } [Y] = { 1 3 2 5 4 }", Function(m) m.CovarianceToolStripMenuItem),
            "Population covariance = 16 / 5 = 3.2", "Sample covariance     = 16 / 4 = 4")
        ' numpy.cov of the three rows
        Has(Job("[H] = { 150 160 170 175 180 } [W] = { 50 58 66 70 78 } [A] = { 20 25 31 30 38 }", Function(m) m.CovarianceMatrixToolStripMenuItem1),
            "X2  {     103.2    93.44    57.28 }", "X2  {       129    116.8     71.6 }")
    End Sub

    <Fact>
    Public Sub TTestIndependentSamples()
        ' scipy ttest_ind: pooled t = -0.223326, p = 0.828268
        Has(Job("[Female] = { 92 85 89 91 94 88 } [Male] = { 98 88 84 92 90 }", Function(m) m.TTestIndependentSamplesToolStripMenuItem,
                Sub() Ui.Forms.dlgTwoT.OK_Button.PerformClick()),
            "= -0.223326", "P(>|t|) = 0.828268")
        ' the Z working divides by (s1^2/n1 + s2^2/n2)^0.5, as its result -0.213352 does
        Has(Job("[Female] = { 92 85 89 91 94 88 } [Male] = { 98 88 84 92 90 }", Function(m) m.TTestIndependentSamplesToolStripMenuItem,
                Sub() Ui.Forms.dlgTwoT.OK_Button.PerformClick()),
            "= -0.566667 / (10.166666/6 + 26.800004/5)^0.5", "= -0.213352")
    End Sub

    <Fact>
    Public Sub PairedTTest()
        ' scipy ttest_rel: t = 3.348310, p = 0.020366
        Has(Job("[Before] = { 72 80 68 75 90 84 } [After] = { 70 76 69 70 85 80 }", Function(m) m.PairedTTestToolStripMenuItem1,
                Sub() Ui.Forms.dlgPairedT.OK_Button.PerformClick()),
            "t = 3.166667 / 0.945751 = 3.34831", "P(>|T|) = 0.020366 < 0.05")
        ' an alternative typed into the box that matches no item is taken as two-sided
        Has(Job("[Before] = { 72 80 68 75 90 84 } [After] = { 70 76 69 70 85 80 }", Function(m) m.PairedTTestToolStripMenuItem1,
                Sub()
                    Ui.Forms.dlgPairedT.cboWhich.Text = "not equal"
                    Ui.Forms.dlgPairedT.OK_Button.PerformClick()
                End Sub),
            "Ha: Population mean 1 is not equal to population mean 2", "P(>|T|) = 0.020366 < 0.05")
    End Sub

    <Fact>
    Public Sub OneWayAnova()
        ' scipy f_oneway: F = 13.317895, p = 0.000898
        Has(Job("[A] = { 23 25 21 27 24 } [B] = { 30 28 31 27 } [C] = { 22 20 25 23 21 24 }", Function(m) m.OneWayANOVAToolStripMenuItem1,
                Sub() Ui.Forms.dlgANOVA.OK_Button.PerformClick()),
            "F    = 52.716667 / 3.958333 = 13.317895", "P(>F) = 0.000898")
        ' the data table's Mean row is rounded and right-aligned like the rows above it
        Has(Job("[P1] = { 5.1 4.8 6.0 5.5 5.9 4.7 } [P2] = { 6.3 7.1 6.8 7.4 } [P3] = { 4.2 4.9 3.8 4.4 5.0 4.1 4.6 } [P4] = { 5.8 6.2 5.4 6.6 6.0 }",
                Function(m) m.OneWayANOVAToolStripMenuItem1, Sub() Ui.Forms.dlgANOVA.OK_Button.PerformClick()),
            "  Mean       5.33        6.9       4.43          6")
        ' DF error 2: Tukey q = 4 / (0.5 / 2)^0.5 = 8; AS 190.2 gives P(>q) = 0.0301 (exact, as the
        ' two-sided t-test with 2 df at t = 8 / 2^0.5: 0.0299)
        Has(Job("[A] = { 1 2 } [B] = { 5 6 }", Function(m) m.OneWayANOVAToolStripMenuItem1,
                Sub() Ui.Forms.dlgANOVA.OK_Button.PerformClick()),
            "0.0301    Significant")
        ' groups 2 to 11 alike, group 1 apart: its own grouping is listed, though "1 " ends "11 "
        Dim eleven As String = "[G1] = { 50 51 52 }"
        For k As Integer = 2 To 11
            eleven &= " [G" & k & "] = { 10 11 12 }"
        Next
        Has(Job(eleven, Function(m) m.OneWayANOVAToolStripMenuItem1, Sub() Ui.Forms.dlgANOVA.OK_Button.PerformClick()),
            "   ( 2 3 4 5 6 7 8 9 10 11 )", "   ( 1 )")
    End Sub

    <Fact>
    Public Sub TwoWayAnovaWithoutAndWithReplication()
        ' rows SS 41.17 (F 148.2), columns SS 24.67 (F 59.2), error 0.83
        Has(Job("[S1] = { 12 15 11 14 } [S2] = { 10 13 10 12 } [S3] = { 15 18 14 16 }", Function(m) m.TwoWayANOVAnoRepetitionToolStripMenuItem1,
                Sub() Ui.Forms.dlgANOVA2.OK_Button.PerformClick()),
            "Row       2        41.17      20.58    148.2", "Col       3        24.67       8.22     59.2")
        ' interaction SS 121, F 10.12, p 0.0079; error SS 143.5
        Has(Job("[F][M] = { 90 88 78 84 } [F][L] = { 88 86 91 92 } [M][M] = { 90 92 86 88 } [M][L] = { 84 84 82 79 }",
                Function(m) m.TwoWayANOVArepetitionToolStripMenuItem1, Sub() Ui.Forms.dlgANOVA2R.OK_Button.PerformClick()),
            "Interaction    1          121        121    10.12   0.0079", "Error         12        143.5")
        ' cells of 3, 4, 4 and 3 values: total SS 212.93, within-cell error SS 128.08
        Has(Job("[F][M] = { 90 88 78 } [F][L] = { 88 86 91 92 } [M][M] = { 90 92 86 88 } [M][L] = { 84 84 82 }",
                Function(m) m.TwoWayANOVArepetitionToolStripMenuItem1, Sub() Ui.Forms.dlgANOVA2R.OK_Button.PerformClick()),
            "Error         10       128.08", "Total         13       212.93")
        ' decimal comma: column means (90.5 + 88 + 78 + 84 + 356) / 8 = 87.0625 and 85.75
        Ui.Run(Sub() isDecimalComma = True)
        Dim comma As String = Job("[F][M] = { 90,5 88 78 84 } [F][L] = { 88 86 91 92 } [M][M] = { 90 92 86 88 } [M][L] = { 84 84 82 79 }",
                Function(m) m.TwoWayANOVArepetitionToolStripMenuItem1, Sub() Ui.Forms.dlgANOVA2R.OK_Button.PerformClick())
        Ui.Run(Sub() isDecimalComma = False)
        Has(comma, "87,06", "86,41")
        ' three labels per group, and three first-factor levels where the runs above had two:
        ' not this layout, so its help shows
        Has(Job("[F][M][A] = { 90 88 } [F][L][A] = { 88 86 } [M][M][A] = { 90 92 } [M][L][A] = { 84 84 } [O][M][A] = { 80 85 } [O][L][A] = { 86 80 }",
                Function(m) m.TwoWayANOVArepetitionToolStripMenuItem1),
            "DATA FORMAT FOR TWO FACTORS WITH REPLICATION")
    End Sub

    <Fact>
    Public Sub OneWayAncovaEitherVariableAsCovariate()
        ' adjusted SS: total 130.34888, within 38.974361, F(2, 13) = 15.239105, p = 0.000391
        Has(Job(Ancova, Function(m) m.OneWayANCOVAToolStripMenuItem1, Sub() Ui.Forms.dlgANCOVA.OK_Button.PerformClick()),
            "Covariate: Salary", "F = (91.374519 / 2) / (38.974361 / 13) = 15.239105", "P (>F) = 0.000391")
        ' with Years as covariate: F = 15.427992, p = 0.000369
        Has(Job(Ancova, Function(m) m.OneWayANCOVAToolStripMenuItem1,
                Sub()
                    Ui.Forms.dlgANCOVA.radioX.Checked = True
                    Ui.Forms.dlgANCOVA.OK_Button.PerformClick()
                End Sub),
            "Covariate: Years", "= 15.427992", "P (>F) = 0.000369")
        ' S's mean 10.5 lies on the edge of columns 10 and 11 of the scale 0..48 and is marked in 11
        Dim edge As String = "[S][Salary] = { 0 10 11 21 } [S][Years] = { 2 7 12 14 }" & vbCrLf &
            "[H][Salary] = { 20 30 48 40 } [H][Years] = { 28 17 6 19 }"
        Has(Job(edge, Function(m) m.OneWayANCOVAToolStripMenuItem1,
                Sub()
                    Ui.Forms.dlgANCOVA.radioX.Checked = True
                    Ui.Forms.dlgANCOVA.OK_Button.PerformClick()
                End Sub),
            "   |   |----|     *    |----|                              | S")
        ' equal outcome values, with the graph: the zero range does not end the job
        Has(Job("[S][Salary] = { 5 5 5 } [S][Years] = { 2 7 22 }" & vbCrLf & "[H][Salary] = { 5 5 5 } [H][Years] = { 28 17 6 }",
                Function(m) m.OneWayANCOVAToolStripMenuItem1,
                Sub()
                    Ui.Forms.dlgANCOVA.radioX.Checked = True
                    Ui.Forms.dlgANCOVA.CheckBoxGraphic.Checked = True
                    Ui.Forms.dlgANCOVA.OK_Button.PerformClick()
                End Sub),
            "BOX-AND-WHISKER PLOTS for Salary")
    End Sub

    <Fact>
    Public Sub McNemarAndCochranQ()
        Has(Job("[Yes] = { 20 10 } [No] = { 4 30 }", Function(m) m.McNemarTestToolStripMenuItem, Sub() Ui.Forms.dlgMcNemar.OK_Button.PerformClick()),
            "ChiSq = (10 - 4) ^ 2 / (10 + 4) = 2.571429", "P(>ChiSq) = 0.108809 > 0.05")
        ' no discordant pairs: the corrected statistics stay at zero, p = 1
        Dim agree As String = Job("[Yes] = { 20 0 } [No] = { 0 30 }", Function(m) m.McNemarTestToolStripMenuItem, Sub() Ui.Forms.dlgMcNemar.OK_Button.PerformClick())
        Has(agree, "ChiSq = (|0 - 0| - 0.5) ^ 2 / (0 + 0) = 0", "ChiSq = (|0 - 0| - 1) ^ 2 / (0 + 0) = 0")
        Assert.DoesNotContain("Reject", agree)
        ' one group shows the layout help instead of failing
        Has(Job("[A] = { 45 25 }", Function(m) m.McNemarTestToolStripMenuItem), "HOW TO USE THE McNEMAR TEST?")
        ' Q = 3 * 2 * 8 / 8 = 6, chi-square(2) tail e^-3 = 0.049787; the same with groups as treatments
        Has(Job("[S1] = { 1 1 0 } [S2] = { 1 1 1 } [S3] = { 0 1 0 } [S4] = { 0 1 0 } [S5] = { 1 1 0 }", Function(m) m.CochranQTestToolStripMenuItem,
                Sub() Ui.Forms.dlgCochranQ.OK_Button.PerformClick()),
            "Q = 3 * (3 - 1) * 8 / 8 = 6", "P(>Q) = 0.049787 < 0.05")
        Has(Job("[T1] = { 1 1 0 0 1 } [T2] = { 1 1 1 1 1 } [T3] = { 0 1 0 0 0 }", Function(m) m.CochranQTestToolStripMenuItem,
                Sub()
                    Ui.Forms.dlgCochranQ.radioTreatment.Checked = True
                    Ui.Forms.dlgCochranQ.OK_Button.PerformClick()
                End Sub),
            "Q = 3 * (3 - 1) * 8 / 8 = 6")
    End Sub

    <Fact>
    Public Sub FisherExactTest()
        ' scipy fisher_exact two-sided 0.047180: the table 9 3 / 4 10, as likely as the observed one, counts
        Has(Job("[A] = { 3 9 } [B] = { 10 4 }", Function(m) m.FisherExactTestToolStripMenuItem, Sub() Ui.Forms.dlgFisherExact.OK_Button.PerformClick()),
            "P( 9  3/ 4 10) = 0.0212  (2.12e-2) * ", "Two-sided P = 0.04718 < 0.05")
        ' a 3 x 4 table is more than the test handles: OK says so and closes the dialog
        Has(Job("[A] = { 1 2 0 3 } [B] = { 0 3 4 1 } [C] = { 2 2 1 0 }", Function(m) m.FisherExactTestToolStripMenuItem,
                Sub() Ui.Forms.dlgFisherExact.OK_Button.PerformClick()),
            "This version cannot handle 3 rows and 4 columns.")
        Assert.False(Ui.Run(Function() Ui.Forms.frmMain.MdiChildren.Any(Function(f) TypeOf f Is dlgFisherExact)))
    End Sub

    <Fact>
    Public Sub MeasureOfAssociationGTestAndChiSquareHomogeneity()
        ' scipy chi2_contingency: 11.428571, p 0.003299; log-likelihood G 11.738403, p 0.002825
        Has(Job("[Male] = { 30 10 20 } [Female] = { 15 25 20 }", Function(m) m.ContingencyCoefficientToolStripMenuItem),
            "Chi-Square     = 11.428571", "= ( 11.428571 / ( 120 * ( 2 - 1 )) ^ 0.5 = 0.308607")
        Has(Job("[Male] = { 30 10 20 } [Female] = { 15 25 20 }", Function(m) m.GTestOfIndependenceToolStripMenuItem,
                Sub() Ui.Forms.dlgGtest.OK_Button.PerformClick()),
            "= 11.738403", "P(>G) = 0.002825 < 0.05")
        ' chi2_contingency: 6.681818, p 0.153689, dof 4
        Has(Job("[A] = { 40 30 30 } [B] = { 25 45 30 } [C] = { 35 35 30 }", Function(m) m.ChiSquareHomogeneityTestToolStripMenuItem,
                Sub() Ui.Forms.dlgChiHomogeneity.OK_Button.PerformClick()),
            "= 6.681818", "P(>ChiSq) = 0.153689 > 0.05")
        ' a zero count adds nothing to G, as O * Ln(O / E) tends to 0: G 6.981347, p 0.030480
        Has(Job("[A] = { 10 0 5 } [B] = { 6 4 8 }", Function(m) m.ChiSquareHomogeneityTestToolStripMenuItem,
                Sub()
                    Ui.Forms.dlgChiHomogeneity.CheckBoxGTest.Checked = True
                    Ui.Forms.dlgChiHomogeneity.OK_Button.PerformClick()
                End Sub),
            "= 6.981347", "P(>G) = 0.03048 < 0.05")
    End Sub

    <Fact>
    Public Sub GTestOfGoodnessOfFit()
        ' expected proportions scaled to 25 50 25; scipy power_divergence G = 2.013551, p 0.365395
        Has(Job("[Observed] = { 30 50 20 } [Expected] = { 0.25 0.5 0.25 }", Function(m) m.GTestOfGoodnessOfFitToolStripMenuItem,
                Sub() Ui.Forms.dlgGtestGood.OK_Button.PerformClick()),
            "Row 2 |       25       50       25 |    33.33", "= 2.013551", "P(>G) = 0.365395 > 0.05")
        ' a zero observed count adds nothing: scipy power_divergence G = 25.536037, p 2.85e-6
        Has(Job("[O] = { 0 12 18 } [E] = { 10 10 10 }", Function(m) m.GTestOfGoodnessOfFitToolStripMenuItem,
                Sub() Ui.Forms.dlgGtestGood.OK_Button.PerformClick()),
            "= 25.536037", "P(>G) = 2.85e-6 < 0.05")
        ' counts that do not add up to the observed total are refused
        Has(Job("[O] = { 30 50 20 } [E] = { 20 20 20 }", Function(m) m.GTestOfGoodnessOfFitToolStripMenuItem),
            "DATA FORMAT FOR OBSERVED AND EXPECTED FREQUENCIES")
        Assert.False(Ui.Run(Function() Ui.Forms.frmMain.MdiChildren.Any(Function(f) TypeOf f Is dlgGtestGood)))
        ' one group shows the layout help instead of failing
        Has(Job("[O] = { 30 50 20 }", Function(m) m.GTestOfGoodnessOfFitToolStripMenuItem), "TWO GROUPS OF DATA ARE REQUIRED!")
    End Sub

    <Fact>
    Public Sub BinaryLogisticRegression()
        ' log odds per dose ln(1/3), 0, ln 3, ln 200 regressed on dose: scipy linregress
        ' intercept -3.747771, slope 2.028940 (SE 0.203014, t 9.994081)
        Has(Job("[Dose] = { 1 1 1 1 2 2 2 2 3 3 3 3 4 4 4 4 } [Alive] = { 0 0 0 1 0 0 1 1 0 1 1 1 1 1 1 1 }",
                Function(m) m.SimpleLogisticRegressionToolStripMenuItem, Sub() Ui.Forms.dlgBinaryLogisticReg.OK_Button.PerformClick()),
            "LN(Y / (1 - Y)) = -3.747771 + 2.02894(X)", "T = 9.994081")
        ' the same fit with the chart on and a one-point domain
        Has(Job("[Dose] = { 1 1 1 1 2 2 2 2 3 3 3 3 4 4 4 4 } [Alive] = { 0 0 0 1 0 0 1 1 0 1 1 1 1 1 1 1 }",
                Function(m) m.SimpleLogisticRegressionToolStripMenuItem,
                Sub()
                    With Ui.Forms.dlgBinaryLogisticReg
                        .CheckBoxGraphic.Checked = True
                        .TextBoxMin.Text = "2"
                        .TextBoxMax.Text = "2"
                        .OK_Button.PerformClick()
                    End With
                End Sub),
            "LN(Y / (1 - Y)) = -3.747771 + 2.02894(X)", "T = 9.994081")
    End Sub

    <Fact>
    Public Sub OneWayManova()
        ' numpy: |E| = 60771.68, Wilks 0.592002, Rao F(4, 22) = 1.648271, p 0.197853
        Has(Job("[F][Math] = { 90 88 78 84 80 } [F][Lang] = { 88 86 91 92 82 } [M][Math] = { 90 92 86 88 84 } [M][Lang] = { 84 84 82 79 75 }" &
                " [O][Math] = { 80 85 91 77 86 } [O][Lang] = { 86 80 75 90 84 }",
                Function(m) m.AnalysisOfVarianceMANOVAToolStripMenuItem, Sub() Ui.Forms.dlgMANOVA.OK_Button.PerformClick()),
            "Wilk's Lambda = 60771.68 / 102654.466667 = 0.592002", "Test Statistic F = 1.648271", "P-value = 0.197853")
        ' four groups, two variables: Roy's root 17.998382 with r = max(2, 4 - 1) = 3, F(3, 15) = 89.991908
        Has(Job("[G1][Y1] = { 2.1 3.4 2.8 3.9 3.1 } [G1][Y2] = { 10.2 11.5 9.8 12.1 10.9 } [G2][Y1] = { 4.5 5.1 3.9 4.8 } [G2][Y2] = { 12.5 13.1 11.0 12.2 }" &
                " [G3][Y1] = { 3.3 2.9 3.8 3.5 4.1 3.0 } [G3][Y2] = { 14.0 13.2 15.1 14.4 13.9 12.8 } [G4][Y1] = { 5.5 6.1 5.2 5.9 } [G4][Y2] = { 9.9 10.4 11.2 10.1 }",
                Function(m) m.AnalysisOfVarianceMANOVAToolStripMenuItem, Sub() Ui.Forms.dlgMANOVA.OK_Button.PerformClick()),
            "Roy's Largest Root       17.9984", "89.99       3      15")
    End Sub

    <Fact>
    Public Sub PrincipalComponentsOfCorrelationAndCovariance()
        ' numpy: eigenvalues of the correlation matrix 2.0719 0.8676 0.0605; first PC score 1.93
        Has(Job(Pca, Function(m) m.PrincipalComponentAnalysisToolStripMenuItem, Sub() Ui.Forms.dlgPCA.OK_Button.PerformClick()),
            "1        2.07        0.69        0.69 *", "2        0.87        0.29        0.98 *", "1      1.93      0.85     -0.16")
        ' eigenvalues of the sample covariance matrix 105.06 57.24 2.83
        Has(Job(Pca, Function(m) m.PrincipalComponentAnalysisToolStripMenuItem,
                Sub()
                    Ui.Forms.dlgPCA.radioCovariance.Checked = True
                    Ui.Forms.dlgPCA.radioCenterData.Checked = True
                    Ui.Forms.dlgPCA.OK_Button.PerformClick()
                End Sub),
            "105.06", "57.24", "2.83")
    End Sub

    <Fact>
    Public Sub DistributionTables()
        Has(Job("", Function(m) m.StandardNormalDistributionToolStripMenuItem, Sub() Ui.Forms.dlgZcurve.OK_Button.PerformClick()),
            "1.0 |  .3413  .3438")
        ' P(-1 < Z < 1.5) = 0.774538
        Has(Job("", Function(m) m.StandardNormalDistributionToolStripMenuItem,
                Sub()
                    Ui.Forms.dlgZcurve.RadioButton5.Checked = True
                    Ui.Forms.dlgZcurve.TextBox1.Text = "-1"
                    Ui.Forms.dlgZcurve.TextBox2.Text = "1.5"
                    Ui.Forms.dlgZcurve.OK_Button.PerformClick()
                End Sub), "P (-1.0 < Z < 1.5) = 0.774538")
        Has(Job("", Function(m) m.StudentsTDistributionToolStripMenuItem,
                Sub()
                    Ui.Forms.dlgTcurve.radioTableWithDF.Checked = True
                    Ui.Forms.dlgTcurve.TextBox1.Text = "10"
                    Ui.Forms.dlgTcurve.OK_Button.PerformClick()
                End Sub), "2.228")
        ' chi-square(7) right tail 0.05 = 14.067; F(3, 12) right of 3.5 = 0.049641
        Has(Job("", Function(m) m.ChiSquareDistributionToolStripMenuItem, Sub() Ui.Forms.dlgChi2Curve.OK_Button.PerformClick()),
            "7 |    0.989    1.239    1.690    2.167   14.067")
        Has(Job("", Function(m) m.FDistributionToolStripMenuItem,
                Sub()
                    Ui.Forms.dlgFcurve.RadioButton2.Checked = True
                    Ui.Forms.dlgFcurve.TextBox3.Text = "3"
                    Ui.Forms.dlgFcurve.TextBox4.Text = "12"
                    Ui.Forms.dlgFcurve.TextBox5.Text = "3.5"
                    Ui.Forms.dlgFcurve.OK_Button.PerformClick()
                End Sub), "0.0496")
    End Sub

    <Fact>
    Public Sub BinomialPoissonAndUTables()
        ' binomial N = 15, p = 0.4: P(6) = 0.207
        Has(Job("", Function(m) m.BinomialProbabilitiesToolStripMenuItem,
                Sub()
                    Ui.Forms.dlgBiProbTable.txtN.Text = "15"
                    Ui.Forms.dlgBiProbTable.radioExact.Checked = True
                    Ui.Forms.dlgBiProbTable.OK_Button.PerformClick()
                End Sub), "N = 15", "0.207")
        ' Poisson m = 0.1: P(X <= 0) = e^-0.1 = 0.905
        Has(Job("", Function(m) m.PoissonTableToolStripMenuItem, Sub() Ui.Forms.dlgPoissonTable.OK_Button.PerformClick()),
            "0    |  0.905  0.819  0.741")
        ' Mann-Whitney critical U, one-tailed 5 %: n1 = n2 = 10 gives 27
        Has(Job("", Function(m) m.UTableToolStripMenuItem, Sub() Ui.Forms.dlgUtable.OK_Button.PerformClick()),
            "10 |      -      1      4      7     11     14     17     20     24     27")
    End Sub

    Private Shared Function Numbers(ByVal text As String) As Double()
        Dim inside As String = text.Substring(text.IndexOf("{") + 1, text.IndexOf("}") - text.IndexOf("{") - 1)
        Return inside.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) Double.Parse(s, Globalization.CultureInfo.InvariantCulture)).ToArray()
    End Function

    <Fact>
    Public Sub RandomNumbers()
        Dim r() As Double = Numbers(Job("", Function(m) m.RandomNumbersToolStripMenuItem,
                                        Sub()
                                            Ui.Forms.dlgRandomNumber.txtFrom.Text = "5"
                                            Ui.Forms.dlgRandomNumber.txtTo.Text = "8"
                                            Ui.Forms.dlgRandomNumber.txtHowMany.Text = "40"
                                            Ui.Forms.dlgRandomNumber.OK_Button.PerformClick()
                                        End Sub))
        Assert.Equal(40, r.Length)
        Assert.All(r, Sub(x) Assert.True(x >= 5 AndAlso x <= 8 AndAlso x = Math.Floor(x)))
        ' negative bounds stay negative
        r = Numbers(Job("", Function(m) m.RandomNumbersToolStripMenuItem,
                        Sub()
                            Ui.Forms.dlgRandomNumber.txtFrom.Text = "-8"
                            Ui.Forms.dlgRandomNumber.txtTo.Text = "-5"
                            Ui.Forms.dlgRandomNumber.txtHowMany.Text = "40"
                            Ui.Forms.dlgRandomNumber.OK_Button.PerformClick()
                        End Sub))
        Assert.All(r, Sub(x) Assert.True(x >= -8 AndAlso x <= -5))
        ' 400 draws of N(50, 10): the mean is within 3 of 50 (six standard errors)
        r = Numbers(Job("", Function(m) m.RandomNumbersFromNormalDistributionToolStripMenuItem,
                        Sub()
                            Ui.Forms.dlgRandomNumberNormal.txtMean.Text = "50"
                            Ui.Forms.dlgRandomNumberNormal.txtSD.Text = "10"
                            Ui.Forms.dlgRandomNumberNormal.txtHowMany.Text = "400"
                            Ui.Forms.dlgRandomNumberNormal.OK_Button.PerformClick()
                        End Sub))
        Assert.Equal(400, r.Length)
        Assert.InRange(r.Average(), 47.0, 53.0)
        ' a mean with nine significant digits is kept whole
        Has(Job("", Function(m) m.RandomNumbersFromNormalDistributionToolStripMenuItem,
                Sub()
                    Ui.Forms.dlgRandomNumberNormal.txtMean.Text = "1234567.89"
                    Ui.Forms.dlgRandomNumberNormal.txtSD.Text = "1"
                    Ui.Forms.dlgRandomNumberNormal.txtHowMany.Text = "5"
                    Ui.Forms.dlgRandomNumberNormal.OK_Button.PerformClick()
                End Sub), "WITH MEAN 1234567.89 AND")
    End Sub

    Private Shared Function After(ByVal text As String, ByVal label As String) As Double
        Dim m As Match = Regex.Match(text, Regex.Escape(label) & "\s*(-?[0-9.]+)")
        Assert.True(m.Success, label)
        Return Double.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub StudySimulationsAndProbabilities()
        ' means of 30 dice: expected 3.5, standard error of the mean of 100 means 0.031
        Assert.InRange(After(Job("", Function(m) m.CentralLimitTheoremToolStripMenuItem, Sub() Ui.Forms.dlgCLT.OK_Button.PerformClick()),
                             "Mean of the sample means ="), 3.3, 3.7)
        ' sums of 5 squared normals: chi-square(5), mean 5, standard error 0.1 over 1000 repeats
        Assert.InRange(After(Job("", Function(m) m.ChiSquareDistributionToolStripMenuItem1, Sub() Ui.Forms.dlgStudyChiSq.OK_Button.PerformClick()),
                             "Mean ="), 4.5, 5.5)
        ' scipy binom.pmf(3, 10, 0.3) = 0.266828, poisson.pmf(2, 2.5) = 0.256516
        Has(Job("", Function(m) m.BinomialProbabilityToolStripMenuItem,
                Sub()
                    Ui.Forms.dlgBinom.txtN.Text = "10"
                    Ui.Forms.dlgBinom.txtP.Text = "0.3"
                    Ui.Forms.dlgBinom.OK_Button.PerformClick()
                End Sub), "P(X =   3) = 0.2668")
        Has(Job("", Function(m) m.PoissonProbabilityToolStripMenuItem,
                Sub()
                    Ui.Forms.dlgPoisson.txtM.Text = "2.5"
                    Ui.Forms.dlgPoisson.OK_Button.PerformClick()
                End Sub), "P(X =   2) = 0.2565")
        ' m = 200: the table reaches past the mean, so P(X >= 0) = 1
        Has(Job("", Function(m) m.PoissonProbabilityToolStripMenuItem,
                Sub()
                    Ui.Forms.dlgPoisson.txtM.Text = "200"
                    Ui.Forms.dlgPoisson.OK_Button.PerformClick()
                End Sub), "P(X >=  0) = 1.0000")
    End Sub

    <Fact>
    Public Sub InverseMatrix()
        ' numpy: det 18, inverse = [[11 -4 1] [-4 8 -2] [1 -2 5]] / 18
        Has(Job("[R1] = { 2 1 0 } [R2] = { 1 3 1 } [R3] = { 0 1 4 }", Function(m) m.InverseToolStripMenuItem),
            "DETERMINANT = 18", "1/18 {     -4      8     -2 }")
        ' inverse [[4 -1] [-1 0.5]]: the check multiplies by it, not by its rounded adjugate
        Dim check As String = Job("{ 0.5 1 } { 1 4 }", Function(m) m.InverseToolStripMenuItem)
        Has(check.Substring(check.IndexOf("FOR CHECKING")), "{     1     0 }", "{     0     1 }")
        Has(Job("{ 1 2 } { 2 4 }", Function(m) m.InverseToolStripMenuItem), "Inverse matrix does not exist!")
        ' cofactors in exact fractions (python): det 9999950000, adjugate row 1 = (2500000000 -50000 0),
        ' beyond the Integer range
        Has(Job("[R1] = { 4 1 0 } [R2] = { 1 50000 0 } [R3] = { 0 0 50000 }", Function(m) m.InverseToolStripMenuItem),
            "DETERMINANT = 9999950000", "{          2.5e9         -50000              0 }", "1/9999950000 {         -50000         200000              0 }")
    End Sub

    <Fact>
    Public Sub OptionsSetSeparatorAndDecimalsForLaterReportsAndTheSavedSettings()
        Job("", Function(m) m.OptionsToolStripMenuItem1,
            Sub()
                ' the list still shows points when the separator is changed in the same visit
                Ui.Forms.dlgOptions.cboSeparator.Text = "Comma"
                Ui.Forms.dlgOptions.cboDeci.Text = "12.123"
                Ui.Forms.dlgOptions.CheckBoxFreeDeci.Checked = False
                Ui.Forms.dlgOptions.OK_Button.PerformClick()
            End Sub)
        ' mean 2.625, mean squared deviation 3.6875 / 4 = 0.921875
        Has(Job("[X] = { 1,5 2 3 4 }", Function(m) m.TableToolStripMenuItem), "2,625", "3,688", "0,922")
        Assert.Equal("Results (comma as a decimal separator)", Ui.Run(Function() Ui.Forms.frmDocu.Text))
        Dim main As frmMain = Ui.Run(Function() Ui.Forms.frmMain)
        Dim ini As String = Application.StartupPath & "\mylastset.ini"
        Ui.Run(Sub() main.GetType().GetMethod("makeLastSet", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, Nothing))
        Dim saved() As String = File.ReadAllLines(ini)
        Assert.Equal({"True", "False", "3"}, saved.Take(3).ToArray())
        ' back to point and two places through the dialog
        Job("", Function(m) m.OptionsToolStripMenuItem1,
            Sub()
                Ui.Forms.dlgOptions.cboSeparator.Text = "Point"
                Ui.Forms.dlgOptions.cboDeci.Text = "12,12"
                Ui.Forms.dlgOptions.CheckBoxFreeDeci.Checked = True
                Ui.Forms.dlgOptions.OK_Button.PerformClick()
            End Sub)
        Ui.Run(Sub() main.GetType().GetMethod("makeLastSet", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, Nothing))
        Assert.Equal({"False", "True", "2"}, File.ReadAllLines(ini).Take(3).ToArray())
    End Sub

    <Fact>
    Public Sub WindowsMenuAndRightClickMenu()
        Ui.Run(Sub()
                   Dim m As frmMain = Ui.Forms.frmMain
                   m.TileVerticalToolStripMenuItem1.PerformClick()
                   Assert.Equal(3, isWindowsCHV)
                   Assert.Equal(Ui.Forms.frmCode.Top, Ui.Forms.frmDocu.Top)
                   Assert.NotEqual(Ui.Forms.frmCode.Left, Ui.Forms.frmDocu.Left)
                   m.TileHorizontalToolStripMenuItem1.PerformClick()
                   Assert.Equal(2, isWindowsCHV)
                   Assert.Equal(Ui.Forms.frmCode.Left, Ui.Forms.frmDocu.Left)
                   Assert.NotEqual(Ui.Forms.frmCode.Top, Ui.Forms.frmDocu.Top)
                   m.CascadeToolStripMenuItem1.PerformClick()
                   Assert.Equal(1, isWindowsCHV)
                   Assert.NotEqual(Ui.Forms.frmCode.Top, Ui.Forms.frmDocu.Top)
                   ' View Data Window with no data kept reads back the last saved session's data
                   File.WriteAllText(Application.StartupPath & "\mylastjob.ini", "[B] = { 4 5 }" & vbCrLf & "[C] = { 6 7 }")
                   Ui.Forms.frmCode.richText.Text = ""
                   m.ViewDataWindowToolStripMenuItem1.PerformClick()
                   m.ViewResultWindowToolStripMenuItem1.PerformClick()
                   Assert.Equal("[B] = { 4 5 }" & vbCrLf & "[C] = { 6 7 }", Ui.Forms.frmCode.richText.Text.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf))
                   ' the right-click menu shows both windows and leaves no other window behind
                   m.ViewDataWindowToolStripMenuItem.PerformClick()
                   m.ViewResultWindowToolStripMenuItem.PerformClick()
                   Assert.True(Ui.Forms.frmCode.Visible AndAlso Ui.Forms.frmDocu.Visible)
                   Assert.Equal(2, m.MdiChildren.Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewResultWindowAfterClosingIt()
        ' Closed, shown again by View Result Window and closed again, the Results window must not
        ' paint after it is gone: that exception ended the program.
        Dim m As frmMain = Ui.Run(Function() Ui.Forms.frmMain)
        Ui.Run(Sub() Ui.Forms.frmDocu.Close())
        Ui.Run(Sub() m.ViewResultWindowToolStripMenuItem1.PerformClick())
        Ui.Run(Sub() Ui.Forms.frmDocu.Close())
        Threading.Thread.Sleep(500)
        Assert.False(m.IsDisposed)
        Has(Job("[A] = { 1 2 3 4 10 }", Function(f) f.BasicToolStripMenuItem), "Mean = 20 / 5 = 4")
    End Sub

    <Fact>
    Public Sub HelpMenu()
        Has(Job("", Function(m) m.HowToUseToolStripMenuItem), "HOW TO USE THE BRAVIVIO?")
        Has(Job("", Function(m) m.AboutBravivioToolStripMenuItem), "Bravivio v3.6")
        ' Which Test? names menu entries that exist
        Dim which As String = Job("[A] = { 1 2 }", Function(m) m.WhichTestToolStripMenuItem1)
        Has(which, "WHICH TEST?", "Parametric > Analysis of Variance > One-Way ANOVA", "Categorical > Binary Logistic Regression")
    End Sub

    ''' <summary>
    ''' Every help text of these menus shows on an empty Data window and when the Results window
    ''' starts with "help", and the example it gives is accepted by its own menu entry.
    ''' </summary>
    <Fact>
    Public Sub HelpTextsShowOnEmptyDataAndOnHelpAndTheirExamplesRun()
        Dim items As New List(Of Func(Of frmMain, ToolStripItem)) From {
            Function(m) m.TableToolStripMenuItem, Function(m) m.CovarianceToolStripMenuItem, Function(m) m.CovarianceMatrixToolStripMenuItem1,
            Function(m) m.TTestIndependentSamplesToolStripMenuItem, Function(m) m.PairedTTestToolStripMenuItem1, Function(m) m.OneWayANOVAToolStripMenuItem1,
            Function(m) m.TwoWayANOVAnoRepetitionToolStripMenuItem1, Function(m) m.TwoWayANOVArepetitionToolStripMenuItem1, Function(m) m.OneWayANCOVAToolStripMenuItem1,
            Function(m) m.McNemarTestToolStripMenuItem, Function(m) m.CochranQTestToolStripMenuItem, Function(m) m.ContingencyCoefficientToolStripMenuItem,
            Function(m) m.ChiSquareHomogeneityTestToolStripMenuItem, Function(m) m.SimpleLogisticRegressionToolStripMenuItem, Function(m) m.GTestOfIndependenceToolStripMenuItem,
            Function(m) m.GTestOfGoodnessOfFitToolStripMenuItem, Function(m) m.AnalysisOfVarianceMANOVAToolStripMenuItem,
            Function(m) m.PrincipalComponentAnalysisToolStripMenuItem, Function(m) m.InverseToolStripMenuItem}
        For Each item In items
            Dim help As String = Job("", item)
            Assert.Matches("^\s*HOW TO USE THE ", help)
            Ui.Run(Sub()
                       Ui.Forms.frmCode.richText.Text = "{ 1 2 3 }"
                       Ui.Forms.frmDocu.richText.Text = "Help me"
                       item(Ui.Forms.frmMain).PerformClick()
                   End Sub)
            Assert.Equal(help, Ui.Results())
            Dim example As String = String.Join(vbCrLf, help.Split(New String() {vbCrLf}, StringSplitOptions.None).Where(Function(l) l.StartsWith("    [")))
            Dim result As String = Job(example, item)
            Dim dialogs As Integer = Ui.Run(Function() Ui.Forms.frmMain.MdiChildren.Count(Function(f) f.Visible AndAlso f.Name.StartsWith("dlg")))
            Assert.True(dialogs = 1 OrElse (result.Length > 0 AndAlso Not result.Contains("HOW TO USE")), help)
            ' a dialog left open is cancelled, which drops the text it had put aside
            Ui.Run(Sub()
                       For Each f As Form In Ui.Forms.frmMain.MdiChildren.Where(Function(x) x.Name.StartsWith("dlg")).ToArray()
                           Find(Of Button)(f, "Cancel").PerformClick()
                       Next
                   End Sub)
        Next
    End Sub

    <Fact>
    Public Sub DataThatFailTheChecksShowTheLayoutHelp()
        Has(Job("[X] = { 1 2 3 } [Y] = { 4 5 6 7 }", Function(m) m.CovarianceToolStripMenuItem), "Two samples must have the same number of elements!", "DATA FORMAT")
        Has(Job("{ 1 2 3 } { 4 5 6 }", Function(m) m.InverseToolStripMenuItem), "DATA FORMAT")
        Has(Job("[A] = { 1 2 3 }", Function(m) m.OneWayANOVAToolStripMenuItem1), "AT LEAST TWO GROUPS OF DATA ARE REQUIRED!", "DATA FORMAT")
        Has(Job("{ 1 2 3 } { 4 5 6 }", Function(m) m.TwoWayANOVArepetitionToolStripMenuItem1), "DATA FORMAT")
        Has(Job("{ 1 2 3 } { 0 1 2 }", Function(m) m.SimpleLogisticRegressionToolStripMenuItem), "HOW TO USE THE BINARY LOGISTIC REGRESSION?")
    End Sub

End Class
