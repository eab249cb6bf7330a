Option Explicit On

''' <summary>
''' Help texts of the Parametric menu, the simple and multiple regressions and the one-sample
''' nonparametric tests (frmMain.ParametricMenu.vb). Each is shown when the Data window is empty, when the
''' Results window starts with "help", or when the data do not fit the test.
''' </summary>
Module modHelpParametric

    ''' <summary>
    ''' Builds one help block for the z-value command, appends it to sDocu and then calls
    ''' writeTheResults. Every help routine in the module follows the same three steps. With the
    ''' sample Math group, the mean is 380/5 = 76 and the squared deviations sum to 514. That gives
    ''' a population SD of about 10.14 and a sample SD of about 11.34. So the value 62 is listed as
    ''' about -1.38 and again as about -1.23.
    ''' </summary>
    Public Sub howFindZvalues()

        ' The text is collected in a local string first so that sDocu gets one append per call
        ' rather than one per line.
        Dim sTmp As String = ""

        ' Each text line is padded with spaces to a common width and ended with vbCrLf, so the
        ' block keeps its shape in a fixed-width display. Keep that width when editing a line.
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE FIND Z-VALUES?                               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Z-values (standard scores) show how many standard           " & vbCrLf
        sTmp &= " deviations each value lies from the mean of its group:      " & vbCrLf
        sTmp &= " z = (x - mean) / SD. Each group is listed twice, once with  " & vbCrLf
        sTmp &= " the population SD and once with the sample SD.              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one or more groups of two or more values each:        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Math]    = { 62 70 75 81 92 }                           " & vbCrLf
        sTmp &= "    [Science] = { 58 66 71 79 85 }                           " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose Descriptive > Find Z-Values.                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The extra vbCrLf leaves an empty line after the block. Because sDocu is appended to, not
        ' replaced, this separates the block from whatever text is added next.
        sTmp &= vbCrLf
        ' The append keeps any text already in sDocu, so the help block lands after earlier output
        ' instead of replacing it.
        sDocu &= sTmp
        ' writeTheResults runs only after the append, so it always sees this help block already
        ' inside sDocu.
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the normality-test dialog. The sample Weight group has ten values
    ''' that are not all equal, so it meets the stated minimum of three values with some spread. The
    ''' text also says that only the first group is tested, so extra groups in the example would be
    ''' ignored.
    ''' </summary>
    Public Sub howNormalityTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE NORMALITY TESTS?                             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The normality tests check whether a sample comes from a     " & vbCrLf
        sTmp &= " normally distributed population (Ho: the data are normal).  " & vbCrLf
        sTmp &= " The dialog offers the Jarque-Bera, Shapiro-Wilk W,          " & vbCrLf
        sTmp &= " Kolmogorov-Smirnov, W/S, D'Agostino's D, D'Agostino's       " & vbCrLf
        sTmp &= " K-squared and Ryan-Joiner tests; tick the ones you want.    " & vbCrLf
        sTmp &= " 'Show graphic result' draws the histogram of z-scores,      " & vbCrLf
        sTmp &= " the Q-Q plot, the P-P plot and the CDF in the graph window. " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' These input rules are stated as the requirement for the normality tests. If the check on
        ' the data changes, this wording has to change with it.
        sTmp &= " Only the first group is tested. Input at least 3 values     " & vbCrLf
        sTmp &= " that are not all equal:                                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Weight] = { 61 64 58 72 66 69 63 70 67 65 }             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        ' The separator line and the trailing empty line have the same layout as every other
        ' block, so consecutive help texts line up in sDocu.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the confidence interval of the mean. For the sample Score group, N =
    ''' 8, the mean is 633/8 = 79.125 and the sample SD is about 7.64, so SD / N^0.5 is about 2.70.
    ''' At 95% with t for df = 7 (about 2.365), the interval is roughly 72.7 to 85.5.
    ''' </summary>
    Public Sub howConfidenceInterval()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE CONFIDENCE INTERVAL FOR THE MEAN?            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The confidence interval for the population mean is          " & vbCrLf
        ' The formula is written in plain ASCII, with ^0.5 for a square root and +/- for
        ' plus-or-minus. The display seems to rely on single-byte characters, since the padded
        ' layout is built from them.
        sTmp &= " mean +/- t * SD / N^0.5 (or z instead of t when the normal  " & vbCrLf
        sTmp &= " distribution is chosen). N, mean and SD of the first group  " & vbCrLf
        sTmp &= " are shown in the dialog and may be replaced by your own     " & vbCrLf
        sTmp &= " values. Choose the confidence level (90%, 95% or 99%).      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one group of data:                                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Score] = { 72 85 78 90 66 81 77 84 }                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        ' Like the other help routines, this only appends to sDocu. The dialog values it mentions
        ' are not touched here.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the one-sample test of a mean. It uses the same Score data as the
    ''' confidence-interval help, so the two texts match. Testing against 75 gives (79.125 - 75) /
    ''' 2.70, about 1.53, which is judged with df = 8 - 1 = 7.
    ''' </summary>
    Public Sub howOneGroupTTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE TEST FOR A POPULATION MEAN?                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Ho: the population mean is equal to a given value.          " & vbCrLf
        sTmp &= " Ha: it is not equal to, greater than or less than it.       " & vbCrLf
        ' The statistic written here is the same mean and standard error that the
        ' confidence-interval text uses. If that formula is edited, keep both texts consistent.
        sTmp &= " The test statistic is (mean - value) / (SD / N^0.5), judged " & vbCrLf
        sTmp &= " with the normal and with the t-distribution (df = N - 1).   " & vbCrLf
        sTmp &= " N, mean and SD of the first group are shown in the dialog   " & vbCrLf
        sTmp &= " and may be replaced by your own values.                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one group of data:                                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Score] = { 72 85 78 90 66 81 77 84 }                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        ' The block is added to sDocu before writeTheResults is called, matching the order used by
        ' every routine in this module.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the Pearson correlation. The example pairs six heights with six
    ''' weights by position, so 160 goes with 55 and 185 with 80. Groups of unequal length would
    ''' break the pairing the text describes.
    ''' </summary>
    Public Sub howPearsonCorrelation()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE PEARSON CORRELATION?                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The Pearson correlation coefficient r measures the linear   " & vbCrLf
        sTmp &= " relation of two variables measured in pairs, and a t-test   " & vbCrLf
        sTmp &= " checks Ho: the population correlation is zero.              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' This equal-size rule is the only input condition the text gives for the correlation. The
        ' pairs are formed by index, so the order of values inside each group matters.
        sTmp &= " Input two groups with the same number of values; the        " & vbCrLf
        sTmp &= " i-th values of the groups form a pair:                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Height] = { 160 165 170 175 180 185 }                   " & vbCrLf
        sTmp &= "    [Weight] = {  55  60  63  70  72  80 }                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        ' Appended like the other blocks. Calling this routine twice puts two copies of the text
        ' into sDocu.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the confidence interval of the SD. The sample Length group has N = 8
    ''' and a mean of 96.4/8 = 12.05, so both chi-square quantiles use 7 degrees of freedom. Taking
    ''' square roots of the two variance bounds gives the interval for the SD.
    ''' </summary>
    Public Sub howCIforStandardDeviation()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE CONFIDENCE INTERVAL FOR THE SD?              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The confidence interval for the population variance is      " & vbCrLf
        ' Chi-Sq(a/2) is the larger quantile, so it produces the lower variance bound, and
        ' Chi-Sq(1-a/2) produces the upper bound. Swapping them in the text would reverse the
        ' interval.
        sTmp &= " ( (N-1)s^2 / Chi-Sq(a/2), (N-1)s^2 / Chi-Sq(1-a/2) ) with   " & vbCrLf
        sTmp &= " N - 1 degrees of freedom; its square roots give the         " & vbCrLf
        sTmp &= " interval for the standard deviation. N and SD of the first  " & vbCrLf
        sTmp &= " group are shown in the dialog and may be replaced.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one group of data:                                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Length] = { 12.1 11.8 12.5 12.0 11.6 12.3 12.2 11.9 }   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        ' Same append-then-write order as the rest of the module.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the chi-square test of one variance. It reuses the Length data, so N
    ''' - 1 = 7 degrees of freedom again. The statistic is 7 times the sample variance divided by
    ''' the value typed in the dialog.
    ''' </summary>
    Public Sub howVarianceChiSquareTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE CHI-SQUARE TEST FOR VARIANCE?                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Ho: the population variance is equal to a given value.      " & vbCrLf
        sTmp &= " Ha: it is not equal to, greater than or less than it.       " & vbCrLf
        ' Here "value" means the hypothesised variance, not an SD. A user who enters an SD would
        ' get a statistic built on the wrong scale, so keep the wording precise.
        sTmp &= " The test statistic Chi-Sq = (N - 1) s^2 / value follows     " & vbCrLf
        sTmp &= " the chi-square distribution with N - 1 degrees of freedom.  " & vbCrLf
        sTmp &= " N and the variance of the first group are shown in the      " & vbCrLf
        sTmp &= " dialog and may be replaced by your own values.              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one group of data:                                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Length] = { 12.1 11.8 12.5 12.0 11.6 12.3 12.2 11.9 }   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        ' The text is added to sDocu before the display routine is called.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the F-test of two variances. Machine A has 6 values and Machine B
    ''' has 7, so F = s1^2 / s2^2 has 5 and 6 degrees of freedom. The unequal sizes show that equal
    ''' lengths are not required here, unlike the paired tests.
    ''' </summary>
    Public Sub howTwoGroupVarianceFtest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE F-TEST FOR TWO VARIANCES?                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Ho: the two population variances are equal.                 " & vbCrLf
        ' The order of the groups sets which variance is the numerator. Swapping the groups
        ' inverts F and swaps the two degrees of freedom.
        sTmp &= " The test statistic is F = s1^2 / s2^2 with N1 - 1 and       " & vbCrLf
        sTmp &= " N2 - 1 degrees of freedom. The alternative may be two-sided " & vbCrLf
        sTmp &= " or one-sided. Sizes and variances may be replaced in the    " & vbCrLf
        sTmp &= " dialog.                                                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups; their sizes may differ:                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Machine A] = { 20.1 19.8 20.4 20.0 19.7 20.3 }          " & vbCrLf
        sTmp &= "    [Machine B] = { 20.6 19.2 20.9 19.5 20.8 19.1 20.2 }     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        ' Appended to sDocu like every other help block.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for Bartlett's test. The three sample groups, of sizes 6, 7 and 5, give
    ''' k - 1 = 2 degrees of freedom. Groups A and B repeat the F-test data, so the two tests can be
    ''' compared on the same values.
    ''' </summary>
    Public Sub howVarianceBartlettTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE BARTLETT'S TEST FOR VARIANCES?               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Bartlett's test checks Ho: all population variances are     " & vbCrLf
        sTmp &= " equal, with a chi-square statistic with k - 1 degrees of    " & vbCrLf
        sTmp &= " freedom for k groups. It assumes normal populations.        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The lower limit of two groups matches the F-test case. With k = 2, the chi-square
        ' statistic has 1 degree of freedom.
        sTmp &= " Input two or more groups; their sizes may differ:           " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [A] = { 20.1 19.8 20.4 20.0 19.7 20.3 }                  " & vbCrLf
        sTmp &= "    [B] = { 20.6 19.2 20.9 19.5 20.8 19.1 20.2 }             " & vbCrLf
        sTmp &= "    [C] = { 20.2 20.0 20.5 19.9 20.1 }                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        ' The separator layout is kept identical, so this block joins cleanly with any text that
        ' follows it in sDocu.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the straight-line fit. The sample Y values rise by about 2 per step
    ''' of X from 3.1 at X = 1, so the fit gives roughly A = 1 and B = 2.
    ''' </summary>
    Public Sub howSimpleLinearRegression()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SIMPLE LINEAR REGRESSION?                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The simple linear regression fits                           " & vbCrLf
        sTmp &= "    Y = A + BX                                               " & vbCrLf
        sTmp &= " by least squares and tests the coefficients.                " & vbCrLf
        sTmp &= " 'Show Graphic Result' draws the data, the fitted curve and  " & vbCrLf
        sTmp &= " the residuals in the graph window.                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The help texts for the simple regressions give the same input rule: the first group is
        ' X, the second is Y, and both have the same length. The groups are read by position, not
        ' by their names.
        sTmp &= " Input two groups with the same number of values: the        " & vbCrLf
        sTmp &= " first group is X and the second group is Y.                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [X] = { 1 2 3 4 5 6 7 8 }                                " & vbCrLf
        sTmp &= "    [Y] = { 3.1 4.9 7.2 8.8 11.1 13.0 14.8 17.2 }            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the quadratic fit. The sample Y values stay close to X^2: X = 8
    ''' gives 64.9 against 64. So C should come out near 1, with small A and B.
    ''' </summary>
    Public Sub howSimpleQuadraticRegression()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SIMPLE QUADRATIC REGRESSION?                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The simple quadratic regression fits                        " & vbCrLf
        sTmp &= "    Y = A + BX + CX^2                                        " & vbCrLf
        sTmp &= " by least squares and tests the coefficients.                " & vbCrLf
        sTmp &= " 'Show Graphic Result' draws the data, the fitted curve and  " & vbCrLf
        sTmp &= " the residuals in the graph window.                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups with the same number of values: the        " & vbCrLf
        sTmp &= " first group is X and the second group is Y.                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [X] = { 1 2 3 4 5 6 7 8 }                                " & vbCrLf
        sTmp &= "    [Y] = { 2.1 4.8 10.2 16.9 26.1 37.0 50.2 64.9 }          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        ' Appended to sDocu before writeTheResults is called, like the other regression help
        ' texts.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the cubic fit. The sample Y values follow X^3 closely, for example
    ''' 512.4 at X = 8 against 512. So D should be near 1 and the lower-order terms small.
    ''' </summary>
    Public Sub howSimpleCubicRegression()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SIMPLE CUBIC REGRESSION?                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The simple cubic regression fits                            " & vbCrLf
        sTmp &= "    Y = A + BX + CX^2 + DX^3                                 " & vbCrLf
        sTmp &= " by least squares and tests the coefficients.                " & vbCrLf
        sTmp &= " 'Show Graphic Result' draws the data, the fitted curve and  " & vbCrLf
        sTmp &= " the residuals in the graph window.                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups with the same number of values: the        " & vbCrLf
        sTmp &= " first group is X and the second group is Y.                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [X] = { 1 2 3 4 5 6 7 8 }                                " & vbCrLf
        sTmp &= "    [Y] = { 1.2 8.1 26.8 64.3 125.2 215.9 343.1 512.4 }      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        ' Same append-then-write order as the other regression help texts.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the reciprocal fit. With the default m = 0, 1/Y for the sample is
    ''' about 0.10, 0.20, 0.29 and so on up to 0.77. That rises by about 0.1 per step of X, so B is
    ''' near 0.1.
    ''' </summary>
    Public Sub howSimpleRationalRegression()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SIMPLE RATIONAL REGRESSION?                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The simple rational regression fits                         " & vbCrLf
        sTmp &= "    1/(Y-m) = A + BX                                         " & vbCrLf
        sTmp &= " by least squares and tests the coefficients.                " & vbCrLf
        ' The rule that m lies below every Y keeps Y - m positive. A value equal to m would make
        ' 1/(Y - m) a division by zero.
        sTmp &= " m is the theoretical minimum of Y typed in the dialog (0 by " & vbCrLf
        sTmp &= " default); it must lie below every Y.                        " & vbCrLf
        sTmp &= " 'Show Graphic Result' draws the data, the fitted curve and  " & vbCrLf
        sTmp &= " the residuals in the graph window.                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups with the same number of values: the        " & vbCrLf
        sTmp &= " first group is X and the second group is Y.                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [X] = { 1 2 3 4 5 6 7 8 }                                " & vbCrLf
        sTmp &= "    [Y] = { 9.8 5.1 3.4 2.6 2.0 1.7 1.5 1.3 }                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the squared-response fit. With m = 0, the sample Y^2 values run
    ''' 1.96, 4.0, 5.76 and so on up to 16.0. That rises by about 2 per step of X, so B is near 2.
    ''' </summary>
    Public Sub howSimpleSquareRootRegression()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SIMPLE SQUARE ROOT REGRESSION?               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The simple square root regression fits                      " & vbCrLf
        sTmp &= "    (Y - m)^2 = A + BX                                       " & vbCrLf
        sTmp &= " by least squares and tests the coefficients.                " & vbCrLf
        ' This m rule is the same as in the reciprocal and exponential help texts. Only the
        ' cube-root text gives a different definition of m.
        sTmp &= " m is the theoretical minimum of Y typed in the dialog (0 by " & vbCrLf
        sTmp &= " default); it must lie below every Y.                        " & vbCrLf
        sTmp &= " 'Show Graphic Result' draws the data, the fitted curve and  " & vbCrLf
        sTmp &= " the residuals in the graph window.                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups with the same number of values: the        " & vbCrLf
        sTmp &= " first group is X and the second group is Y.                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [X] = { 1 2 3 4 5 6 7 8 }                                " & vbCrLf
        sTmp &= "    [Y] = { 1.4 2.0 2.4 2.8 3.1 3.5 3.7 4.0 }                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the cubed-response fit. The text says m is the midpoint of the Y
    ''' range, which for the sample is (7.0 + 13.0) / 2 = 10.0. So Y - m runs from -3.0 to 3.0, and
    ''' the cubes change sign in the middle of the data.
    ''' </summary>
    Public Sub howSimpleCubeRootRegression()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SIMPLE CUBE ROOT REGRESSION?                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The simple cube root regression fits                        " & vbCrLf
        sTmp &= "    (Y - m)^3 = A + BX                                       " & vbCrLf
        sTmp &= " by least squares and tests the coefficients.                " & vbCrLf
        ' Unlike the neighbouring help texts, this one gives no dialog entry or lower-bound rule
        ' for m. Cubing keeps the sign, so Y below m is allowed.
        sTmp &= " m is the midpoint of the range of Y.                        " & vbCrLf
        sTmp &= " 'Show Graphic Result' draws the data, the fitted curve and  " & vbCrLf
        sTmp &= " the residuals in the graph window.                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups with the same number of values: the        " & vbCrLf
        sTmp &= " first group is X and the second group is Y.                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [X] = { 1 2 3 4 5 6 7 8 }                                " & vbCrLf
        sTmp &= "    [Y] = { 7.0 7.3 7.7 8.4 11.6 12.3 12.7 13.0 }            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the exponential fit. The sample Y values are close to e^X, for
    ''' example 2.7, 7.4, 20.1 and so on up to 2981.0. With m = 0, LN(Y) runs about 1, 2, 3 and so
    ''' on up to 8, giving A near 0 and B near 1.
    ''' </summary>
    Public Sub howSimpleExponentialRegression()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SIMPLE EXPONENTIAL REGRESSION?               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The simple exponential regression fits                      " & vbCrLf
        sTmp &= "    LN(Y - m) = A + BX                                       " & vbCrLf
        sTmp &= " by least squares and tests the coefficients.                " & vbCrLf
        ' Y - m must be positive for the logarithm. That is why m has to lie below every Y.
        sTmp &= " m is the theoretical minimum of Y typed in the dialog (0 by " & vbCrLf
        sTmp &= " default); it must lie below every Y.                        " & vbCrLf
        sTmp &= " 'Show Graphic Result' draws the data, the fitted curve and  " & vbCrLf
        sTmp &= " the residuals in the graph window.                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups with the same number of values: the        " & vbCrLf
        sTmp &= " first group is X and the second group is Y.                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [X] = { 1 2 3 4 5 6 7 8 }                                " & vbCrLf
        sTmp &= "    [Y] = { 2.7 7.4 20.1 54.6 148.4 403.4 1096.6 2981.0 }    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the fit that is logarithmic in X. At X = 1, LN(X) = 0 and the sample
    ''' Y is 1.0, so A is near 1. At X = 8, LN 8 is about 2.08 and Y is 5.1, so B is near 2.
    ''' </summary>
    Public Sub howSimpleLogarithmicRegression()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SIMPLE LOGARITHMIC REGRESSION?               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The simple logarithmic regression fits                      " & vbCrLf
        sTmp &= "    Y = A + B*LN(X)                                          " & vbCrLf
        sTmp &= " by least squares and tests the coefficients.                " & vbCrLf
        ' LN(X) is undefined for zero or negative X. That is why this text puts its restriction on
        ' X instead of on Y.
        sTmp &= " Every X must be positive.                                   " & vbCrLf
        sTmp &= " 'Show Graphic Result' draws the data, the fitted curve and  " & vbCrLf
        sTmp &= " the residuals in the graph window.                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups with the same number of values: the        " & vbCrLf
        sTmp &= " first group is X and the second group is Y.                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [X] = { 1 2 3 4 5 6 7 8 }                                " & vbCrLf
        sTmp &= "    [Y] = { 1.0 2.4 3.2 3.7 4.2 4.5 4.9 5.1 }                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        ' Appended and written in the same order as the other regression help texts.
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the logistic-style fit. If 100 is typed as M, the sample Y = 2 gives
    ''' LN(100/2 - 1) = LN 49, about 3.89. Y = 48 gives about 0.08, and Y = 93 gives about -2.59. So
    ''' B comes out negative for rising Y.
    ''' </summary>
    Public Sub howSimpleSigmoidRegression()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SIMPLE SIGMOID REGRESSION?                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The simple sigmoid regression fits                          " & vbCrLf
        sTmp &= "    LN((M-m)/(Y-m) - 1) = A + BX                             " & vbCrLf
        sTmp &= " by least squares and tests the coefficients.                " & vbCrLf
        ' With m fixed at 0, the left side becomes LN(M/Y - 1). It needs M/Y > 1 to stay defined,
        ' which means M must exceed every Y.
        sTmp &= " Here m = 0 and M is the theoretical maximum of Y typed in   " & vbCrLf
        sTmp &= " the dialog, or found from the data when left empty. Y must  " & vbCrLf
        sTmp &= " not be negative.                                            " & vbCrLf
        sTmp &= " 'Show Graphic Result' draws the data, the fitted curve and  " & vbCrLf
        sTmp &= " the residuals in the graph window.                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups with the same number of values: the        " & vbCrLf
        sTmp &= " first group is X and the second group is Y.                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [X] = { 1 2 3 4 5 6 7 8 }                                " & vbCrLf
        sTmp &= "    [Y] = { 2 5 12 26 48 70 85 93 }                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the multiple regression. The sample has two predictors and eight
    ''' rows. Because the last group is taken as Y, adding a group at the end changes which column
    ''' is the response.
    ''' </summary>
    Public Sub howMultipleLinearRegression()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE MULTIPLE LINEAR REGRESSION?                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The multiple linear regression fits                         " & vbCrLf
        sTmp &= "    Y = B0 + B1X1 + B2X2 + ...                               " & vbCrLf
        sTmp &= " by least squares, tests the model with ANOVA and each       " & vbCrLf
        sTmp &= " coefficient with a t-test, and shows the correlations.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The three-group minimum means at least two X columns plus Y. A single X with Y belongs
        ' under the simple linear regression.
        sTmp &= " Input three or more groups with the same number of values:  " & vbCrLf
        sTmp &= " the last group is Y, the groups before it are X1, X2, ...   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [X1] = { 1 2 3 4 5 6 7 8 }                               " & vbCrLf
        sTmp &= "    [X2] = { 3 1 4 2 6 5 8 7 }                               " & vbCrLf
        sTmp &= "    [Y]  = { 9 8 14 12 20 19 26 25 }                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the interaction model. The product column is computed row by row:
    ''' the first sample row gives X1X2 = 1 * 3 = 3, and the last gives 8 * 7 = 56. The input is
    ''' exactly three groups in the order X1, X2, Y.
    ''' </summary>
    Public Sub howTwoInteractiveRegression()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE REGRESSION WITH TWO INTERACTIVE VARIABLES?   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " This regression fits                                        " & vbCrLf
        sTmp &= "    Y = B0 + B1X1 + B2X2 + B3X1X2                            " & vbCrLf
        ' The interaction column comes from X1 and X2, so it is never part of the input. Only
        ' three groups are typed in.
        sTmp &= " where X1X2, the product of X1 and X2, is the interaction.   " & vbCrLf
        sTmp &= " The model is tested with ANOVA and each coefficient with a  " & vbCrLf
        sTmp &= " t-test.                                                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input three groups with the same number of values:          " & vbCrLf
        sTmp &= " X1, X2 and then Y.                                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [X1] = { 1 2 3 4 5 6 7 8 }                               " & vbCrLf
        sTmp &= "    [X2] = { 3 1 4 2 6 5 8 7 }                               " & vbCrLf
        sTmp &= "    [Y]  = { 8 7 20 14 38 37 64 62 }                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the runs tests on a sequence. The sample sales have median 15 and
    ''' mean 180/12 = 15. They take 11 distinct values, which is more than five, so runs up and down
    ''' are counted as well.
    ''' </summary>
    Public Sub howRandomnessTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE RANDOMNESS TEST FOR SEQUENCE?                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The runs tests check Ho: the values occur in random order.  " & vbCrLf
        sTmp &= " Runs above and below the median and the mean are counted,   " & vbCrLf
        ' The limit of five distinct values is the condition stated for the up-and-down runs. Data
        ' with five or fewer distinct values get only the median and mean runs.
        sTmp &= " and runs up and down when the data have more than five      " & vbCrLf
        sTmp &= " different values. Each group is tested in its input order.  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one or more sequences of data:                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Daily Sales] = { 12 15 11 18 14 19 13 17 16 10 20 15 }  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the sign test. If 20 is typed as the median, the sample has 4 values
    ''' above (25, 30, 22, 28) and 6 below, with none equal, so the binomial uses n = 10.
    ''' </summary>
    Public Sub howSignTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE ONE SAMPLE SIGN TEST?                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The sign test checks Ho: the population median is equal     " & vbCrLf
        sTmp &= " to a given value, counting the values above (+) and below   " & vbCrLf
        ' Values equal to the typed median are dropped. So n for the binomial can be smaller than
        ' the group size, and it can reach zero if every value equals the median.
        sTmp &= " (-) it with the binomial distribution. Values equal to the  " & vbCrLf
        sTmp &= " median are dropped. Type the median in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one group of data:                                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Waiting Time] = { 12 18 7 25 16 30 22 9 28 19 }         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the one-sample signed-rank test. Against a median of 20, the sample
    ''' differences -8, -2, -13, 5, -4, 10, 2, -11, 8 and -1 are ranked by absolute size, with ties
    ''' averaged. The positive ranks sum to 22 and the negative ranks to 33, which together make 10
    ''' * 11 / 2 = 55.
    ''' </summary>
    Public Sub howWilcoxonSignedRankTestOneSample()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE WILCOXON SIGNED-RANK TEST?                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The one-sample Wilcoxon signed-rank test checks Ho: the     " & vbCrLf
        sTmp &= " population median is equal to a given value. The            " & vbCrLf
        ' Ranking is by the absolute size of each difference, and the sign is applied afterwards.
        ' Equal sizes share the average of their ranks, as with the two differences of 2, which
        ' each get 2.5.
        sTmp &= " differences from that value are ranked by size and the      " & vbCrLf
        sTmp &= " ranks of positive and negative differences are summed.      " & vbCrLf
        sTmp &= " Type the median in the dialog.                              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one group of data:                                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Waiting Time] = { 12 18 7 25 16 30 22 9 28 19 }         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Adds the help block for the two-sample runs test. Sorting the sample groups together gives A
    ''' A A A B A B A B B B B B, which is 6 runs. That count is compared with the number expected
    ''' when the samples are mixed at random.
    ''' </summary>
    Public Sub howRandomnessTest2()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE RANDOMNESS TEST FOR TWO SAMPLES?             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The runs test for two samples (Wald-Wolfowitz) checks Ho:   " & vbCrLf
        sTmp &= " the two samples come from the same population. The values   " & vbCrLf
        sTmp &= " of both samples are sorted together and the runs of values  " & vbCrLf
        ' The sorted order fixes the runs, so tied values from different groups would make the
        ' count depend on how the ties are ordered. The sample data have no such ties.
        sTmp &= " from the same sample are counted; few runs reject Ho.       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups; their sizes may differ:                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Group A] = { 23 31 18 27 35 22 }                        " & vbCrLf
        sTmp &= "    [Group B] = { 29 41 38 33 45 36 40 }                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        ' As in every routine here, the display is called only after sDocu holds the new block.
        writeTheResults()

    End Sub

End Module
