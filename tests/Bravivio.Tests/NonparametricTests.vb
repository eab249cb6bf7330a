''' <summary>
''' The Nonparametric and Categorical menus (frmMain.NonparametricAndCategoricalMenus.vb). The expected figures were computed apart
''' with python3 and scipy (stats.mannwhitneyu, kruskal, friedmanchisquare, ...) or, where scipy
''' has no such test, with numpy from the test's textbook formula.
''' </summary>
Public Class NonparametricTests

    Private Const Two As String = "[Female] = { 92 85 89 91 94 78 }" & vbLf & "[Male] = { 98 88 84 96 90 99 97 }"
    Private Const Three As String = "[A] = { 27 31 25 30 29 }" & vbLf & "[B] = { 33 35 30 36 }" & vbLf & "[C] = { 24 26 22 28 25 23 }"
    Private Const Apart As String = "[A] = { 3.1 4.5 2.2 5.6 6.1 3.3 }" & vbLf & "[B] = { 7.2 8.1 5.5 9.0 6.6 7.7 8.8 }"
    Private Const Spread As String = "[A] = { 10 16 18 25 30 12 }" & vbLf & "[B] = { 19 20 21 18 22 17 }"
    Private Const SkillingsMack As String = "{ 3.2 4.1 3.8 4.3 }" & vbLf & "{ 3.1 3.9 3.4 . }" & vbLf & "{ 4.3 4.7 4.5 4.6 }" & vbLf & "{ 3.5 4.2 . 4.6 }" & vbLf & "{ 3.6 4.6 4.2 4.8 }"
    Private Const Durbin As String = "{ 3 5 2 . }" & vbLf & "{ 4 6 . 1 }" & vbLf & "{ 7 . 8 3 }" & vbLf & "{ . 9 6 4 }"

    ''' <summary>Clicks the menu item with the data, sets the dialog, clicks its OK and returns the Results window.</summary>
    Private Shared Function Test(ByVal data As String, ByVal item As Func(Of frmMain, ToolStripItem), ByVal ok As Func(Of Button), Optional ByVal fill As Action = Nothing) As String
        Ui.Menu(data, item)
        Ui.Run(Sub()
                   If fill IsNot Nothing Then fill()
                   ok().PerformClick()
               End Sub)
        Return Ui.Results()
    End Function

    Private Shared Sub Has(ByVal r As String, ParamArray ByVal parts() As String)
        For Each p As String In parts
            Assert.Contains(p, r)
        Next
    End Sub

    Private Shared Function IsOpen(Of T As Form)() As Boolean
        Return Ui.Run(Function() Application.OpenForms.OfType(Of T)().Any())
    End Function

    <Fact>
    Public Sub WaldWolfowitzRunsTest()
        ' P(R <= 8) for n1 = 6, n2 = 7 from the exact runs distribution.
        Has(Test(Two, Function(m) m.WaldWolfowitzRunsTestToolStripMenuItem1, Function() Ui.Forms.dlgWaldWolfowitzRunsTest.OK_Button),
            "Runs =    8", "P(min) = P(Run <= 8) = 0.7331")
        ' The tied 3s and 4s allow 4 to 6 runs (all orders of the ties enumerated apart).
        Has(Test("{ 1 2 3 4 5 }" & vbLf & "{ 3 4 6 7 8 }", Function(m) m.WaldWolfowitzRunsTestToolStripMenuItem1, Function() Ui.Forms.dlgWaldWolfowitzRunsTest.OK_Button),
            "Runs =    4      Runs =    6", "P(min) = P(Run <= 4) = 0.166667", "P(max) = P(Run <= 6) = 0.642857")
        ' The three tied 8s come last; of their orders 1 2 2, 2 1 2 and 2 2 1 (all enumerated apart) the first
        ' gives the most runs, 6, and P(Run <= 6) = 31/35 for n1 = n2 = 4 (counted over the C(8, 4) orders).
        Has(Test("{ 1 2 4 8 }" & vbLf & "{ 3 7 8 8 }", Function(m) m.WaldWolfowitzRunsTestToolStripMenuItem1, Function() Ui.Forms.dlgWaldWolfowitzRunsTest.OK_Button),
            "Runs =    5      Runs =    6", "P(max) = P(Run <= 6) = 0.885714")
        ' Tied 3s and 4s side by side: of the four orders of their labels (enumerated apart) 2 1, 2 1 gives
        ' the most runs, 1 1 2 1 2 1 2 2 = 6, again with P(Run <= 6) = 31/35.
        Has(Test("{ 1 2 3 4 }" & vbLf & "{ 3 4 5 6 }", Function(m) m.WaldWolfowitzRunsTestToolStripMenuItem1, Function() Ui.Forms.dlgWaldWolfowitzRunsTest.OK_Button),
            "Runs =    4      Runs =    6", "P(max) = P(Run <= 6) = 0.885714")
    End Sub

    <Fact>
    Public Sub MannWhitneyUTest()
        Has(Test(Two, Function(m) m.MannWhitneyUTestToolStripMenuItem1, Function() Ui.Forms.dlgMannWhitneyU.OK_Button),
            "U  = 12", "P(U1<=12 or U2<=12) = 0.234266")
    End Sub

    <Fact>
    Public Sub KolmogorovSmirnovTest()
        Has(Test(Two, Function(m) m.KolmogorovSmirnovTestToolStripMenuItem, Function() Ui.Forms.dlgKolmogorovSmirnovTest.OK_Button,
                 Sub() Ui.Forms.dlgKolmogorovSmirnovTest.optTwoTailed.Checked = True),
            "Dmax = 0.571429", "Exact P(>= Dmax) = 252 / 1716 = 0.146853")
        ' Dmax = 6/7: 14 of the C(13, 6) arrangements reach it, counted apart in integers.
        Has(Test(Apart, Function(m) m.KolmogorovSmirnovTestToolStripMenuItem, Function() Ui.Forms.dlgKolmogorovSmirnovTest.OK_Button,
                 Sub() Ui.Forms.dlgKolmogorovSmirnovTest.optTwoTailed.Checked = True),
            "Exact P(>= Dmax) = 14 / 1716 = 0.008159")
        ' Dmax = 4/9, x = 0.914659 < 1: 1 - (2 pi) ^ 0.5 / x * (y + y^9 + y^25), y = exp(-pi^2 / (8 x^2)).
        Has(Test("[A] = { 12 15 15 18 20 22 22 25 30 }" & vbLf & "[B] = { 10 11 14 15 16 16 19 21 }", Function(m) m.KolmogorovSmirnovTestToolStripMenuItem,
                 Function() Ui.Forms.dlgKolmogorovSmirnovTest.OK_Button, Sub() Ui.Forms.dlgKolmogorovSmirnovTest.optTwoTailed.Checked = True),
            "P(>= Dmax) = 0.372811")
    End Sub

    <Fact>
    Public Sub FlignerPolicelloTest()
        Has(Test(Two, Function(m) m.FlignerPolicelloTestToolStripMenuItem1, Function() Ui.Forms.dlgFlignerPolicelloTest.OK_Button),
            "= -1.326978", "342 / 1716 = 0.199301", "P(>|z|) = 0.184516")
        ' A group of two has no row in the Fligner-Policello table, so no table range is given.
        Assert.DoesNotContain("Fligner-Policello Table", Test("[A] = { 3 6 }" & vbLf & "[B] = { 1 4 5 7 8 }",
                 Function(m) m.FlignerPolicelloTestToolStripMenuItem1, Function() Ui.Forms.dlgFlignerPolicelloTest.OK_Button))
    End Sub

    <Fact>
    Public Sub TwoSampleSignTest()
        ' D = X1 - X2: seven negative, one zero (dropped), one positive; scipy binomtest(1, 8, alternative="less").
        Has(Test("{ 72 80 65 78 84 70 75 81 60 }" & vbLf & "{ 75 84 66 78 90 76 79 85 50 }",
                 Function(m) m.TwoSampleSignTestToolStripMenuItem1, Function() Ui.Forms.dlgSignTestPaired.OK_Button,
                 Sub() Ui.Forms.dlgSignTestPaired.cboWhich.Text = "is less than"),
            "Ha: Median 1 is less than Median 2", "n  = 8", "TS = 1", "P(<=1) = 0.035156")
    End Sub

    <Fact>
    Public Sub WilcoxonSignedRankTest()
        Has(Test("{ 72 80 65 78 84 70 75 81 }" & vbLf & "{ 75 86 67 77 91 78 79 86 }",
                 Function(m) m.WilcoxonSignedRankTestPairedSamplesToolStripMenuItem, Function() Ui.Forms.dlgWilcoxonSignedRankPairedSample.OK_Button),
            "P(<=1 or >=35) = 0.015625", "W' = sum of positive ranks = 35", "P(>|Z|) = 0.01729")
        ' |4.1 - 4.8|, |3.8 - 3.1| and |7.0 - 6.3| tie at rank 5, as with the data times 10: W = 18, W' = 27.
        Has(Test("[X] = { 1.2 2.5 3.1 4.8 5.0 6.3 7.7 8.1 }" & vbLf & "[Y] = { 1.0 2.9 3.8 4.1 5.9 7.0 7.2 9.5 }",
                 Function(m) m.WilcoxonSignedRankTestPairedSamplesToolStripMenuItem, Function() Ui.Forms.dlgWilcoxonSignedRankPairedSample.OK_Button,
                 Sub() Ui.Forms.dlgWilcoxonSignedRankPairedSample.cboWhich.Text = "is greater than"),
            "W = |sum of signed rank| = 18", "P(<Z) = 0.889758", "W' = sum of positive ranks = 27", "P(<Z) = 0.896211")
        ' 1100 pairs, D = -1 .. -600 and +601 .. +1100: W = 425250 - 180300, SD(W) = (1100 * 1101 * 2201 / 6) ^ 0.5.
        Has(Test("[X] = { " & String.Join(" ", Enumerable.Range(1, 1100).Select(Function(i) 3 * i)) & " }" & vbLf &
                 "[Y] = { " & String.Join(" ", Enumerable.Range(1, 1100).Select(Function(i) If(i <= 600, 2, 4) * i)) & " }",
                 Function(m) m.WilcoxonSignedRankTestPairedSamplesToolStripMenuItem, Function() Ui.Forms.dlgWilcoxonSignedRankPairedSample.OK_Button),
            "W = |sum of signed rank| = 244950", "SD(W) = (Nr(Nr+1)(2Nr+1)/6)^0.5 = 21077.757234", "Z = (W - E(W)) / SD(W) = 11.621232")
    End Sub

    <Fact>
    Public Sub KruskalWallisHTest()
        Has(Test(Three, Function(m) m.KruskalWallisHTestToolStripMenuItem, Function() Ui.Forms.dlgKruskalWallis.OK_Button),
            "= 9.980854", "P(>H) = 0.006803")
    End Sub

    <Fact>
    Public Sub MedianTest()
        Has(Test(Three, Function(m) m.MedianTestToolStripMenuItem, Function() Ui.Forms.dlgMoodsMedian.OK_Button),
            "= 10.178571", "P(>Chi-Square) = 0.006162")
    End Sub

    <Fact>
    Public Sub JonckheereTerpstraTest()
        ' U = 62, E(U) = 32.5, Var(U) = 72.92; with the tie correction Z = 59 / sqrt(290.24).
        Has(Test("[Low] = { 22 24 25 23 26 }" & vbLf & "[Middle] = { 25 27 29 28 }" & vbLf & "[High] = { 30 28 33 31 32 }",
                 Function(m) m.JonckheereTerpstraTestToolStripMenuItem1, Function() Ui.Forms.dlgJonckheere.OK_Button),
            "Z = 59 / (290.238095 ^ 0.5) = 3.463178", "P(>Z) = 0.000267", "Z = (62 - 32.5) / 72.916667 ^ 0.5 = 3.454686", "P(>Z) = 0.000276")
        ' Repeated values within a group: 78 pairs rise and 1 falls, counted value by value.
        Has(Test("[Low] = { 12 15 14 15 11 }" & vbLf & "[Mid] = { 15 17 16 19 15 18 }" & vbLf & "[High] = { 18 21 19 23 20 }",
                 Function(m) m.JonckheereTerpstraTestToolStripMenuItem1, Function() Ui.Forms.dlgJonckheere.OK_Button),
            "P = 78", "S = 78 - 1 = 77", "Z = 77 / (423.52381 ^ 0.5) = 3.741552")
        ' 100 values, each of five values ten times per group: S = 1500 - 600, Var(S) with the tie terms worked out apart.
        Has(Test("[Low] = { " & String.Join(" ", Enumerable.Repeat("1 2 3 4 5", 10)) & " }" & vbLf & "[High] = { " & String.Join(" ", Enumerable.Repeat("2 3 4 5 6", 10)) & " }",
                 Function(m) m.JonckheereTerpstraTestToolStripMenuItem1, Function() Ui.Forms.dlgJonckheere.OK_Button),
            "S = 1500 - 600 = 900", "Z = 900 / (81313.131313 ^ 0.5) = 3.156183")
    End Sub

    <Fact>
    Public Sub FriedmanTest()
        Has(Test("{ 7.0 9.9 8.5 5.1 }" & vbLf & "{ 5.3 5.7 4.7 3.5 }" & vbLf & "{ 4.9 7.6 5.5 2.8 }" & vbLf & "{ 8.8 8.9 8.1 3.3 }",
                 Function(m) m.FriedmanTestToolStripMenuItem1, Function() Ui.Forms.dlgFriedmanTest.OK_Button),
            "Q = 18 / 1.666667 = 10.8", "P(>Q) = 0.012858")
    End Sub

    <Fact>
    Public Sub QuadeTest()
        Has(Test("{ 31 27 24 }" & vbLf & "{ 31 28 31 }" & vbLf & "{ 45 29 46 }" & vbLf & "{ 21 18 48 }" & vbLf & "{ 42 36 46 }",
                 Function(m) m.QuadeTestToolStripMenuItem1, Function() Ui.Forms.dlgQuadeTest.OK_Button),
            "= 109.5", "= 57.1", "= 4.358779", "P(>F) = 0.052441")
        ' Sums -22.5, -3.5, 5.5, 20.5; the post-hoc table marks Tr1 apart from all and Tr2 apart from Tr4,
        ' so no group holds both Tr2 and Tr4.
        Dim r As String = Test("[T1] = { 1.2 2.0 1.5 0.9 1.1 }" & vbLf & "[T2] = { 2.3 2.1 2.8 1.9 2.5 }" & vbLf & "[T3] = { 3.1 3.5 2.6 3.3 2.9 }" & vbLf & "[T4] = { 4.0 3.9 4.4 3.0 4.1 }",
                 Function(m) m.QuadeTestToolStripMenuItem1, Function() Ui.Forms.dlgQuadeTest.OK_Button, Sub() Ui.Forms.dlgQuadeTest.radioTreatment.Checked = True)
        Has(r, "Group 1: ( Tr1 )", "Group 2: ( Tr2, Tr3 )", "Group 3: ( Tr3, Tr4 )")
        Assert.DoesNotContain("Group 4", r)
        ' Bootstrapped: F = 3. Over all 6^6 draws of the six cells from the pooled values, 12354 give
        ' F >= 3 with each draw's own block ranges (0.2648), but 18450 (0.3954) with the ranges of
        ' the data. The standard error of 20000 draws is 0.0031.
        Dim p As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(
            Test("{ 9 7 3 }" & vbLf & "{ 8 2 6 }", Function(m) m.QuadeTestToolStripMenuItem1, Function() Ui.Forms.dlgQuadeTest.OK_Button,
                 Sub() Ui.Forms.dlgQuadeTest.CheckBoxMonteCarlo.Checked = True),
            "P\(Success\) = \d+ / 20000 = ([0-9.]+)")
        Assert.InRange(Double.Parse(p.Groups(1).Value, Globalization.CultureInfo.InvariantCulture), 0.23, 0.3)
    End Sub

    <Fact>
    Public Sub PageTrendTest()
        Has(Test("{ 2.1 2.9 3.5 4.2 }" & vbLf & "{ 1.8 2.6 2.4 3.9 }" & vbLf & "{ 2.5 2.7 3.8 3.6 }" & vbLf & "{ 1.9 3.1 3.3 4.0 }",
                 Function(m) m.ToolStripMenuItem2, Function() Ui.Forms.dlgPageTrend.OK_Button),
            "= 118", "P(>Z) = 0.000911")
        ' Shuffled: the rank sums are 8, 8, 8 (L = 48). Over all 6^4 orders of the ranks within the blocks,
        ' 747 give L >= 48, but only 345 of these have ascending rank sums: 747 / 1296 = 0.5764 against
        ' 0.2662. The standard error of 20000 shuffles is 0.0035.
        Dim p As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(
            Test("{ 3 1 2 }" & vbLf & "{ 4 5 6 }" & vbLf & "{ 7 9 8 }" & vbLf & "{ 12 11 10 }", Function(m) m.ToolStripMenuItem2,
                 Function() Ui.Forms.dlgPageTrend.OK_Button, Sub() Ui.Forms.dlgPageTrend.CheckBoxMonteCarlo.Checked = True),
            "P\(>=L\) = \d+ / 20000 = ([0-9.]+)")
        Assert.InRange(Double.Parse(p.Groups(1).Value, Globalization.CultureInfo.InvariantCulture), 0.54, 0.61)
    End Sub

    <Fact>
    Public Sub SkillingsMackTestWithMissingValues()
        Dim r As String = Test(SkillingsMack, Function(m) m.SkillingsMackTestToolStripMenuItem, Function() Ui.Forms.dlgSkillingsMack.OK_Button)
        Has(r, "      2 |     3.1     3.9     3.4       .", "S' = { 4 3 4 3 4 }", "A' = { -10.44  5.61  -2.32  7.15 }",
            "A'S(-1)A = 11.813797", "P(>X) = 0.008049")
        ' Three blocks of 1 2 3 give X = 6, the largest X of three treatments in three blocks. Of the
        ' 3^9 equally likely resamples of the pooled values, only the 6 that put all three blocks in
        ' one and the same order of 1, 2, 3 reach it, so about 6 / 19683 * 20000 = 6 of the 20000
        ' runs succeed (counted over all resamples with python3). Ties taken from the sorted data
        ' before it is rebuilt for the resample give about 2400, so 200 (1%) parts the two.
        r = Test("{ 1 2 3 }" & vbLf & "{ 1 2 3 }" & vbLf & "{ 1 2 3 }", Function(m) m.SkillingsMackTestToolStripMenuItem,
                 Function() Ui.Forms.dlgSkillingsMack.OK_Button, Sub() Ui.Forms.dlgSkillingsMack.CheckBoxMonteCarlo.Checked = True)
        Has(r, "A'S(-1)A = 6", "Number of Simulations = 20000")
        Dim successes As Integer = CInt(Text.RegularExpressions.Regex.Match(r, "Number of Successes \(X >= 6\) = (\d+)").Groups(1).Value)
        Assert.InRange(successes, 0, 200)
    End Sub

    <Fact>
    Public Sub DurbinTest()
        ' t = 4, b = 4, k = 3, r = 3: T1 against chi-square(3), T2 against F(t - 1, bk - b - t + 1) = F(3, 5).
        Has(Test(Durbin, Function(m) m.DurbinTestToolStripMenuItem, Function() Ui.Forms.dlgDurbinTest.OK_Button),
            "T1 = 6.75", "P(Chi>T1) = 0.080308", "T2 = 9", "P(F>T2) = 0.018527")
    End Sub

    <Fact>
    Public Sub SiegelTukeyTest()
        ' P(U <= 4) for n1 = n2 = 6 is 12 / 924.
        Has(Test(Spread, Function(m) m.SiegelTukeyTestToolStripMenuItem, Function() Ui.Forms.dlgSiegelTukey.OK_Button),
            "R1 = 25.5", "P(X <= 4) = 0.012987", "Z = -13 / 6.244998 = -2.081666")
        ' R1 = 43 above its mean 42: the 0.5 is taken toward the mean.
        Has(Test(Apart, Function(m) m.SiegelTukeyTestToolStripMenuItem, Function() Ui.Forms.dlgSiegelTukey.OK_Button),
            "R1 = 43", "Numerator = 43 - (6)(6 + 7 + 1) / 2 - 0.5 = 0.5", "Z = 0.5 / 7 = 0.071429", "P(>Z) = 0.471528")
        ' 7 values: ST ranks by sorted position 1, 4, 5, 7, 6, 3, 2 (the middle one gets 7), so R1 = 1 + 4 + 7 + 2
        ' and U1 = 4; 11 of the C(7, 4) = 35 rank sets of sample 1 give U1 <= 4 (counted apart).
        Has(Test("[A] = { 10 16 20 30 }" & vbLf & "[B] = { 18 21 25 }", Function(m) m.SiegelTukeyTestToolStripMenuItem, Function() Ui.Forms.dlgSiegelTukey.OK_Button),
            "R1 = 14", "R2 = 14", "P(X <= 4) = 0.314286")
    End Sub

    <Fact>
    Public Sub LeveneTest()
        Has(Test(Spread & vbLf & "[C] = { 14 23 19 28 11 }", Function(m) m.LevenesTestForVarianceToolStripMenuItem1, Function() Ui.Forms.dlgVarianceLevene.OK_Button),
            "Test Statistic(W) = 3.553195  (with mean)", "P(>W) = 0.056493")
    End Sub

    <Fact>
    Public Sub SpearmanRankCorrelationTest()
        Has(Test("[Math] = { 86 72 90 65 78 94 70 }" & vbLf & "[Science] = { 80 75 92 60 74 88 79 }",
                 Function(m) m.SpearmanRankCorrelationTestToolStripMenuItem, Function() Ui.Forms.dlgSpearman.OK_Button),
            "= 0.821429", "P(>|t|) = 0.023449")
    End Sub

    <Fact>
    Public Sub KendallCoefficientW()
        Has(Test("{ 1 2 3 4 5 }" & vbLf & "{ 2 1 3 5 4 }" & vbLf & "{ 1 3 2 4 5 }",
                 Function(m) m.KendallCoefficientWToolStripMenuItem, Function() Ui.Forms.dlgKendall.OK_Button),
            "= 0.844444", "ChiSq = 3 * (5 - 1) * 0.844444 = 10.133333", "P(>ChiSq) = 0.038241")
    End Sub

    <Fact>
    Public Sub CountNominalData()
        Ui.Menu("[Color] = { red blue red green blue red }" & vbLf & "[Size] = { S M S L M M }", Function(m) m.CountToolStripMenuItem)
        Has(Ui.Results(), "red                3   50.00%", "blue       = { 0       2       0       }", "red        = { 0       1       2       }")
    End Sub

    <Fact>
    Public Sub OneSampleProportionTest()
        ' 9 'yes' of 12 against 0.5, two-sided: the normal p-value decides the comment above the interval.
        Dim r As String = Test("{ yes no yes yes no yes no yes yes yes yes yes }", Function(m) m.OneSampleProportionTestToolStripMenuItem,
                               Function() Ui.Forms.dlgCat1SamplePtest.OK_Button, Sub() Ui.Forms.dlgCat1SamplePtest.cboCat.Text = "yes")
        Has(r, "= 9 / 12 = 0.75", "P(Z < -1.732051 or Z > 1.732051) = 0.083264" & vbCrLf & vbCrLf & "    Fail to reject", "p-value = 0.145996")
        ' An emptied total box falls back to the count of the chosen category: 'yes' gives 9 / 12.
        Has(Test("{ yes no yes yes no yes no yes yes yes yes yes }", Function(m) m.OneSampleProportionTestToolStripMenuItem,
                 Function() Ui.Forms.dlgCat1SamplePtest.OK_Button,
                 Sub()
                     Ui.Forms.dlgCat1SamplePtest.cboCat.Text = "yes"
                     Ui.Forms.dlgCat1SamplePtest.txtTotal.Text = ""
                 End Sub),
            "= 9 / 12 = 0.75")
        ' 9 'yes' of 11 against 0.5: the mirror count 2 is as likely as 9, so the exact two-sided
        ' p-value is P(X <= 2) + P(X >= 9) = 2 * (1 + 11 + 55) / 2 ^ 11 = 134 / 2048 = 0.0654296875.
        Has(Test("{ yes yes no yes yes yes no yes yes yes yes }", Function(m) m.OneSampleProportionTestToolStripMenuItem,
                 Function() Ui.Forms.dlgCat1SamplePtest.OK_Button, Sub() Ui.Forms.dlgCat1SamplePtest.cboCat.Text = "yes"),
            "= 9 / 11 = 0.818182", "p-value = 0.06543  (sum of all * and **)" & vbCrLf & "  --> Cannot reject")
    End Sub

    <Fact>
    Public Sub TwoSampleProportionTest()
        Has(Test("[Male] = { yes no yes yes no yes no yes }" & vbLf & "[Female] = { no no yes no yes no no yes no no }",
                 Function(m) m.TwoSampleProportionTestToolStripMenuItem, Function() Ui.Forms.dlgCat2SamplePtest.OK_Button),
            "Z = -0.325 / 0.235702 = -1.378858", "P(>|Z|) = 0.167939")
        ' An emptied total box falls back to the counts of the chosen category: 'yes' gives 5 / 8 and 3 / 10.
        Has(Test("[Male] = { yes no yes yes no yes no yes }" & vbLf & "[Female] = { no no yes no yes no no yes no no }",
                 Function(m) m.TwoSampleProportionTestToolStripMenuItem, Function() Ui.Forms.dlgCat2SamplePtest.OK_Button,
                 Sub()
                     Ui.Forms.dlgCat2SamplePtest.cboCat.Text = "yes"
                     Ui.Forms.dlgCat2SamplePtest.txtTotal1.Text = ""
                 End Sub),
            "Z = 0.325 / 0.235702 = 1.378858")
    End Sub

    <Fact>
    Public Sub ChiSquareGoodnessOfFitTest()
        Has(Test("[Observed] = { 18 22 20 40 }" & vbLf & "[Expected] = { 25 25 25 25 }", Function(m) m.ChiSquareGoodnessofFitTestToolStripMenuItem1, Function() Ui.Forms.dlgChiGood.OK_Button),
            "ChiSq = 12.32", "P(>ChiSq) = 0.006364")
        ' Expected proportions that sum to 1 are scaled to the observed total.
        Has(Test("{ 18 22 20 40 }" & vbLf & "{ 0.25 0.25 0.25 0.25 }", Function(m) m.ChiSquareGoodnessofFitTestToolStripMenuItem1, Function() Ui.Forms.dlgChiGood.OK_Button),
            "ChiSq = 12.32")
    End Sub

    <Fact>
    Public Sub ChiSquareIndependenceTest()
        Has(Test("[Male] = { 20 30 15 }" & vbLf & "[Female] = { 25 20 30 }", Function(m) m.ChiSquareIndependenceTestToolStripMenuItem1, Function() Ui.Forms.dlgChiIndependence.OK_Button),
            "ChiSq = 6.876353", "P(>ChiSq) = 0.032123")
    End Sub

    <Fact>
    Public Sub FisherExactTest()
        Has(Test("[Treated] = { 8 2 }" & vbLf & "[Control] = { 1 5 }", Function(m) m.FisherExactTestToolStripMenuItem, Function() Ui.Forms.dlgFisherExact.OK_Button),
            "Two-sided P = 0.034965")
        ' 2 x 3 (Freeman-Halton, all 13 tables with the same margins enumerated apart).
        Has(Test("{ 3 1 0 }" & vbLf & "{ 0 2 4 }", Function(m) m.FisherExactTestToolStripMenuItem, Function() Ui.Forms.dlgFisherExact.OK_Button),
            "13 data tables", "Two-sided P = 0.033333")
    End Sub

    <Fact>
    Public Sub HelpOnEmptyDataOrOnRequest()
        Ui.Menu("", Function(m) m.DurbinTestToolStripMenuItem)
        Has(Ui.Results(), "HOW TO USE THE DURBIN TEST?", "    [Block4] = { . 9 6 4 }")
        Ui.Run(Sub()
                   Ui.Forms.frmCode.richText.Text = Two
                   Ui.Forms.frmDocu.richText.Text = "Help"
                   Ui.Forms.frmMain.TwoSampleSignTestToolStripMenuItem1.PerformClick()
               End Sub)
        Has(Ui.Results(), "HOW TO USE THE TWO SAMPLE SIGN TEST?")
        Assert.False(IsOpen(Of dlgSignTestPaired)())
    End Sub

    <Fact>
    Public Sub DataThatFailTheChecks()
        Ui.Menu("{ 1 2 3 }", Function(m) m.MannWhitneyUTestToolStripMenuItem1)
        Has(Ui.Results(), "TWO GROUPS OF DATA ARE REQUIRED!", "DATA FORMAT FOR TWO INDEPENDENT GROUPS")
        Assert.False(IsOpen(Of dlgMannWhitneyU)())
        Ui.Menu("{ 1 2 3 }" & vbLf & "{ 4 5 }", Function(m) m.TwoSampleSignTestToolStripMenuItem1)
        Has(Ui.Results(), "All groups must have the same number of elements!", "DATA FORMAT FOR GROUPS OF EQUAL SIZE")
        ' Unequal sums, and one group alone.
        Ui.Menu("{ 18 22 20 40 }" & vbLf & "{ 20 20 20 20 }", Function(m) m.ChiSquareGoodnessofFitTestToolStripMenuItem1)
        Has(Ui.Results(), "DATA FORMAT FOR OBSERVED AND EXPECTED FREQUENCIES")
        Assert.False(IsOpen(Of dlgChiGood)())
        Ui.Menu("{ 18 22 20 40 }", Function(m) m.ChiSquareGoodnessofFitTestToolStripMenuItem1)
        Has(Ui.Results(), "DATA FORMAT FOR OBSERVED AND EXPECTED FREQUENCIES")
        Ui.Menu("{ 3 1.5 }" & vbLf & "{ 0 2 }", Function(m) m.FisherExactTestToolStripMenuItem)
        Has(Ui.Results(), "HOW TO USE THE FISHER EXACT TEST?")
        ' Four blocks of 3, 3, 3 and 4 values are not a balanced incomplete block design.
        Dim r As String = Test("{ 3 5 2 . }" & vbLf & "{ 4 6 . 1 }" & vbLf & "{ 7 . 8 3 }" & vbLf & "{ 5 9 6 4 }",
                               Function(m) m.DurbinTestToolStripMenuItem, Function() Ui.Forms.dlgDurbinTest.OK_Button)
        Has(r, "HOW TO USE THE DURBIN TEST?")
        Assert.DoesNotContain("T1 =", r)
    End Sub

    <Fact>
    Public Sub MissingValuesWithSmallValuesAndEitherLayout()
        ' Values below 0.5 and negative ones stay observed: only the dot is missing.
        Has(Test("{ 0.2 -1.5 0.4 }" & vbLf & "{ 0.1 0.3 -2 }" & vbLf & "{ 0.5 . 0.25 }", Function(m) m.SkillingsMackTestToolStripMenuItem, Function() Ui.Forms.dlgSkillingsMack.OK_Button),
            "S' = { 3 3 2 }", "A'S(-1)A = 0.25", "P(>X) = 0.882497")
        ' The same data as SkillingsMackTestWithMissingValues, one data set for each treatment.
        Has(Test("{ 3.2 3.1 4.3 3.5 3.6 }" & vbLf & "{ 4.1 3.9 4.7 4.2 4.6 }" & vbLf & "{ 3.8 3.4 4.5 . 4.2 }" & vbLf & "{ 4.3 . 4.6 4.6 4.8 }",
                 Function(m) m.SkillingsMackTestToolStripMenuItem, Function() Ui.Forms.dlgSkillingsMack.OK_Button, Sub() Ui.Forms.dlgSkillingsMack.radioTreatment.Checked = True),
            "A'S(-1)A = 11.813797")
        ' Without a dot the shorter block fails the equal-length check.
        Ui.Menu("{ 3 4 5 }" & vbLf & "{ 3 4 }", Function(m) m.SkillingsMackTestToolStripMenuItem)
        Has(Ui.Results(), "All groups must have the same number of elements!", "DATA FORMAT FOR BLOCKS WITH MISSING VALUES")
        Assert.False(IsOpen(Of dlgSkillingsMack)())
    End Sub

End Class
