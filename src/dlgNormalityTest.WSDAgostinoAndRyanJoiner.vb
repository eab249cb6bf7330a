Imports System.Math

Partial Public Class dlgNormalityTest
    Inherits Form

    ' The basic subroutines in this module are :
    ' WSnormalityTest        ' Weinberg & Schumacher's test (a modified range test)
    ' DDnormalityTest        ' D'Agostino's D test
    ' DAgostinoK2Test        ' D'Agostino's K-squared test (skewness and kurtosis)
    ' RyanJoinerTest         ' Ryan-Joiner test

    ''' <summary>
    ''' Reports P only in bands (&lt; 0.01, &lt; 0.05, &gt; 0.05) from the table below and appends
    ''' the results to sDocu.
    ''' </summary>
    Private Sub WSnormalityTest(ByVal iGr As Integer)
        ' Source :   Research design and Statistical analysis/2nd Edition
        '              by Jerome L. Myers and Arnold D. Well
        '            p.78  (published by Lawrence Erlbaum Assoc.)
        '
        ' Weinberg & Schumacher
        ' Call it a modified range test
        ' Reject normality if q is too small or too large
        ' The sampling distribution of q is studentized range
        '
        ' This test is not very powerful

        Dim [iN] As Integer
        Dim dQ As Double, dSD As Double, dRange As Double
        Dim dT(,) As Double  ' for storing the table for T-values
        Dim dCatch() As Double
        Dim iC As Integer, j As Integer

        [iN] = iElement(iGr)
        dRange = 0.0
        dSD = 0.0
        dQ = 0.0
        ' Column 1 is the sample size and is matched against N. Columns 2 and 3 bound q at the 1%
        ' level, and columns 4 and 5 at the 5% level. Rows must stay in ascending order of column
        ' 1 for the search below.
        ReDim dT(38, 5)
        ReDim dCatch(5)

        ' load up the t values. df is d.f.
        dT(1, 1) = 3.0            ' i.e. d.f. = 3.0
        dT(1, 2) = 1.737
        dT(1, 3) = 2.0
        dT(1, 4) = 1.758
        dT(1, 5) = 1.999
        dT(2, 1) = 4.0
        dT(2, 2) = 1.87
        dT(2, 3) = 2.445
        dT(2, 4) = 1.98
        dT(2, 5) = 2.429
        dT(3, 1) = 5.0
        dT(3, 2) = 2.02
        dT(3, 3) = 2.803
        dT(3, 4) = 2.15
        dT(3, 5) = 2.753
        dT(4, 1) = 6.0
        dT(4, 2) = 2.15
        dT(4, 3) = 3.095
        dT(4, 4) = 2.28
        dT(4, 5) = 3.012
        dT(5, 1) = 7.0
        dT(5, 2) = 2.26
        dT(5, 3) = 3.338
        dT(5, 4) = 2.4
        dT(5, 5) = 3.222
        dT(6, 1) = 8.0
        dT(6, 2) = 2.35
        dT(6, 3) = 3.543
        dT(6, 4) = 2.5
        dT(6, 5) = 3.399
        dT(7, 1) = 9.0
        dT(7, 2) = 2.44
        dT(7, 3) = 3.72
        dT(7, 4) = 2.59
        dT(7, 5) = 3.552
        dT(8, 1) = 10.0
        dT(8, 2) = 2.51
        dT(8, 3) = 3.875
        dT(8, 4) = 2.67
        dT(8, 5) = 3.685
        dT(9, 1) = 11.0
        dT(9, 2) = 2.58
        dT(9, 3) = 4.012
        dT(9, 4) = 2.74
        dT(9, 5) = 3.8
        dT(10, 1) = 12.0
        dT(10, 2) = 2.64
        dT(10, 3) = 4.134
        dT(10, 4) = 2.8
        dT(10, 5) = 3.91
        dT(11, 1) = 13.0
        dT(11, 2) = 2.7
        dT(11, 3) = 4.244
        dT(11, 4) = 2.82
        dT(11, 5) = 4.0
        dT(12, 1) = 14.0
        dT(12, 2) = 2.75
        dT(12, 3) = 4.34
        dT(12, 4) = 2.92
        dT(12, 5) = 4.09
        dT(13, 1) = 15.0
        dT(13, 2) = 2.8
        dT(13, 3) = 4.44
        dT(13, 4) = 2.97
        dT(13, 5) = 4.17
        dT(14, 1) = 16.0
        dT(14, 2) = 2.84
        dT(14, 3) = 4.52
        dT(14, 4) = 3.01
        dT(14, 5) = 4.24
        dT(15, 1) = 17.0
        dT(15, 2) = 2.88
        dT(15, 3) = 4.6
        dT(15, 4) = 3.06
        dT(15, 5) = 4.31
        dT(16, 1) = 18.0
        dT(16, 2) = 2.92
        dT(16, 3) = 4.67
        dT(16, 4) = 3.1
        dT(16, 5) = 4.37
        dT(17, 1) = 19.0
        dT(17, 2) = 2.96
        dT(17, 3) = 4.74
        dT(17, 4) = 3.14
        dT(17, 5) = 4.43
        dT(18, 1) = 20.0
        dT(18, 2) = 2.99
        dT(18, 3) = 4.8
        dT(18, 4) = 3.18
        dT(18, 5) = 4.49
        dT(19, 1) = 25.0
        dT(19, 2) = 3.15
        dT(19, 3) = 5.06
        dT(19, 4) = 3.34
        dT(19, 5) = 4.71
        dT(20, 1) = 30.0
        dT(20, 2) = 3.27
        dT(20, 3) = 5.26
        dT(20, 4) = 3.47
        dT(20, 5) = 4.89
        dT(21, 1) = 35.0
        dT(21, 2) = 3.38
        dT(21, 3) = 5.42
        dT(21, 4) = 3.58
        dT(21, 5) = 5.04
        dT(22, 1) = 40.0
        dT(22, 2) = 3.47
        dT(22, 3) = 5.56
        dT(22, 4) = 3.67
        dT(22, 5) = 5.16
        dT(23, 1) = 45.0
        dT(23, 2) = 3.55
        dT(23, 3) = 5.67
        dT(23, 4) = 3.75
        dT(23, 5) = 5.26
        dT(24, 1) = 50.0
        dT(24, 2) = 3.62
        dT(24, 3) = 5.77
        dT(24, 4) = 3.83
        dT(24, 5) = 5.35
        dT(25, 1) = 55.0
        dT(25, 2) = 3.69
        dT(25, 3) = 5.86
        dT(25, 4) = 3.9
        dT(25, 5) = 5.43
        dT(26, 1) = 60.0
        dT(26, 2) = 3.75
        dT(26, 3) = 5.94
        dT(26, 4) = 3.96
        dT(26, 5) = 5.51
        dT(27, 1) = 65.0
        dT(27, 2) = 3.8
        dT(27, 3) = 6.01
        dT(27, 4) = 4.01
        dT(27, 5) = 5.57
        dT(28, 1) = 70.0
        dT(28, 2) = 3.85
        dT(28, 3) = 6.07
        dT(28, 4) = 4.06
        dT(28, 5) = 5.63
        dT(29, 1) = 75.0
        dT(29, 2) = 3.9
        dT(29, 3) = 6.13
        dT(29, 4) = 4.11
        dT(29, 5) = 5.68
        dT(30, 1) = 80.0
        dT(30, 2) = 3.94
        dT(30, 3) = 6.18
        dT(30, 4) = 4.16
        dT(30, 5) = 5.73
        dT(31, 1) = 85.0
        dT(31, 2) = 3.99
        dT(31, 3) = 6.23
        dT(31, 4) = 4.2
        dT(31, 5) = 5.78
        dT(32, 1) = 90.0
        dT(32, 2) = 4.02
        dT(32, 3) = 6.27
        dT(32, 4) = 4.24
        dT(32, 5) = 5.82
        dT(33, 1) = 95.0
        dT(33, 2) = 4.06
        dT(33, 3) = 6.32
        dT(33, 4) = 4.27
        dT(33, 5) = 5.86
        dT(34, 1) = 100.0
        dT(34, 2) = 4.1
        dT(34, 3) = 6.36
        dT(34, 4) = 4.31
        dT(34, 5) = 5.9
        dT(35, 1) = 150.0
        dT(35, 2) = 4.38
        dT(35, 3) = 6.64
        dT(35, 4) = 4.59
        dT(35, 5) = 6.18
        dT(36, 1) = 200.0
        dT(36, 2) = 4.59
        dT(36, 3) = 6.84
        dT(36, 4) = 4.78
        dT(36, 5) = 6.39
        dT(37, 1) = 500.0
        dT(37, 2) = 5.13
        dT(37, 3) = 7.42
        dT(37, 4) = 5.47
        dT(37, 5) = 6.94
        dT(38, 1) = 1000.0
        dT(38, 2) = 5.57
        dT(38, 3) = 7.8
        dT(38, 4) = 5.79
        dT(38, 5) = 7.33

        ' find the range and q = range / SD
        dRange = dMax(iGr) - dMin(iGr)
        ' q is the range in units of the sample SD. Both too small and too large a q count against
        ' normality.
        dQ = dRange / dSampleSD(iGr)

        dCatch(1) = [iN]
        ' find the appropriate T values for the given sample size here (no need for two-dimensional interpolation)
        For iC = 1 To 38 Step 1
            If dCatch(1) = dT(iC, 1) Then
                dCatch(2) = dT(iC, 2)
                dCatch(3) = dT(iC, 3)
                dCatch(4) = dT(iC, 4)
                dCatch(5) = dT(iC, 5)
                Exit For
            End If
            If dCatch(1) < dT(iC, 1) Then
                ' - value is in between the points iC-1 and iC
                ' - need to interpolate in 1 dimension
                Dim dSlope As Double
                ' Linear interpolation between neighbouring rows. For N = 22, slope = (22 - 20) /
                ' (25 - 20) = 0.4, so the lower 1% bound is 2.99 + (3.15 - 2.99) * 0.4 = 3.054.
                dSlope = (dCatch(1) - dT(iC - 1, 1)) / (dT(iC, 1) - dT(iC - 1, 1))
                For j = 2 To 5 Step 1
                    dCatch(j) = dT(iC - 1, j) + ((dT(iC, j) - dT(iC - 1, j)) * dSlope)
                Next
                Exit For
            End If
        Next

        ' For N larger than 1000:
        If [iN] > 1000 Then
            dCatch(2) = dT(38, 2)
            dCatch(3) = dT(38, 3)
            dCatch(4) = dT(38, 4)
            dCatch(5) = dT(38, 5)
        End If

        ' SEE IF Q IS SO SMALLER THAN T(LO) OR LARGER THAN T(HI):
        Dim sTempS As String
        sTempS = ""
        ' The 1% bounds are tested first because they lie outside the 5% bounds. Reversing the
        ' order would never report P < 0.01.
        If dQ < dCatch(2) Or dQ > dCatch(3) Then
            sTempS = "P < 0.01"
        ElseIf dQ < dCatch(4) Or dQ > dCatch(5) Then
            sTempS = "P < 0.05"
        Else
            sTempS = "P > 0.05"
        End If

        ' OUTPUT THE RESULTS:
        sDocu &= "W/S NORMALITY TEST" & vbCrLf & vbCrLf
        sDocu &= "    Range = " & writeDouble(iDeci, dRange) & vbCrLf
        sDocu &= "    SD = " & writeDouble(iDeci, dSampleSD(iGr)) & vbCrLf
        sDocu &= "    q = " & writeDouble(iDeci, dQ) & vbCrLf & vbCrLf
        sDocu &= "    " & sTempS & vbCrLf
        sDocu &= vbCrLf

        ' Same conditions as the text above. Each branch passes a p-value inside its band (0.009,
        ' 0.049) or outside both bands (0.06), so that sayComments decides against dSigLevel.
        If dQ < dCatch(2) Or dQ > dCatch(3) Then
            Call sayComments(0.009)
            Return
        ElseIf dQ < dCatch(4) Or dQ > dCatch(5) Then
            Call sayComments(0.049)
            Return
        End If
        Call sayComments(0.06)
    End Sub

    ''' <summary>
    ''' Appends T, SS and D to sDocu. This test produces no p-value or decision.
    ''' </summary>
    Private Sub DDnormalityTest(ByVal iGr As Integer)
        ' N3 D^(3/2)(ssQ)^(3/2) has a N(0,1) distribution
        '
        ' Source :   Research design and Statistical analysis/2nd Edition
        '              by Jerome L. Myers and Arnold D. Well
        '            p.83  (published by Lawrence Erlbaum Assoc.)
        '
        ' Call it a test of skewness
        ' Reject normality if Z is too large positive or negative
        '
        ' More information of this test:
        ' [1] D'Agostino, R. B.(1971), An omnibus test of normality for moderate and large sample sizes. Biometrika, 58, 341-348.
        ' [2] Razali and Wah (2011), Power comparisons of Shapiro-Wilks, Kolmogorov-Smirnov,
        '     Lilliefors and Anderson-Darling tests. Journal of Statistical Modeling and Analytics, 2(1), 21-33.

        Dim dZ As Double ' z-value such that Z is o(0,1)
        Dim dT As Double ' temp value
        Dim dSS As Double
        Dim [iN], iC As Integer
        [iN] = iElement(iGr)

        ' INITIALIZING:
        iC = 1
        dT = 0.0
        dSS = 0.0
        dZ = 0.0

        For iC = 1 To [iN] Step 1
            ' The weight i - (n + 1) / 2 runs from -(n - 1)/2 to +(n - 1)/2 (for example -1, 0, 1
            ' for n = 3). dDataSorted must be ascending for T to be non-negative.
            dT += (iC - (([iN] + 1) / 2)) * dDataSorted(iGr, iC)
            dSS += ((dDataSorted(iGr, iC) - dMean(iGr)) ^ 2)
        Next

        ' D = T / sqrt(n^3 * SS), where SS is the plain sum of squared deviations, not divided by
        ' n.
        dZ = dT / ((([iN] ^ 3) * dSS) ^ 0.5)

        ' OUTPUT THE RESULTS:
        sDocu &= "D'AGOSTINO'S D NORMALITY TEST" & vbCrLf & vbCrLf
        sDocu &= "    T = " & writeDouble(iDeci, dT) & "   SS = " & writeDouble(iDeci, dSS) & vbCrLf
        sDocu &= "    D = " & writeDouble(iDeci, dZ) & vbCrLf
        sDocu &= vbCrLf & vbCrLf
    End Sub

    ''' <summary>
    ''' Appends the skewness, kurtosis and omnibus sections to sDocu, each followed by its own
    ''' decision.
    ''' </summary>
    Private Sub DAgostinoK2Test(ByVal iGr As Integer)
        ' D'Agostino's K-squared test
        '
        ' 1. Test of skewness (proposed by D'Agostino in 1970)
        '    This is an omnibus test of departures from normality
        '    using the sample's skewness (i.e. third standardized moment)
        '         - Test of Skewness (n > 8)
        '    When n > 8, then the statistic Y will approx have a N(0, 1) dist
        '    Unfortunately, the simulation study by R.B. D'Agostino (1973) in
        '    "An omnibus test of normality for moderate and large sample sizes"
        '     Biometrika, 60, 613-622 showed that the sampling distribution
        '    of Y was rather slow to converge to normal at moderate or even large
        '    sample sizes (even at n = 1000 !!!)
        '    The test statistic Y will also have difficulty to measure significant
        '    skewness in highly skewed distributions with short or long tails,
        '    especially the distibutions that have a sharp peak and stiff walls
        '    So the goodness of fit of the datay may not be good
        '    Thus a more powerful test statistic K2 of the test is proposed
        '
        ' 2. Test of kurtosis (proposed by Anscombe and Glynn in 1983)
        '    This is an omnibus test of departures from tail weight
        '    using the sample's kurtosis (i.e. 4th standardized moment)
        '    This test is more powerful than the test of skewness
        '         - Test of kurtosis (n >= 20)
        '
        ' 3. The omnibus K2 test (proposed by D'Agostino and E.S. Pearson in 1973)
        '    - Combining both skewness and kurtosis statistics into a test statistic
        '      K2 (i.e. K-squared) that approximates a chi-square dist
        '    - Each of the statistic (Z(s) and Z(k)) is squared, then added, hence the
        '      name K2.
        '      It is degree 2 chi-square dist because it combines the squares of 2
        '      N(0, 1) dist
        '
        ' REFERENCES:
        ' https://en.wikipedia.org/wiki/D%27Agostino%27s_K-squared_test
        ' R. D'Agostino, A. Belanger, and R. D'Agostino, Jr. (1990).
        '      "A suggestion for using powerful and informative
        '       tests of normality" The American Statistician, 44:4, 316-321
        ' D'Agostino et al. (1973)
        '
        ' Chi-square critical values
        ' df = 2:	0.05, 5.99	0.01, 9.21

        On Error GoTo L0

        ' Any runtime error from here on jumps to L0. Sections already added to sDocu stay in the
        ' report, so the overflow note can follow the skewness or kurtosis results.
        Dim dS, dT As Double
        Dim dSS, dSSQ, dSSC, dSSS As Double
        Dim db2s, dW2, dDelta, dAlpha, dYs, dXk, dA, dk2, dST As Double
        Dim i, kN As Integer
        Dim sTemp As String

        sTemp = ""
        kN = iElement(iGr)

        sTemp &= "D'AGOSTINO K-SQUARED TEST" & vbCrLf & vbCrLf
        sTemp &= "    (D'Agostino - Belanger - Pearson's Skewness, Kurtosis, and Omnibus Tests)" & vbCrLf
        sTemp &= "    (Equations from the paper by R. D'Agostino, A. Belanger, and R. D'Agostino, Jr., 1990)" & vbCrLf

        ' INITIALIZING:
        dSSQ = 0.0
        dSSC = 0.0
        dSSS = 0.0
        ' dData needs no sorting here, because only sums of powers are taken.
        For i = 1 To kN Step 1
            dSSQ += (dData(iGr, i) - dMean(iGr)) ^ 2
            dSSC += (dData(iGr, i) - dMean(iGr)) ^ 3
            dSSS += (dData(iGr, i) - dMean(iGr)) ^ 4
        Next
        ' Moments are divided by n, not n - 1. dS is the sample skewness, and dk2 is the plain
        ' kurtosis, which is about 3 for normal data.
        dSS = dSSQ / kN
        dSSC = dSSC / kN
        dSSS = dSSS / kN
        dS = dSSC / (dSS ^ 1.5)
        dk2 = dSSS / (dSS ^ 2)

        sTemp &= vbCrLf
        sTemp &= "    Skewness = " & writeDouble(iDeci, dS) & vbCrLf

        ' TEST OF SKEWNESS:
        sTemp &= vbCrLf
        sTemp &= "      Test of Skewness (n > 8)" & vbCrLf
        '   Test statistic Y:
        dYs = dS * (((kN + 1) / (kN - 2) * (kN + 3) / 6) ^ 0.5)
        sTemp &= "      Y = " & writeDouble(iDeci, dYs) & vbCrLf
        '   Beta2(s):
        db2s = 3 / (kN - 2) * ((kN ^ 2) + 27 * kN - 70) / (kN + 5) * (kN + 1) / (kN + 7) * (kN + 3) / (kN + 9)
        sTemp &= "      Beta2(s) = " & writeDouble(iDeci, db2s) & vbCrLf
        '   W2 = -1 + (2 * (Beta2(s) - 1)) ^ 0.5
        dW2 = (-1.0 + ((2 * (db2s - 1.0)) ^ 0.5))
        sTemp &= "      W2 = " & writeDouble(iDeci, dW2) & vbCrLf
        '   Delta = 1 / (ln(W2 ^ 0.5)) ^ 0.5
        dT = dW2 ^ 0.5
        dDelta = 1 / (Log(dT) ^ 0.5)
        sTemp &= "      Delta = " & writeDouble(iDeci, dDelta) & vbCrLf
        '   Alpha = (2 / (W2 - 1)) ^ 0.5
        dAlpha = (2 / (dW2 - 1)) ^ 0.5
        sTemp &= "      Alpha = " & writeDouble(iDeci, dAlpha) & vbCrLf
        '   Z(s) = Delta * ln(Y / Alpha + (((Y / Alpha)^2 + 1)^ 0.5))
        ' now the test statistic Y is asymptotically normal (Z(s))
        dYs = dDelta * Log((dYs / dAlpha) + ((((dYs / dAlpha) ^ 2) + 1) ^ 0.5))
        sTemp &= "      Z(s) = " & writeDouble(iDeci, dYs) & vbCrLf
        ' two-tailed p-value from the standard normal distribution
        dSSQ = 2 * findRightFromZ(Abs(dYs))
        sTemp &= "      P = " & writeDouble(iDeciP, dSSQ) & " (two tailed)" & vbCrLf
        sTemp &= vbCrLf
        sDocu &= sTemp
        Call sayComments(dSSQ)

        ' ==============================================================================
        ' TEST OF KURTOSIS:
        sTemp = ""
        sTemp &= "    Kurtosis = " & writeDouble(iDeci, dk2) & vbCrLf
        sTemp &= vbCrLf
        '   the Anscombe-Glynn test
        sTemp &= "      Test of Kurtosis (n >= 20)" & vbCrLf

        ' Expected value and variance of the kurtosis:
        dSS = (3 * (kN - 1.0)) / (kN + 1.0) ' E(k)
        dSSS = 24 * kN / (kN + 1) * (kN - 2) / (kN + 1) * (kN - 3) / (kN + 3) / (kN + 5) ' Var(k)
        dXk = (dk2 - dSS) / (dSSS ^ 0.5)
        sTemp &= "      E(k) = " & writeDouble(iDeci, dSS) & vbCrLf
        sTemp &= "      Var(k) = " & writeDouble(iDeci, dSSS) & vbCrLf
        sTemp &= "      X = " & writeDouble(iDeci, dXk) & vbCrLf

        ' It is asymptotically normal (Z(k)) with the following moments:
        ' Pearson mean Beta2: mean = 3 * (n -1) / (n + 1)
        ' Pearson variance Beta2: var = 24 * n * (n - 2) * (n - 3) / ((n + 1) ^ 2 * (n + 3) * (n + 5))
        db2s = 6 * ((kN ^ 2) - (5 * kN) + 2) / (kN + 7) / (kN + 9)
        db2s = db2s * (6 * (kN + 3) / kN * (kN + 5) / (kN - 2) / (kN - 3)) ^ 0.5
        sTemp &= "      Beta(k) = " & writeDouble(iDeci, db2s) & vbCrLf
        dA = 6 + ((8 / db2s) * ((2 / db2s) + ((1 + (4 / (db2s ^ 2))) ^ 0.5)))
        sTemp &= "      A = " & writeDouble(iDeci, dA) & vbCrLf
        ' Cube-root transformation that turns X into an approximately N(0,1) Z(k) when n >= 20.
        dXk = (1 - (2 / (9 * dA))) - (((1 - (2 / dA)) / (1 + (dXk * ((2 / (dA - 4)) ^ 0.5)))) ^ (1 / 3))
        dXk = dXk / ((2 / (9 * dA)) ^ 0.5)
        ' now the test statistic dXk is asymptotically normal (Z(k))
        ' see Anscombe and Glynn (1983)
        sTemp &= "      Z(k) = " & writeDouble(iDeci, dXk) & vbCrLf
        ' two-tailed p-value from the standard normal distribution
        dSSQ = 2 * findRightFromZ(Abs(dXk))
        sTemp &= "      P = " & writeDouble(iDeciP, dSSQ) & " (two tailed)" & vbCrLf
        sTemp &= vbCrLf
        sDocu &= sTemp
        Call sayComments(dSSQ)

        ' ==============================================================================
        ' TEST OF OMNIBUS (K-Squared):
        sTemp = ""
        sTemp &= "    Omnibus Test" & vbCrLf & vbCrLf
        dST = dYs ^ 2 + dXk ^ 2
        sTemp &= "      K-Squared = (" & writeDouble(iDeci, dYs) & ")^2 + (" & writeDouble(iDeci, dXk) & ")^2 = "
        sTemp &= writeDouble(iDeci, dST) & vbCrLf
        ' p-value of K-Squared relative to chi-square distribution with df = 2
        ' this is a one-tailed test, right-tail
        dSSQ = findRightFromChi(dST, 2)
        sTemp &= "      P = " & writeDouble(iDeciP, dSSQ) & vbCrLf
        sTemp &= vbCrLf
        sDocu &= sTemp
        Call sayComments(dSSQ)
        Exit Sub
L0:
        ' Reached only through the On Error jump; the Exit Sub above keeps normal runs from
        ' printing this.
        sDocu &= vbCrLf
        sDocu &= "    Overflow was occurred in the D'Agostino K-Squared Test!" & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    ''' <summary>
    ''' Needs dDataSorted in ascending order. The resulting r goes to sayRyanJoinerProb2 for
    ''' critical values and the decision.
    ''' </summary>
    Private Sub RyanJoinerTest(ByVal iGr As Integer)
        ' Ryan-Joiner test is the latest modification of the correlation test
        ' for normality.  This test is computationally equivalent to the
        ' Shapiro-Francia W' test.
        '
        ' Reference for Ryan-Joiner test:
        ' Ryan TA, Joiner BL (1976) Normal probability plots and tests
        ' for normality. Technical Report, Statistics Department, The
        ' Pennsylvania State University.

        Dim XstarQ As Double
        Dim dTemp(), dQprob, dSum, dSumz, dSumproduct() As Double
        Dim dSumxsq, dSumzsq As Double
        Dim dTemp1 As Object
        Dim kl, kN As Integer
        Dim sTemp As String
        sTemp = ""

        kN = iElement(iGr)
        ReDim dTemp(kN)
        ReDim dSumproduct(kN)

        For kl = 1 To kN
            dTemp(kl) = dDataSorted(iGr, kl)
            ' Blom plotting position; for n = 5, i = 1 it is 0.625 / 5.25 = 0.119. The scores are
            ' paired with dDataSorted by index, so that array must be in ascending order.
            dQprob = ((kl - 0.375) / (kN + 0.25))
            dSumproduct(kl) = findZfromLeft(dQprob)
        Next
        If kN Mod 2 = 1 Then
            ' Blom scores are symmetric, so setting the middle score of an odd sample to exactly 0
            ' keeps their sum at zero. The report below prints 0 for the score sum on that basis.
            dSumproduct((1 + kN) / 2) = 0.0
        End If

        ' computations for the r-value
        XstarQ = 0.0
        dSum = 0.0
        dSumz = 0.0
        dSumxsq = 0.0
        dSumzsq = 0.0
        For kl = 1 To kN
            XstarQ = XstarQ + (dTemp(kl) * dSumproduct(kl))
            dSum = dSum + dTemp(kl)
            dSumz = dSumz + dSumproduct(kl)
            dSumxsq = dSumxsq + ((dTemp(kl)) ^ 2)
            dSumzsq = dSumzsq + ((dSumproduct(kl)) ^ 2)
        Next

        ' 1. R as Ryan-Joiner test
        ' 2. r as Shapiro-Francia test
        ' http://www.real-statistics.com/tests-normality-and-symmetry/statistical-tests-normality-symmetry/shapiro-francia-test/
        dTemp1 = (kN * XstarQ) - (dSum * dSumz)
        dTemp1 = dTemp1 / (((kN * dSumxsq) - (dSum ^ 2)) ^ 0.5)
        dTemp1 = dTemp1 / (((kN * dSumzsq) - (dSumz ^ 2)) ^ 0.5)
        '
        sTemp &= "RYAN-JOINER NORMALITY TEST" & vbCrLf & vbCrLf
        sTemp &= "            Xi        Yi        XiYi        Xi^2      Yi^2" & vbCrLf
        sTemp &= "    ------------------------------------------------------" & vbCrLf
        For kl = 1 To kN Step 1
            sTemp += writeStringRight(14, dTemp(kl).ToString)
            sTemp &= writeDAR(10, dSumproduct(kl))
            sTemp &= writeDAR(12, dTemp(kl) * dSumproduct(kl))
            sTemp &= writeDAR(12, dTemp(kl) ^ 2)
            sTemp &= writeDAR(10, dSumproduct(kl) ^ 2) & vbCrLf
        Next
        sTemp &= "    ------------------------------------------------------" & vbCrLf
        sTemp &= writeStringRight(14, writeDD(dSum).ToString)
        ' Prints 0 rather than dSumz, relying on the symmetric scores set above.
        sTemp &= writeStringRight(10, "0")
        sTemp &= writeDAR(12, XstarQ)
        sTemp &= writeDAR(12, dSumxsq)
        sTemp &= writeDAR(10, dSumzsq) & vbCrLf & vbCrLf
        sTemp &= "    r = (" & kN & " * " & writeDD(XstarQ) & " - " & writeDD(dSum) & " * 0) / " & vbCrLf
        sTemp &= "        ((" & kN & " * " & writeDD(dSumxsq) & " - " & writeDD(dSum) & " ^ 2) ^ 0.5 * "
        sTemp &= "(" & kN & " * " & writeDD(dSumzsq) & " - 0 ^ 2) ^ 0.5)" & vbCrLf
        sTemp &= "      = " & writeDD(dTemp1) & vbCrLf & vbCrLf
        sDocu &= sTemp
        Call sayRyanJoinerProb2(kN, dTemp1)
    End Sub

    Private Sub sayRyanJoinerProb2(ByVal kN As Integer, ByVal dR As Double)
        Dim sTemp As String
        Dim dAlpha2 As Double
        Dim dCV01, dCV05, dCV10 As Double
        sTemp = ""

        ' This check runs after r has been computed and printed, so a small sample still shows its
        ' table before this note.
        If kN < 4 Then
            sTemp &= "    The number of data is too samll to run the test." & vbCrLf & vbCrLf
            sDocu &= sTemp
            Exit Sub
        End If

        ' Below 76 the critical values follow a polynomial in 1/sqrt(n). At n = 20 the 10% value
        ' is 1.0071 - 0.0307 - 0.0184 + 0.0019 = 0.9600.
        If kN < 76 Then
            dCV10 = 1.0071 - (0.1371 / kN ^ 0.5) - (0.3682 / kN) + (0.778 / kN ^ 2.0)
        Else
            ' This constant equals the n < 76 formula at n = 75 (0.98650), so the critical value
            ' joins smoothly there and then rises linearly toward 1. For n = 150 it is 0.98650 +
            ' 0.01350 * 75 / 150 = 0.99325.
            dAlpha2 = 0.9864980333965984
            dCV10 = dAlpha2 + (1 - dAlpha2) * (kN - 75) / kN
        End If

        If kN < 76 Then
            dCV05 = 1.0063 - (0.1288 / kN ^ 0.5) - (0.6118 / kN) + (1.3505 / kN ^ 2.0)
        Else
            ' Same join for the 0.05 level: the n < 76 formula gives 0.98351 at n = 75.
            dAlpha2 = 0.9835102126212308
            dCV05 = dAlpha2 + (1 - dAlpha2) * (kN - 75) / kN
        End If

        If kN < 76 Then
            dCV01 = 0.9963 - (0.0211 / kN ^ 0.5) - (1.4106 / kN) + (3.1791 / kN ^ 2.0)
        Else
            ' Same join for the 0.01 level, starting from the n = 75 value of the formula above.
            dAlpha2 = 0.975620755197353
            dCV01 = dAlpha2 + (1 - dAlpha2) * (kN - 75) / kN
        End If

        sTemp &= "    Critical Values (N = " & kN & ")" & vbCrLf & vbCrLf
        sTemp &= "    CV(0.10) = " & writeDouble(4, dCV10) & vbCrLf
        sTemp &= "    CV(0.05) = " & writeDouble(4, dCV05) & vbCrLf
        sTemp &= "    CV(0.01) = " & writeDouble(4, dCV01) & vbCrLf
        sTemp &= vbCrLf
        ' Checked from the strictest level because CV(0.01) < CV(0.05) < CV(0.10); any r below
        ' CV(0.01) is also below the others.
        If dR < dCV01 Then
            sTemp &= "    p < 0.01" & vbCrLf
        ElseIf dR < dCV05 Then
            sTemp &= "    p < 0.05" & vbCrLf
        ElseIf dR < dCV10 Then
            sTemp &= "    p < 0.10" & vbCrLf
        Else
            sTemp &= "    p > 0.10" & vbCrLf
        End If
        sTemp &= vbCrLf
        sDocu &= sTemp

        ' Each branch passes a representative p-value that falls inside the band printed above, so
        ' that sayComments decides against dSigLevel. Keep these conditions in step with the text.
        If dR < dCV01 Then
            Call sayComments(0.009)
            Exit Sub
        End If
        If dR < dCV05 Then
            Call sayComments(0.04)
            Exit Sub
        End If
        If dR < dCV10 Then
            Call sayComments(0.09)
            Exit Sub
        End If
        Call sayComments(0.11)
    End Sub

    ''' <summary>
    ''' Table-based variant of sayRyanJoinerProb2; its rows span sample sizes 5 to 75.
    ''' </summary>
    Private Sub sayRyanJoinerProb(ByVal kN As Integer, ByVal dR As Double)
        ' Ryan-Joiner test is the latest modification of the correlation test
        ' for normality.  This test is computationally equivalent to the
        ' Shapiro-Francia W' test.

        Dim dTemp1, dTemp2, dTemp3 As Double
        Dim diN() As Integer
        Dim kp, j As Integer
        Dim dP(,) As Double   ' for storing the table of critical values
        Dim sTemp As String
        sTemp = ""

        ' Find the p-value for the null hypothesis
        ReDim diN(10)
        ReDim dP(10, 3)

        diN(1) = 5
        dP(1, 1) = 0.9033
        dP(1, 2) = 0.8804
        dP(1, 3) = 0.832
        diN(2) = 10
        dP(2, 1) = 0.9347
        dP(2, 2) = 0.918
        dP(2, 3) = 0.8804
        diN(3) = 15
        dP(3, 1) = 0.9506
        dP(3, 2) = 0.9383
        dP(3, 3) = 0.911
        diN(4) = 20
        dP(4, 1) = 0.96
        dP(4, 2) = 0.9503
        dP(4, 3) = 0.929
        diN(5) = 25
        dP(5, 1) = 0.9662
        dP(5, 2) = 0.9582
        dP(5, 3) = 0.9408
        diN(6) = 30
        dP(6, 1) = 0.9707
        dP(6, 2) = 0.9639
        dP(6, 3) = 0.949
        diN(7) = 40
        dP(7, 1) = 0.9767
        dP(7, 2) = 0.9715
        dP(7, 3) = 0.9597
        diN(8) = 50
        dP(8, 1) = 0.9807
        dP(8, 2) = 0.9764
        dP(8, 3) = 0.9664
        diN(9) = 60
        dP(9, 1) = 0.9835
        dP(9, 2) = 0.9799
        dP(9, 3) = 0.971
        diN(10) = 75
        dP(10, 1) = 0.9865
        dP(10, 2) = 0.9835
        dP(10, 3) = 0.9757

        ' Sizes outside the table use its end rows.
        kN = Min(Max(kN, diN(1)), diN(10))
        j = 9
        ' j ends up as the row just below kN: the first row whose size exceeds kN, minus one.
        For kp = 1 To 10 Step 1
            If kN < diN(kp) Then
                j = kp - 1
                Exit For
            End If
        Next
        ' Linear interpolation between table rows. For n = 12 the 0.01 value is 0.8804 + (12 - 10)
        ' / 5 * (0.911 - 0.8804) = 0.8926. Columns 1, 2 and 3 hold the 0.10, 0.05 and 0.01
        ' critical values.
        dTemp3 = ((kN - diN(j)) / (diN(j + 1) - diN(j)) * (dP(j + 1, 1) - dP(j, 1))) + dP(j, 1)
        dTemp2 = ((kN - diN(j)) / (diN(j + 1) - diN(j)) * (dP(j + 1, 2) - dP(j, 2))) + dP(j, 2)
        dTemp1 = ((kN - diN(j)) / (diN(j + 1) - diN(j)) * (dP(j + 1, 3) - dP(j, 3))) + dP(j, 3)

        If dR < dTemp1 Then
            sTemp &= "    p < 0.01" & vbCrLf
        ElseIf dR < dTemp2 Then
            sTemp &= "    p < 0.05" & vbCrLf
        ElseIf dR < dTemp3 Then
            sTemp &= "    p < 0.10" & vbCrLf
        Else
            sTemp &= "    p > 0.10" & vbCrLf
        End If
        sTemp &= vbCrLf
        sDocu &= sTemp
        If dR < dTemp1 Then
            Call sayComments(0.009)
            Exit Sub
        End If
        If dR < dTemp2 Then
            Call sayComments(0.04)
            Exit Sub
        End If
        If dR < dTemp3 Then
            Call sayComments(0.09)
            Exit Sub
        End If
        Call sayComments(0.11)
    End Sub

    Private Sub sayComments(ByVal dP As Double)
        Dim sTemp As String
        sTemp = ""
        ' Strict comparison, so a p-value equal to dSigLevel is not rejected.
        If dP < dSigLevel Then
            sTemp &= "    Reject the null hypothesis at the " & wSS(sSigLevel) & " significance level." & vbCrLf
            sTemp &= "    The data are not sampled from a normal distribution." & vbCrLf
        Else
            sTemp &= "    Fail to reject the null hypothesis at the " & wSS(sSigLevel) & " significance level." & vbCrLf
            sTemp &= "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sTemp &= vbCrLf
        sTemp &= vbCrLf
        sDocu &= sTemp
    End Sub

    Private Sub graphReady()
        My.Forms.frmGraph.PictureBox1.Width = Screen.PrimaryScreen.Bounds.Width
        ' The picture box takes the full primary-screen width and a fixed height of 2000. The
        ' bitmap matches that size and is attached before being cleared to white.
        My.Forms.frmGraph.PictureBox1.Height = 2000
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(My.Forms.frmGraph.PictureBox1.Width, My.Forms.frmGraph.PictureBox1.Height)
        g = Graphics.FromImage(b)
        My.Forms.frmGraph.PictureBox1.Image = b
        g.Clear(System.Drawing.Color.White)
    End Sub

End Class
