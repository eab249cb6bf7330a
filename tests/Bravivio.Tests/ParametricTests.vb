''' <summary>
''' The Parametric menu, the simple and multiple regressions and the one-sample nonparametric tests
''' (frmMain.ParametricMenu.vb), driven through their dialogs. Expected figures were worked out apart from the
''' program (scipy/numpy, or by hand where the comment says so).
''' </summary>
Public Class ParametricTests

    Private Const A As String = "[A] = { 61 64 58 72 66 69 63 70 67 65 }"
    Private Const XY As String = "[X] = { 1 2 3 4 5 6 7 8 }" & vbCrLf & "[Y] = { 3.1 4.9 7.2 8.8 11.1 13.0 14.8 17.2 }"
    Private Const W As String = "[W] = { 12 18 7 25 16 30 22 9 28 19 }"

    ''' <summary>
    ''' Starts from the program's own number settings, whatever decimals an earlier test of the
    ''' run chose.
    ''' </summary>
    Public Sub New()
        Ui.Run(Sub()
                   isDecimalComma = False
                   bFreeDeci = False
                   iDeci = 2
                   iDeciP = 4
               End Sub)
    End Sub

    ''' <summary>The Results window, with its lines joined by vbLf.</summary>
    Private Shared Function R() As String
        Return Ui.Results().Replace(vbCr, "")
    End Function

    ''' <summary>The number printed right after the last place where label stands in the Results window.</summary>
    Private Shared Function After(ByVal label As String) As Double
        Dim s As String = R()
        Dim i As Integer = s.LastIndexOf(label)
        Assert.True(i >= 0, "not in the Results window: " & label)
        Dim m = Text.RegularExpressions.Regex.Match(s.Substring(i + label.Length), "^\s*(-?[0-9.]+(e-?[0-9]+)?)")
        Return Double.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The dialog a menu entry opened (an MDI child other than the Data, Results and graph windows).</summary>
    Private Shared Function OpenDialog() As Form
        Return Ui.Run(Function() Ui.Forms.frmMain.MdiChildren.FirstOrDefault(
            Function(f) Not (TypeOf f Is frmCode OrElse TypeOf f Is frmDocu OrElse TypeOf f Is frmGraph)))
    End Function

    ''' <summary>Fills the open dialog as the user does and clicks its OK button.</summary>
    Private Shared Sub Ok(Of T As Form)(Optional ByVal fill As Action(Of T) = Nothing)
        Dim dlg As T = CType(OpenDialog(), T)
        Ui.Run(Sub()
                   If fill IsNot Nothing Then fill(dlg)
                   Ui.Find(Of Button)(dlg, "OK").PerformClick()
               End Sub)
    End Sub

    ''' <summary>The text a data-format help routine writes, as the Results window shows it alone.</summary>
    Private Shared Function Shown(ByVal help As Action) As String
        Ui.Run(Sub()
                   Ui.Forms.frmDocu.richText.Text = ""
                   sDocu = ""
                   help()
               End Sub)
        Return R()
    End Function

    ''' <summary>The menu item of frmMain with this name.</summary>
    Private Shared Function Entry(ByVal name As String) As Func(Of frmMain, ToolStripItem)
        Return Function(m) CType(GetType(frmMain).GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m), ToolStripItem)
    End Function

    Private Shared Sub ClearGraph()
        Ui.Run(Sub() Ui.Forms.frmGraph.PictureBox1.Image = Nothing)
    End Sub

    Private Shared Function Drawn() As Boolean
        Return Ui.Run(Function() Ui.Forms.frmGraph.PictureBox1.Image IsNot Nothing AndAlso Ui.Forms.frmGraph.Visible)
    End Function

    <Fact>
    Public Sub FindZValues()
        Ui.Menu("[A] = { 62 70 75 81 92 }", Function(m) m.FindZValuesToolStripMenuItem1)
        ' Mean 76, population SD 10.139033, sample SD 11.335784: 92 gives 1.58 and 1.41.
        Assert.Contains("population SD = 10.139033" & vbLf & "  { -1.38 -0.59 -0.10 0.49 1.58 }", R())
        Assert.Contains("sample SD = 11.335784" & vbLf & "  { -1.24 -0.53 -0.09 0.44 1.41 }", R())
    End Sub

    <Fact>
    Public Sub NormalityTestsEachTestAndTheCharts()
        ClearGraph()
        Ui.Menu(A, Function(m) m.NormalityTestToolStripMenuItem)
        Ok(Of dlgNormalityTest)(Sub(d) d.chkGraphic.Checked = True)
        Dim s As String = R()
        ' Shapiro-Wilk with the tabled a(n, i) of n = 10: ax = 0.5739 * 14 + 0.3291 * 9 + ... = 12.688.
        Assert.Contains("W = (12.69)^2 / 162.50 = 0.9907", s)
        Assert.Contains("W = 0.9906  (using Algorithm AS R94)" & vbLf & "    P = 0.9975", s)
        ' Jarque-Bera from the sample skewness and excess kurtosis (G1, G2): 0.1278, p = 0.9381.
        Assert.Contains("= 0.13" & vbLf & "    p  = 0.9381", s)
        Assert.Contains("Dmax = 0.09", s)
        Assert.Contains("q = 3.29", s)
        Assert.Contains("D = 0.28", s)
        Assert.Contains("Z(s) = -0.33" & vbLf & "      P = 0.7433", s)
        Assert.Contains("Z(k) = -0.09" & vbLf & "      P = 0.9286", s)
        Assert.Contains("= 0.12" & vbLf & "      P = 0.9440", s)
        ' Ryan-Joiner: r of the sorted data with the normal scores at (i - 3/8) / (n + 1/4).
        Assert.Contains("      = 0.996655", s)
        Assert.True(Drawn())
    End Sub

    <Fact>
    Public Sub ConfidenceIntervalForTheMean()
        Ui.Menu(A, Function(m) m.ConfidienceIntervalForMeanToolStripMenuItem)
        Ok(Of dlgCI)()
        Assert.Contains("95% Confidence Interval: (62.460317, 68.539683)", R())
    End Sub

    <Fact>
    Public Sub TestForAPopulationMeanGreaterThan()
        Ui.Menu(A, Function(m) m.OneGroupTTestToolStripMenuItem)
        Ok(Of dlgOneT)(Sub(d)
                           d.txtHypoMean.Text = "62"
                           d.cboWhich.Text = "is greater than"
                       End Sub)
        Assert.Equal(2.604729, After("Test Statistic(TS) = (65.5 - 62) / 1.34371 ="), 0.000001)
        Assert.Equal(0.004597, After("P(Z>2.604729) ="), 0.000001)
        Assert.Equal(0.014258, After("P(t>2.604729) ="), 0.000001)
        ' an SD box holding no number falls back to the sample SD
        Ui.Menu(A, Function(m) m.OneGroupTTestToolStripMenuItem)
        Ok(Of dlgOneT)(Sub(d)
                           d.txtHypoMean.Text = "62"
                           d.txtSD.Text = "unknown"
                       End Sub)
        Assert.Equal(2.604729, After("Test Statistic(TS) = (65.5 - 62) / 1.34371 ="), 0.000001)
    End Sub

    <Fact>
    Public Sub ConfidenceIntervalForTheStandardDeviation()
        Ui.Menu(A, Function(m) m.ConfidenceIntervalForStandardDeviationToolStripMenuItem)
        Ok(Of dlgCIforSD)()
        Assert.Equal(2.922738, After("Lower limit = (8.542395)^0.5 ="), 0.00001)
        Assert.Equal(7.757352, After("Upper limit = (60.176544)^0.5 ="), 0.00001)
    End Sub

    <Fact>
    Public Sub ChiSquareTestForVariance()
        Ui.Menu(A, Function(m) m.ChiSquareTestForVarianceToolStripMenuItem)
        Ok(Of dlgVarianceChiSquare)(Sub(d) d.txtHypoVar.Text = "10")
        ' (10 - 1) * 18.055556 / 10 = 16.25; two-sided p = 2 * P(chi2(9) > 16.25) = 0.123682.
        Assert.Contains("Chi-Sq = (10 - 1)(18.055556) / 10 = 16.25", R())
        Assert.Equal(2.70039, After("Chi-Sq(0.975, 9) ="), 0.00001)
        Assert.Equal(19.022768, After("Chi-Sq(0.025, 9) ="), 0.00001)
        Assert.Equal(0.123682, After("p ="), 0.000001)
        Assert.Contains("Fail to reject the null hypothesis at the 0.05", R())
    End Sub

    <Fact>
    Public Sub ChiSquareTestForVarianceOneSidedAndCancel()
        Ui.Menu(A, Function(m) m.ChiSquareTestForVarianceToolStripMenuItem)
        Ok(Of dlgVarianceChiSquare)(Sub(d)
                                        d.txtHypoVar.Text = "10"
                                        d.cboWhich.Text = "is greater than"
                                    End Sub)
        Assert.Contains("Ha: Population variance is greater than 10.", R())
        Assert.Equal(16.918978, After("Chi-Sq(0.05, 9) ="), 0.00001)
        Assert.Equal(0.061841, After("P(Chi-Sq > 16.25) ="), 0.000001)
        Ui.Menu(A, Function(m) m.ChiSquareTestForVarianceToolStripMenuItem)
        Ok(Of dlgVarianceChiSquare)(Sub(d)
                                        d.txtHypoVar.Text = "50"
                                        d.cboWhich.Text = "is less than"
                                        d.cboSigLevel.Text = "1%"
                                    End Sub)
        ' 9 * 18.055556 / 50 = 3.25; P(chi2(9) < 3.25) = 0.046447, not below 0.01.
        Assert.Equal(2.087901, After("Chi-Sq(0.99, 9) ="), 0.00001)
        Assert.Equal(0.046447, After("P(Chi-Sq < 3.25) ="), 0.000001)
        Assert.Contains("Fail to reject the null hypothesis at the 0.01 significance level.", R())
        Ui.Menu(A, Function(m) m.ChiSquareTestForVarianceToolStripMenuItem)
        Ui.Run(Sub() Ui.Find(Of Button)(OpenDialog(), "Cancel").PerformClick())
        Assert.Equal("", R())
        Assert.True(Ui.Run(Function() Ui.Forms.frmCode.Enabled AndAlso OpenDialog() Is Nothing))
    End Sub

    <Fact>
    Public Sub FTestForEqualityOfTwoVariances()
        Ui.Menu(XY, Function(m) m.FtestForEqualityOfTwoVariancesToolStripMenuItem)
        Ok(Of dlgFtest)()
        Assert.Equal(0.250017, After("F-value = 6 / 23.998393 ="), 0.000001)
        Assert.Equal(0.087637, After("P(<F or >1/F) ="), 0.000001)
    End Sub

    <Fact>
    Public Sub BartlettsTestForThreeVariances()
        Ui.Menu("[A] = { 20.1 19.8 20.4 20.0 19.7 20.3 }" & vbCrLf & "[B] = { 20.6 19.2 20.9 19.5 20.8 19.1 20.2 }" & vbCrLf &
                "[C] = { 20.2 20.0 20.5 19.9 20.1 }", Function(m) m.ToolStripMenuItem1)
        Ok(Of dlgVarianceBartlett)()
        Assert.Contains("Ho: All 3 population variances are equal.", R())
        Assert.Matches("Test Statistic \(TS\) = [^\n]* = 7\.7898", R())
        Assert.Equal(0.020345, After("P(>TS) ="), 0.000001)
    End Sub

    <Fact>
    Public Sub PearsonCorrelation()
        Ui.Menu("[Height] = { 160 165 170 175 180 185 }" & vbCrLf & "[Weight] = { 55 60 63 70 72 80 }", Function(m) m.PearsonCorrelationToolStripMenuItem)
        Ok(Of dlgPearsonCorr)()
        Assert.Equal(0.990064, After("r^2 = ("), 0.000001)
        Assert.Equal(14.081729, After("^ 0.5 " & vbLf & "      = "), 0.00001)
        Assert.Contains("Two variables are related.", R())
    End Sub

    <Theory>
    <InlineData("LinearToolStripMenuItem", "3.1 4.9 7.2 8.8 11.1 13.0 14.8 17.2", "Y = 1.017857 + 1.99881X")>
    <InlineData("QuadraticToolStripMenuItem", "2.1 4.8 10.2 16.9 26.1 37.0 50.2 64.9", "Y = 0.960714 + 0.034524X + 0.996429X^2")>
    <InlineData("CubicToolStripMenuItem", "1.2 8.1 26.8 64.3 125.2 215.9 343.1 512.4", "Y = 0.164286 - 0.000902X - 0.017424X^2 + 1.002525X^3")>
    <InlineData("RationalToolStripMenuItem", "9.8 5.1 3.4 2.6 2.0 1.7 1.5 1.3", "Y = 1 / (0.007926 + 0.095488X)")>
    <InlineData("SquareRootToolStripMenuItem", "1.4 2.0 2.4 2.8 3.1 3.5 3.7 4.0", "Y = (-0.109643 + 1.999643X) ^ 0.5")>
    <InlineData("CubeRootToolStripMenuItem", "7.0 7.3 7.7 8.4 11.6 12.3 12.7 13.0", "Y = 10 + (-35.144143 + 7.80981X) ^ (1/3)")>
    <InlineData("ExponentialToolStripMenuItem", "2.7 7.4 20.1 54.6 148.4 403.4 1096.6 2981.0", "Y = e ^ (-0.002584 + 1.000444X)")>
    <InlineData("LogarithmicToolStripMenuItem", "1.0 2.4 3.2 3.7 4.2 4.5 4.9 5.1", "Y = 1.011096 + 1.971902 * LN(X)")>
    <InlineData("LogisticSigmoidToolStripMenuItem", "2 5 12 26 48 70 85 93", "Y = 100 / (1 + e ^ (4.78915 - 0.931308X))")>
    Public Sub SimpleRegressionReportAndChart(ByVal item As String, ByVal y As String, ByVal equation As String)
        ClearGraph()
        Ui.Menu("[X] = { 1 2 3 4 5 6 7 8 }" & vbCrLf & "[Y] = { " & y & " }", Entry(item))
        Ok(Of Form)(Sub(d)
                        Ui.Find(Of CheckBox)(d, "Show Graphic Result").Checked = True
                        ' The sigmoid's theoretical maximum M, so that LN(100 / Y - 1) = A + BX is fitted.
                        If TypeOf d Is dlgRegSimpleSigmoid Then CType(d, dlgRegSimpleSigmoid).TextBoxMax.Text = "100"
                    End Sub)
        Assert.Contains(equation, R())
        Assert.True(Drawn())
    End Sub

    <Theory>
    <InlineData("LinearToolStripMenuItem")>
    <InlineData("QuadraticToolStripMenuItem")>
    <InlineData("SquareRootToolStripMenuItem")>
    <InlineData("LogarithmicToolStripMenuItem")>
    <InlineData("CubicToolStripMenuItem")>
    <InlineData("RationalToolStripMenuItem")>
    <InlineData("ExponentialToolStripMenuItem")>
    Public Sub SimpleRegressionWithEqualY(ByVal item As String)
        Ui.Menu("[X] = { 1 2 3 4 5 6 7 8 }" & vbCrLf & "[Y] = { 5 5 5 5 5 5 5 5 }", Entry(item))
        Ok(Of Form)()
        Assert.Contains("PERFECT REGRESSION!", R())
    End Sub

    <Fact>
    Public Sub SigmoidRegressionWithAWiderYAxis()
        Ui.Menu("[X] = { 1 2 3 4 5 6 7 8 }" & vbCrLf & "[Y] = { 2 5 12 26 48 70 85 93 }", Function(m) m.LogisticSigmoidToolStripMenuItem)
        Ok(Of dlgRegSimpleSigmoid)(Sub(d) d.TextBoxMaxY.Text = "200")
        ' The program's search for M in [93, 186], redone in python: M = 98.505465 (SSE 0.1154; a scan
        ' of M puts the least SSE at 98.51), LN(M / Y - 1) = 4.841477 - 0.956663X.
        Assert.Equal(98.505465, After("Y = "), 0.0001)
    End Sub

    <Fact>
    Public Sub ExponentialRegressionWithANegativeMinimum()
        Ui.Menu("[X] = { 1 2 3 4 5 6 }" & vbCrLf & "[Y] = { -2 0.5 4 9 17 30 }", Function(m) m.ExponentialToolStripMenuItem)
        Ok(Of dlgRegSimpleExponential)(Sub(d) d.TextBoxLowerLimit.Text = "-5")
        ' Least squares of ln(Y + 5) on X (every Y + 5 > 0); Yp = -5 + e ^ (A + B), -1.76 for X = 1.
        Assert.Contains("Ln(Y + 5) = 0.692566 + 0.482411X", R())
        Assert.Contains("-2           -1.76" & vbLf, R())
    End Sub

    <Fact>
    Public Sub MultipleLinearRegression()
        ClearGraph()
        Ui.Menu("[X1] = { 1 2 3 4 5 6 7 8 }" & vbCrLf & "[X2] = { 3 1 4 2 6 5 8 7 }" & vbCrLf & "[Y] = { 9 8 14 12 20 19 26 25 }",
                Function(m) m.LinearToolStripMenuItem1)
        Ok(Of dlgRegMultiLinear)(Sub(d) d.CheckBoxGraphic.Checked = True)
        Assert.Contains("Y = 3.358766 + 1.331169(X1) + 1.616883(X2)", R())
        Assert.Contains("R Sq = 99.7%", R())
        Assert.True(Drawn())
        Ui.Menu("[X1] = { 1 2 3 4 5 6 7 8 }" & vbCrLf & "[X2] = { 4 4 4 4 4 4 4 4 }" & vbCrLf & "[Y] = { 9 8 14 12 20 19 26 25 }",
                Function(m) m.LinearToolStripMenuItem1)
        Ok(Of dlgRegMultiLinear)()
        ' X2 all 4: its plot against Y puts every pair in column 0, on rows Int((Y - 8) / (18 / 24))
        ' = 1, 0, 8, 5, 16, 14, 24, 22 (by hand), so the top row (Y 26) and the bottom row (Y 8)
        ' each hold one. Then X'X, with a column that is 4 times the intercept's, has no inverse.
        Assert.Contains("  Y +1" & Space(60) & "+ 26.00" & vbLf, R())
        Assert.Contains("    +1" & Space(60) & "+ 8.00" & vbLf, R())
        Assert.Contains("ERROR IN FINDING INVERSE MATRIX", R())
    End Sub

    <Fact>
    Public Sub RegressionWithTwoInteractiveVariables()
        Ui.Menu("[X1] = { 1 2 3 4 5 6 7 8 }" & vbCrLf & "[X2] = { 3 1 4 2 6 5 8 7 }" & vbCrLf & "[Y] = { 8 7 20 14 38 37 64 62 }",
                Function(m) m.TwoToolStripMenuItem)
        Ok(Of dlgRegMultiLinearInteract)()
        Assert.Contains("Y = 2.076192 + 0.708694(X1) + 1.280122(X2) + 0.821285(X1)(X2)", R())
    End Sub

    <Fact>
    Public Sub RandomnessTestForSequence()
        Ui.Menu("[S] = { 12 15 11 18 14 19 13 17 16 10 20 15 }", Function(m) m.RandomnessTestForSequenceToolStripMenuItem)
        Ok(Of dlgRandom1)()
        Dim s As String = R()
        ' By hand: the two 15s (median and mean) drop out; BBABABAABA has 8 runs, mu = 6,
        ' sigma = (2 * 25 * 40 / (100 * 9)) ^ 0.5 = 1.49; exact P(R >= 8) = 42 / 252.
        Assert.Contains("RUN     = 8", s)
        Assert.Contains("P > |Z| = 0.1797", s)
        Assert.Contains("P(RUN>=8) = 0.1667", s)
        ' Runs up and down: 10 runs, mu = 23 / 3, sigma = (163 / 90) ^ 0.5, p = 0.0829.
        Assert.Contains("P>|Z| = 0.0829", s)
        ' 5 rises (12-15, 11-18, 14-19, 13-17, 10-20) and 6 falls.
        Assert.Contains("Up    = 5", s)
        Assert.Contains("Down  = 6", s)
        ' BBB AAAAA BB about the median and the mean (both 5.5): 3 runs of n1 = n2 = 5. Exact
        ' P(R <= 3) = (2 + 8) / C(10, 5) = 10 / 252 = 0.0397 is the smaller tail, so the two-sided
        ' p-value 0.0794 does not reject at 5%.
        Ui.Menu("[S] = { 1 2 3 6 7 8 9 10 4 5 }", Function(m) m.RandomnessTestForSequenceToolStripMenuItem)
        Ok(Of dlgRandom1)()
        s = R()
        Assert.Contains("P(RUN<=3) = 0.0397" & vbLf & "    P(RUN>=3) = 0.9921" & vbLf & vbLf & "    Fail to reject", s)
        Assert.Contains("P(Run<=3) = 0.0397" & vbLf & "    P(Run>=3) = 0.9921" & vbLf & vbLf & "    Fail to reject", s)
    End Sub

    <Fact>
    Public Sub OneSampleSignTestGreaterThan()
        Ui.Menu(W, Function(m) m.OneSampleSignTestToolStripMenuItem)
        Ok(Of dlgSignTest)(Sub(d)
                               d.txtHypoMedian.Text = "10"
                               d.cboWhich.Text = "is greater than"
                           End Sub)
        ' 8 of 10 values above 10: P(B(10, 0.5) >= 8) = 56 / 1024.
        Assert.Equal(0.054688, After("P(>=8) ="), 0.000001)
    End Sub

    <Fact>
    Public Sub WilcoxonSignedRankTestOneSample()
        Ui.Menu(W, Function(m) m.WilcoxonSignedRankTestOneSampleToolStripMenuItem1)
        Ok(Of dlgWilcoxonSignedRankOneSample)(Sub(d) d.txtHypoMedian.Text = "10")
        ' T- = 1 + 3 = 4; exact p = 2 * 7 / 1024; z = (51 - 27.5) / 96.25 ^ 0.5.
        Assert.Equal(0.013672, After("P(<=4 or >=51) ="), 0.000001)
        Assert.Equal(2.395342, After("Z = (51 - 27.5) / 9.810708 ="), 0.000001)
        ' |12.2 - 10| and |7.8 - 10| tie at rank 3.5: T+ = 30.5; z = (30.5 - 18) / 51 ^ 0.5.
        Ui.Menu("[V] = { 12.2 7.8 13 15.3 11 16 14.1 8.5 }", Function(m) m.WilcoxonSignedRankTestOneSampleToolStripMenuItem1)
        Ok(Of dlgWilcoxonSignedRankOneSample)(Sub(d) d.txtHypoMedian.Text = "10")
        Assert.Equal(1.75035, After("Z = (30.5 - 18) / 7.141428 ="), 0.000001)
        ' T+ = T- = 3 of n = 3: twice P(T <= 3) = 2 * 5 / 8 is more than 1, so the p-value is 1.
        Ui.Menu("[U] = { 11 12 7 }", Function(m) m.WilcoxonSignedRankTestOneSampleToolStripMenuItem1)
        Ok(Of dlgWilcoxonSignedRankOneSample)(Sub(d) d.txtHypoMedian.Text = "10")
        Assert.Equal(1, After("P(<=3 or >=3) ="), 0.000001)
    End Sub

    <Fact>
    Public Sub WilcoxonSignedRankTestOneSampleLessThan()
        Ui.Menu("[A] = { 5.1 6.3 4.8 7.2 6.9 5.5 8.1 7.7 }", Function(m) m.WilcoxonSignedRankTestOneSampleToolStripMenuItem1)
        Ok(Of dlgWilcoxonSignedRankOneSample)(Sub(d)
                                                  d.txtHypoMedian.Text = "7.4"
                                                  d.cboWhich.Text = "is less than"
                                              End Sub)
        ' T+ = 2 + 4 = 6; exact P(T+ <= 6 | n = 8) = 14 / 256, not below 0.05.
        Assert.Contains("P(<=6) = 0.054688" & vbLf & vbLf & "    Fail to reject the null hypothesis", R())
    End Sub

    <Fact>
    Public Sub RandomnessTestForTwoSamples()
        Ui.Menu("[A] = { 23 31 18 27 35 22 }" & vbCrLf & "[B] = { 29 41 38 33 45 36 40 }", Function(m) m.RandomnessTestForTwoSamplesToolStripMenuItem)
        Ok(Of dlgRandom2)()
        ' Sorted together: 1111 2 1 2 1 22222, 6 runs; exact P(R <= 6) for 6 and 7 = 508 / 1716.
        Assert.Contains("Run = 6", R())
        Assert.Equal(0.296037, After("P(Run<=6) ="), 0.000001)
    End Sub

    ''' <summary>
    ''' Every menu entry of frmMain.ParametricMenu.vb shows its help text on an empty Data window, and the
    ''' example data of that text run through the entry to a report.
    ''' </summary>
    <Fact>
    Public Sub HelpOnEmptyDataAndItsExampleRuns()
        For Each item As String In {"FindZValuesToolStripMenuItem1", "NormalityTestToolStripMenuItem", "ConfidienceIntervalForMeanToolStripMenuItem",
                "OneGroupTTestToolStripMenuItem", "PearsonCorrelationToolStripMenuItem", "ConfidenceIntervalForStandardDeviationToolStripMenuItem",
                "ChiSquareTestForVarianceToolStripMenuItem", "FtestForEqualityOfTwoVariancesToolStripMenuItem", "ToolStripMenuItem1",
                "LinearToolStripMenuItem", "QuadraticToolStripMenuItem", "CubicToolStripMenuItem", "RationalToolStripMenuItem",
                "SquareRootToolStripMenuItem", "CubeRootToolStripMenuItem", "ExponentialToolStripMenuItem", "LogarithmicToolStripMenuItem",
                "LogisticSigmoidToolStripMenuItem", "LinearToolStripMenuItem1", "TwoToolStripMenuItem", "RandomnessTestForSequenceToolStripMenuItem",
                "OneSampleSignTestToolStripMenuItem", "WilcoxonSignedRankTestOneSampleToolStripMenuItem1", "RandomnessTestForTwoSamplesToolStripMenuItem"}
            Dim menuItem As Func(Of frmMain, ToolStripItem) = Entry(item)
            Ui.Menu("", menuItem)
            Dim help As String = R()
            Assert.True(help.Contains(" HOW TO "), item)
            Dim example As String = String.Join(vbCrLf, help.Split(CChar(vbLf)).Where(Function(l) Text.RegularExpressions.Regex.IsMatch(l, "^ +\[.+\] *= *\{.*\} *$")))
            Ui.Menu(example, menuItem)
            If OpenDialog() IsNot Nothing Then Ok(Of Form)()
            Assert.True(R().Length > 200 AndAlso Not R().Contains(" HOW TO "), item & ": " & R())
        Next
    End Sub

    <Fact>
    Public Sub HelpWordInResultsAndDataThatFailTheChecks()
        ' "help" at the start of the Results window shows the help instead of the dialog.
        Ui.Run(Sub()
                   Ui.Forms.frmCode.richText.Text = XY
                   Ui.Forms.frmDocu.richText.Text = "Help, please"
                   Ui.Forms.frmMain.PearsonCorrelationToolStripMenuItem.PerformClick()
               End Sub)
        Assert.Contains(" HOW TO USE THE PEARSON CORRELATION?", R())
        Assert.Null(OpenDialog())
        ' Pairs need groups of one size.
        Ui.Menu("[A] = { 1 2 3 }" & vbCrLf & "[B] = { 4 5 }", Function(m) m.PearsonCorrelationToolStripMenuItem)
        Assert.StartsWith("All groups must have the same number of elements!", R())
        Assert.Contains(" HOW TO USE THE PEARSON CORRELATION?", R())
        Assert.Null(OpenDialog())
        ' Data that fail a check show the data layout the handler names.
        Dim layout1 As String = Shown(AddressOf dataFormat1)
        Ui.Menu("[A] = { 1 2 3", Function(m) m.WilcoxonSignedRankTestOneSampleToolStripMenuItem1)
        Assert.EndsWith(layout1, R())
        Dim layout2a As String = Shown(AddressOf dataFormat2a)
        Ui.Menu("[A] = { 1 2 3 }", Function(m) m.CubeRootToolStripMenuItem)
        Assert.EndsWith(layout2a, R())
        Dim layout3a As String = Shown(AddressOf dataFormat3a)
        Ui.Menu(XY, Function(m) m.LinearToolStripMenuItem1)
        Assert.EndsWith(layout3a, R())
        ' The interaction model reads X1, X2 and Y: two groups are turned away, not run.
        Ui.Menu(XY, Function(m) m.TwoToolStripMenuItem)
        Assert.EndsWith(layout3a, R())
        Assert.Null(OpenDialog())
    End Sub

    <Fact>
    Public Sub NormalityTestsSmallLargeAndEqualSamples()
        ' Three values: the report stays, with Ryan-Joiner's note that the sample is too small.
        Ui.Menu("[A] = { 5 7 6 }", Function(m) m.NormalityTestToolStripMenuItem)
        Ok(Of dlgNormalityTest)()
        Assert.Contains("SHAPIRO-WILK W TEST", R())
        Assert.Contains("The number of data is too samll to run the test.", R())
        ' Shapiro-Wilk of 3 values, a = (-0.7071, 0, 0.7071): W = 0.5 * 2^2 / 2 = 1.
        Assert.Contains("W = (1.41)^2 / 2.00 = 1.0000", R())
        ' n - 3 = 0: G2 and SEK fall back to g2 + 3 = 1.5 and (24 / 3) ^ 0.5, so Z = 0.53 and
        ' JB = 3 * 1.5 ^ 2 / 24 = 0.28, p = e ^ (-0.28125 / 2).
        Assert.Contains("Test Statistic (Z) = 1.50 / 2.83 = 0.53", R())
        Assert.Contains("= 0.28" & vbLf & "    p  = 0.8688", R())
        ' Every value equal: no test.
        Ui.Menu("[A] = { 5 5 5 5 }", Function(m) m.NormalityTestToolStripMenuItem)
        Ok(Of dlgNormalityTest)()
        Assert.Contains("It is not possible to do the normality test because all observations", R())
        ' 60 values: beyond the table, a(i) = m(i) / |m|; only Shapiro-Wilk chosen, at 1%.
        Dim v As String = "40 19 59 38 17 57 15 55 34 13 53 32 72 30 9 49 28 68 47 26 45 24 64 43 22 62 41 60 39 18 " &
                          "58 37 16 56 14 54 33 12 52 31 71 29 8 48 27 67 46 25 44 23 63 42 21 61 40 59 38 17 57 36"
        Ui.Menu("[B] = { " & v & " }", Function(m) m.NormalityTestToolStripMenuItem)
        Ok(Of dlgNormalityTest)(Sub(d)
                                    For Each c As CheckBox In {d.chkJarque, d.chkKS, d.chkWS, d.chkAgoD, d.chkAgoK, d.chkRJ}
                                        c.Checked = False
                                    Next
                                    d.cboSigLevel.Text = "1%"
                                End Sub)
        Dim s As String = R()
        Assert.Contains("(Significance Level = 0.01)", s)
        Assert.Contains("= 0.9711" & vbLf, s)
        Assert.Contains("W = 0.9647  (using Algorithm AS R94)" & vbLf & "    P = 0.0799", s)
        Assert.DoesNotContain("JARQUE-BERA", s)
        Assert.DoesNotContain("RYAN-JOINER", s)
    End Sub

End Class
