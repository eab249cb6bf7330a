' Computes normality tests on one group's sorted sample and appends a formatted report to the
' shared sDocu text. The Jarque-Bera test uses the sample skewness and excess kurtosis with a
' chi-square p-value. A Shapiro-Wilk W is built from tabulated or approximated coefficients but
' gets no p-value. A second Shapiro-Wilk W gets a p-value from Algorithm AS R94. Each test reads
' the group size from iElement(iGr) and relies on class fields (sorted data, means, theoretical
' z-scores, decimal settings) being filled first, while AS R94 uses PPND7 for expected normal
' order statistics and POLY for its fitted polynomial curves.
Imports System.Math

Partial Public Class dlgNormalityTest
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' JB equals n*(S^2/6 + K^2/24) with skewness S and excess kurtosis K; e.g. n = 60, S = 0.5, K
    ''' = 1 gives (0.25 + 1/4) * 60 / 6 = 5, referred to a chi-square with 2 degrees of freedom for
    ''' the right-tail p-value. dSampleSkew and dSampleExcessKurt must already hold the values for
    ''' group iGr.
    ''' </summary>
    Private Sub JarqueBeraTest(ByVal iGr As Integer)
        Dim dJB As Double                  ' jarque-bera test statistic
        Dim dProb As Double                 ' p-value

        Dim iNum As Integer                   ' sample size

        iNum = iElement(iGr)

        ' calculate test statistic
        dJB = (Pow(dSampleSkew, 2) + Pow(dSampleExcessKurt, 2) / 4) * iNum / 6
        ' calculate probability assuming large sample -> use chi2 
        ' with df = 2
        dProb = findRightFromChi(dJB, 2)

        ' document result
        sDocu = sDocu & "JARQUE-BERA TEST" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "    Test Statistic: "
        ' The report shows the S^2/6 + K^2/24 form, which equals the (S^2 + K^2/4) * n/6
        ' expression computed above.
        sDocu = sDocu & "JB = " & iNum & " * (" & writeDouble(iDeci, dSampleSkew) & " ^ 2 / 6 + "
        sDocu = sDocu & writeDouble(iDeci, dSampleExcessKurt) & " ^ 2 / 24) = " & writeDouble(iDeci, dJB) & vbCrLf
        sDocu = sDocu & "    p  = " & writeDouble(iDeciP, dProb) & "  (using Chi-Square distribution)" & vbCrLf
        sDocu = sDocu & vbCrLf

        Call sayComments(dProb)

    End Sub

    ''' <summary>
    ''' Builds W = (sum of a_i * x_(i))^2 / sum of (x_i - mean)^2 from dSortedData, dMean(iGr) and
    ''' dTheoryZscore, all read from index 1 to n; it reports W only, with no p-value and no call to
    ''' sayComments.
    ''' </summary>
    Private Sub ShapiroWilkWtest(ByVal iGr As Integer)
        ' calculate the ShapiroWilk W-test

        ' variables
        Dim iNum As Integer
        Dim i As Integer
        Dim dAx As Double
        Dim dSS As Double
        Dim dM As Double
        Dim dW As Double

        iNum = iElement(iGr)
        ' calculate Ai vector (i = 1...n)
        dAx = 0
        dSS = 0
        dM = 0
        ' dAi is a class field resized on every call, so coefficients from an earlier group are
        ' discarded; index 0 is not used.
        ReDim dAi(iNum)

        ' first from table
        If iNum < 51 Then
            ' For n up to 50 the coefficients come from dAT, which fillAtable must populate before
            ' the loop below reads dAT(iNum, i).
            Call fillAtable()
        End If

        ' calculate sums
        For i = 1 To iNum
            dM += Pow(dTheoryZscore(i), 2)
        Next i
        ' dM is the length of the theoretical z-score vector, so for n of 51 or more the
        ' coefficients a_i = z_i / m have squares summing to 1.
        dM = Pow(dM, 0.5)    ' = m

        ' sum of squared theory Z-scores divided by n - 1
        Dim dMeanZ As Double
        dMeanZ = 0
        For i = 1 To iNum
            dMeanZ += Pow(dTheoryZscore(i), 2)
        Next i

        dMeanZ /= (iNum - 1)

        ' Ai
        For i = 1 To iNum
            If iNum < 51 Then
                ' from table (Royston, 1982)
                dAi(i) = dAT(iNum, i)
            Else
                dAi(i) = dTheoryZscore(i) / dM
            End If
        Next i

        ' calculate Ax and SS
        For i = 1 To iNum
            dAx += dAi(i) * dSortedData(i)
            ' Ax pairs the i-th coefficient with the i-th stored value, so dSortedData must be in
            ' ascending order.
            dSS += Pow(dSortedData(i) - dMean(iGr), 2)
        Next i

        ' build W
        dW = Pow(dAx, 2) / dSS

        ' document
        sDocu = sDocu & "SHAPIRO-WILK W TEST" & vbCrLf & vbCrLf
        sDocu = sDocu & "    ax = " & writeDouble(iDeci, dAx) & vbCrLf
        sDocu = sDocu & "    SS = " & writeDouble(iDeci, dSS) & vbCrLf
        sDocu = sDocu & "    W = (" & writeDouble(iDeci, dAx) & ")^2 / " & writeDouble(iDeci, dSS)
        sDocu = sDocu & " = " & writeDouble(iDeciP, dW) & vbCrLf
        sDocu = sDocu & vbCrLf

    End Sub

    ''' <summary>
    ''' Computes W as the squared correlation between the range-scaled sorted data and an
    ''' antisymmetric coefficient vector, then turns a transform of log(1 - W) into an upper-tail
    ''' normal p-value. Data come from dDataSorted(iGr, k) for k = 1..n, and iN1 equals n, so the
    ''' censored count iNcens is zero.
    ''' </summary>
    Private Sub ShapiroWilkWtestASR94(ByVal iGr As Integer)
        ' calculates the Shapiro-Wilk W-test with Algorithm AS R94
        ' (Royston 1995)

        Dim bInit As Boolean
        Dim dW1 As Double
        Dim dA() As Double
        Dim dA1, dA2, dAn, dAn25, dAsa, dBf, dBf1 As Double
        Dim dC1(), dC2(), dC3(), dC4(), dC5(), dC6(), dC7(), dC8(), dC9() As Double
        Dim dDelta, dFac As Double
        Dim dG() As Double
        Dim dGamma As Double
        Dim i, iI1, iMin, iSign, iJ, iK As Integer
        Dim dLd, dM As Double
        Dim iNcens, iNn2 As Integer
        Dim dOne, dPi6, dPw, dQtr, dRange, dRsn, dS, dSa, dSax, dSmall, dSqrth As Double
        Dim dSsa, dSsassx, dSsumm2, dSsx, dStqr, dSumm2, dSx, dTh, dThree, dTwo, dW As Double
        Dim dXi, dXsx, dXx, dXx90, dXx95, dY As Double
        Dim dZ90, dZ90f, dZ95, dZ95f, dZ99, dZ99f, dZbar, dZero, dZfm, dZm, dZsd, dZss As Double
        Dim iFault As Integer

        Dim iNum As Integer = iElement(iGr)
        Dim iN1 As Integer = iNum
        ' Only the lower half of the coefficients is stored: for n = 7, iN2 = 3 and dA(1..3) are
        ' mirrored onto positions 7, 6 and 5, while the middle position gets zero.
        Dim iN2 As Integer = CInt(Int(iNum / 2))
        iFault = 0
        Dim dX(iN1) As Double
        ReDim dA(iN2)
        dPw = 1
        dW = 1

        For iK = 1 To iN1
            dX(iK) = dDataSorted(iGr, iK)
        Next

        ' polynomial coefficients
        dC1 = New Double() {1, 0, 0.221157, -0.147981, -2.07119, 4.434685, -2.706056}
        dC2 = New Double() {1, 0, 0.042981, -0.293762, -1.752461, 5.682633, -3.582633}
        dC3 = New Double() {1, 0.544, -0.39978, 0.025054, -0.0006714}
        dC4 = New Double() {1, 1.3822, -0.77857, 0.062767, -0.0020322}
        dC5 = New Double() {1, -1.5861, -0.31082, -0.083751, 0.0038915}
        dC6 = New Double() {1, -0.4803, -0.082676, 0.0030302}
        dC7 = New Double() {1, 0.164, 0.533}
        dC8 = New Double() {1, 0.1736, 0.315}
        dC9 = New Double() {1, 0.256, -0.00635}
        dG = New Double() {1, -2.273, 0.459}

        ' constants
        dZ90 = 1.2816
        dZ95 = 1.6449
        dZ99 = 2.3263
        dZm = 1.7509
        dZss = 0.56268
        dBf1 = 0.8378
        dXx90 = 0.556
        dXx95 = 0.622
        dZero = 0
        dOne = 1
        dTwo = 2
        dThree = 3
        dSqrth = 0.70711
        dQtr = 0.25
        dTh = 0.375
        dSmall = 1.0E-19
        dPi6 = 1.909859
        dStqr = 1.047198

        ' Static keeps bUpper across calls; True asks alnorm for the upper tail.
        Static bUpper As Boolean = True

        dPw = dOne
        If dW >= dZero Then
            dW = dOne
        End If
        dAn = iNum
        ' Each check sets its fault code before testing, so a jump to Finish prints the code of
        ' the check that stopped the routine.
        iFault = 3
        iNn2 = CInt(Int(iNum / 2))
        If iN2 < iNn2 Then
            GoTo Finish
        End If

        iFault = 1
        ' With fewer than three values the routine reports W = 1 and P = 1 with fault 1.
        If iNum < 3 Then
            GoTo Finish
        End If

        ' calculate coefficients for the test
        If Not bInit Then
            If iNum = 3 Then
                ' For n = 3 the single coefficient is sqrt(1/2), about 0.70711, applied with
                ' opposite signs to the smallest and largest values.
                dA(1) = dSqrth
            Else
                dAn25 = dAn + dQtr
                dSumm2 = dZero
                For i = 1 To iN2
                    ' Order statistics are approximated by the normal quantile at (i - 0.375)/(n +
                    ' 0.25); PPND7 takes its last two arguments ByVal, so only the return value
                    ' reaches dA(i) and iFault is unchanged. For n = 10, i = 1: p = 0.625 / 10.25,
                    ' about 0.061, lies outside the central band, so the intermediate formula
                    ' applies and the result is negative, as for every i here.
                    dA(i) = PPND7((i - dTh) / dAn25, dA(i), iFault)
                    dSumm2 += Pow(dA(i), 2)
                Next
                ' Doubling gives the sum of squares over all n positions, since the upper half
                ' mirrors the lower and an odd middle term is zero.
                dSumm2 *= dTwo
                dSsumm2 = Sqrt(dSumm2)
                dRsn = dOne / Sqrt(dAn)
                ' The largest one or two coefficients are replaced by polynomial corrections in u
                ' = 1/sqrt(n); -dA(1)/dSsumm2 is positive because dA(1) is negative.
                dA1 = POLY(dC1, 6, dRsn) - dA(1) / dSsumm2

                ' normalize a()
                If iNum > 5 Then
                    iI1 = 3
                    dA2 = -1 * dA(2) / dSsumm2 + POLY(dC2, 6, dRsn)
                    ' dFac rescales the remaining values so 2*a1^2 + 2*a2^2 + 2*sum of (m_i/fac)^2
                    ' = 1; dividing by -dFac also makes them positive like a1 and a2.
                    dFac = Sqrt((dSumm2 - dTwo * Pow(dA(1), 2) - dTwo * Pow(dA(2), 2)) / (dOne - dTwo * Pow(dA1, 2) - dTwo * Pow(dA2, 2)))
                    dA(1) = dA1
                    dA(2) = dA2
                Else
                    iI1 = 2
                    dFac = Sqrt((dSumm2 - dTwo * Pow(dA(1), 2)) / (dOne - dTwo * Pow(dA1, 2)))
                    dA(1) = dA1
                End If
                For i = iI1 To iNn2
                    dA(i) = -1 * dA(i) / dFac
                Next
            End If
            bInit = True
        End If

        If iN1 < 3 Then
            GoTo Finish
        End If
        iNcens = iNum - iN1
        iFault = 4
        ' And binds tighter than Or, so fault 4 means a negative censored count, or censoring with
        ' fewer than 20 values; fault 5 below means more than 80 percent censored.
        If iNcens < 0 Or iNcens > 0 And iNum < 20 Then
            GoTo Finish
        End If
        iFault = 5
        dDelta = Convert.ToDouble(iNcens) / dAn
        If dDelta > 0.8 Then
            GoTo Finish
        End If

        ' if W input as negative, calculate significance level of -W
        If dW < dZero Then
            dW = dOne + dW
            iFault = 0
        Else
            ' check for zero range
            iFault = 6
            ' Values are divided by the range to keep sums on a common scale; a range below 1e-19,
            ' e.g. all values equal, ends with fault 6.
            dRange = dX(iN1) - dX(1)
            If dRange < dSmall Then
                GoTo Finish
            End If

            ' check for correct sort order on range - scaled X
            iFault = 7
            dXx = dX(1) / dRange
            dSx = dXx
            dSa = -1 * dA(1)
            iJ = iNum - 1
            ' iJ tracks the mirror index n + 1 - i: position i gets -dA(i) in the lower half,
            ' +dA(n + 1 - i) in the upper half and zero at the middle of an odd sample. The loop
            ' sums the scaled values and these signed coefficients, with position 1 already
            ' counted before it.
            For i = 2 To iN1
                dXi = dX(i) / dRange
                dSx += dXi
                If Not (i = iJ) Then
                    If i < iJ Then
                        iSign = -1
                        iMin = i
                    Else
                        iSign = 1
                        iMin = iJ
                    End If
                    dSa += iSign * dA(iMin)
                End If
                dXx = dXi
                iJ -= 1
            Next

            iFault = 0
            ' Samples above 5000 still get W and P but carry fault 2.
            If iNum > 5000 Then
                iFault = 2
            End If

            ' calculate W statistic as squared correlation
            ' between data and coefficients
            dSa /= iN1
            dSx /= iN1
            dSsa = dZero
            dSsx = dZero
            dSax = dZero
            iJ = iNum
            ' Same mirror indexing; the middle element of an odd sample has coefficient zero, so
            ' its centred coefficient is just -dSa.
            For i = 1 To iN1
                If Not (i = iJ) Then
                    If i < iJ Then
                        iSign = -1
                        iMin = i
                    Else
                        iSign = 1
                        iMin = iJ
                    End If
                    dAsa = iSign * dA(iMin) - dSa
                Else
                    dAsa = -dSa
                End If
                dXsx = dX(i) / dRange - dSx
                dSsa += dAsa * dAsa
                dSsx += dXsx * dXsx
                dSax += dAsa * dXsx
                iJ -= 1
            Next

            ' W1 equals (1-W) calculated to avoid excessive rounding error
            ' for W very near 1 (a potential problem in very large samples)
            dSsassx = Sqrt(dSsa * dSsx)
            ' (sqrt(ab) - c)(sqrt(ab) + c)/(ab) equals 1 - c^2/(ab) = 1 - r^2, so dW1 is 1 - W
            ' without subtracting two nearly equal numbers.
            dW1 = (dSsassx - dSax) * (dSsassx + dSax) / (dSsa * dSsx)
        End If

        ' For n = 3 the p-value is exact, P = (6/pi)(asin(sqrt W) - pi/3), with dPi6 and dStqr
        ' holding 6/pi and pi/3: W = 1 gives 1 and W = 0.75 gives 0. That branch then falls
        ' through to Finish, so its report is unformatted and includes iFault.
        dW = dOne - dW1

        ' calculate significance level for W
        If iNum = 3 Then
            ' exact P value
            dPw = dPi6 * (Asin(Sqrt(dW)) - dStqr)
        Else
            dY = Log(dW1)
            dXx = Log(dAn)
            dM = dZero
            dS = dOne
            If iNum <= 11 Then
                ' For n from 4 to 11, gamma = -2.273 + 0.459n bounds log(1 - W), e.g. 2.317 for n
                ' = 10; reaching it sets P to 1e-19, otherwise y becomes -log(gamma - y) with mean
                ' and spread from cubic fits in n.
                dGamma = POLY(dG, 2, dAn)
                If dY >= dGamma Then
                    dPw = dSmall
                    GoTo Finish
                End If
                dY = -1 * Log(dGamma - dY)
                dM = POLY(dC3, 4, dAn)
                dS = Pow(Math.E, POLY(dC4, 4, dAn))
            Else
                ' For n of 12 or more, log(1 - W) is taken as normal with mean and log standard
                ' deviation from polynomials in log n.
                dM = POLY(dC5, 4, dXx)
                dS = Pow(Math.E, POLY(dC6, 3, dXx))
            End If

            ' When values are censored, m and s are adjusted by regressing shifted 90, 95 and 99
            ' percent normal points on the unshifted ones.
            If iNcens > 0 Then
                ' censoring by proportion NCENS / N
                dLd = -1 * Log(dDelta)
                dBf = dOne + dXx * dBf1
                dZ90f = dZ90 + dBf * Pow(POLY(dC7, 2, Pow(dXx90, dXx)), dLd)
                dZ95f = dZ95 + dBf * Pow(POLY(dC8, 2, Pow(dXx95, dXx)), dLd)
                dZ99f = dZ99 + dBf * Pow(POLY(dC9, 2, dXx), dLd)

                ' regress Z90F, ..., Z99F on normal deviates Z90, ..., Z99
                ' to get pseudo-mean and pseudo-sd of Z as the slope and intercept
                dZfm = (dZ90f + dZ95f + dZ99f) / dThree
                dZsd = (dZ90 * (dZ90f - dZfm) + dZ95 * (dZ95f - dZfm) + dZ99 * (dZ99f - dZfm)) / dZss
                dZbar = dZfm - dZsd * dZm
                dM += dZbar * dS
                dS *= dZsd
            End If

            ' A small W makes 1 - W and y larger, so the upper-tail p-value gets smaller.
            dPw = alnorm((dY - dM) / dS, bUpper)

            sDocu = sDocu & "    W = " & writeDouble(iDeciP, dW) & "  (using Algorithm AS R94)" & vbCrLf
            sDocu = sDocu & "    P = " & writeDouble(iDeciP, dPw) & "  (using Algorithm AS R94)" & vbCrLf
            sDocu = sDocu & vbCrLf

            Call sayComments(dPw)
            ' Exit Sub keeps this path from also writing the Finish block.
            Exit Sub
        End If

' Reached on early exits and for n = 3; W and P are printed with default formatting rather than
' writeDouble, followed by the fault code.
Finish:
        sDocu = sDocu & "    W = " & dW & "  (using Algorithm AS R94)" & vbCrLf
        sDocu = sDocu & "    P = " & dPw & "  (using Algorithm AS R94)" & vbCrLf
        sDocu = sDocu & "    ifault = " & iFault & vbCrLf
        sDocu = sDocu & vbCrLf

        Call sayComments(dPw)

    End Sub

    ''' <summary>
    ''' Returns the standard normal quantile for lower-tail probability p. It uses a rational
    ''' function of (p - 0.5)^2 when |p - 0.5| &lt;= 0.425, otherwise one in q - 1.6 or q - 5 with q
    ''' = sqrt(-ln(min(p, 1 - p))), negated for p &lt; 0.5. E.g. p = 0.975: q is about 1.921, the
    ''' intermediate branch applies and the result is about 1.960; p at or beyond 0 or 1 returns 0.
    ''' </summary>
    Public Function PPND(ByVal p As Double) As Double

        Dim zero As Double = 0
        Dim split1 As Double
        Dim split2 As Object
        Dim const1 As Object
        Dim const2 As Object
        Dim one As Double
        Dim half As Double
        Dim a0, a1, a2, a3 As Double
        Dim b1, b2, b3 As Double
        Dim c0, c1, c2, c3 As Double
        Dim d1, d2 As Double
        Dim e0, e1, e2, e3 As Double
        Dim f1, f2 As Double
        Dim q, r As Double
        Dim lPPND As Double

        ' algorithm AS 241 Appl. Stat (1988), vol. 37, no2
        one = 1.0
        half = 0.5
        split1 = 0.425
        split2 = 5.0
        const1 = 0.180625
        const2 = 1.6
        ' coefficients for p close to 0.5
        a0 = 3.3871327179
        a1 = 50.434271938
        a2 = 159.29113202
        a3 = 59.10937472
        b1 = 17.895169469
        b2 = 78.757757664
        b3 = 67.1875636
        ' coefficients for p not close to 0, 0.5, or 1
        c0 = 1.4234372777
        c1 = 2.75681539
        c2 = 1.3067284816
        c3 = 0.17023821103
        d1 = 0.7370016425
        d2 = 0.12021132975
        ' coefficients for p near 0 or 1
        e0 = 6.657905115
        e1 = 3.081226386
        e2 = 0.42868294337
        e3 = 0.017337203997
        f1 = 0.24197894225
        f2 = 0.012258202635

        r = p - half

        If Abs(r) <= split1 Then

            q = const1 - r * r
            lPPND = r * (((a3 * q + a2) * q + a1) * q + a0) / (((b3 * q + b2) * q + b1) * q + one)
            Return lPPND
        End If

        If r < zero Then
            q = p
        Else
            q = one - p
        End If

        If q <= zero Then
            Return zero
        End If

        q = Sqrt(-1 * Log(q))

        If (q <= split2) Then

            q = q - const2
            lPPND = (((c3 * q + c2) * q + c1) * q + c0) / ((d2 * q + d1) * q + one)

        Else

            q = q - split2
            lPPND = (((e3 * q + e2) * q + e1) * q + e0) / ((f2 * q + f1) * q + one)

        End If


        If r < zero Then
            lPPND = -1 * lPPND
        Else
            Return lPPND
        End If

        Return lPPND
    End Function

    ''' <summary>
    ''' Same approximation and coefficients as PPND; normal_dev and ifault are ByVal, so assigning
    ''' them changes only local copies and callers must use the return value.
    ''' </summary>
    Public Function PPND7(ByVal p As Double, ByVal normal_dev As Double, ByVal ifault As Integer) As Double
        ' Produces normal deviate corresponding to lower tail area of p
        ' as in Algorithm AS 241 Appl.Statist, 37 No.3, 477-484, 1988,
        ' Correction to Algorithm AS 111, Appl.Statist, 26 No. 1, 118 (1977)
        '
        ' p is the probability point.
        ' normal_deviate is normal deviate.
        ' ifault error flag.

        Dim d As Double = 0
        Dim one As Double
        Dim half As Double
        Dim split1 As Double
        Dim split2 As Object
        Dim const1 As Object
        Dim const2 As Object
        Dim A0, A1, A2, A3 As Double
        Dim B1, B2, B3 As Double
        Dim C0, C1, C2, C3 As Double
        Dim D1, D2 As Double
        Dim E0, E1, E2, E3 As Double
        Dim F1, F2 As Double
        Dim Q, R As Double

        one = 1.0
        half = 0.5
        split1 = 0.425
        split2 = 5.0
        const1 = 0.180625
        const2 = 1.6
        ' coefficients for P close to 0.5
        A0 = 3.3871327179
        A1 = 50.434271938
        A2 = 159.29113202
        A3 = 59.10937472
        B1 = 17.895169469
        B2 = 78.757757664
        B3 = 67.1875636
        ' coefficients for P not close to 0, 0.5 or 1.
        C0 = 1.4234372777
        C1 = 2.75681539
        C2 = 1.3067284816
        C3 = 0.17023821103
        D1 = 0.7370016425
        D2 = 0.12021132975
        ' coefficients for P near 0 or 1.
        E0 = 6.657905115
        E1 = 3.081226386
        E2 = 0.42868294337
        E3 = 0.017337203997
        F1 = 0.24197894225
        F2 = 0.012258202635

        ifault = 0
        ' split1 = 0.425, split2 = 5(constants chosen for convenient use
        ' in C and probably not allowable as variable names in Fortran.
        ' Set up test on area A to avoid repeated testing against 1 and 0

        R = p - half

        If Abs(R) <= split1 Then
            ' central area
            Q = const1 - R * R
            normal_dev = R * (((A3 * Q + A2) * Q + A1) * Q + A0) / (((B3 * Q + B2) * Q + B1) * Q + one)
        Else
            If R < d Then
                Q = p
            Else
                Q = one - p
            End If

            ' Q <= 0 means p <= 0 or p >= 1, where the logarithm is undefined, so 0 is returned.
            If Q <= d Then
                ifault = 1
                normal_dev = d
            Else
                Q = Sqrt(-1 * Log(Q))

                If (Q <= split2) Then
                    ' intermediate regions
                    Q = Q - const2
                    normal_dev = (((C3 * Q + C2) * Q + C1) * Q + C0) / ((D2 * Q + D1) * Q + one)
                Else
                    ' tail regions
                    Q = Q - split2
                    normal_dev = (((E3 * Q + E2) * Q + E1) * Q + E0) / ((F2 * Q + F1) * Q + one)
                End If

                If R < d Then
                    normal_dev = -1 * normal_dev
                Else
                    Return normal_dev
                End If
            End If
        End If

        Return normal_dev
    End Function

    ''' <summary>
    ''' Evaluates c(1) + c(2)x + ... + c(nord)x^(nord-1) by Horner's rule, reading c from index 1 to
    ''' nord; e.g. c(1..3) = 2, 3, 4 with x = 2: p = 8, then (8 + 3) * 2 = 22, result 2 + 22 = 24.
    ''' nord = 1 returns c(1) alone.
    ''' </summary>
    Public Function POLY(ByVal c As Double(), ByVal nord As Integer, ByVal x As Double) As Double
        ' ALGORITHM AS R94 APPL.STATIST. (1995) vol.44, no.4, 547-551

        Dim p As Double
        Dim j, jp1, i As Integer

        POLY = c(1)
        If (nord = 1) Then
            Exit Function
        End If

        p = x * c(nord)
        If (nord <> 2) Then

            j = nord - 2
            jp1 = j + 1

            For i = 1 To j
                p = (p + c(jp1)) * x
                jp1 = jp1 - 1
            Next
        End If

        POLY = POLY + p
    End Function

End Class
