' Produces the text-mode histogram, Q-Q plot and moment-based skewness and kurtosis sections of
' the normality report for group iGr, appending each to the shared string sDocu. The histogram
' steps hand data along through shared fields: findHistoFreq counts sorted z-scores into iHisto,
' makeHistoLimit rescales the counts, findHistoFromz fills dHisto with curve heights, resizeHistoZ
' matches that curve to the bars, fillHistoWithString draws both into sHisto, and makeZhistogram
' prints it. showCentralMoments must run before findSkewnessKurtosis, and that before showSkewness
' and showKurtosis, because each reads moments or statistics the earlier one stores in fields.
' Per-group data arrays are indexed from 1 to iElement(iGr).
Partial Public Class dlgNormalityTest
    Inherits System.Windows.Forms.Form

#Region "Access Variables"

#End Region

#Region "Subprogram"
    ''' <summary>
    ''' Counts each of the group's sorted z-scores into a histogram bin of width dOneStep that
    ''' starts at dMinZ.
    ''' </summary>
    Private Sub findHistoFreq(ByVal iGr As Integer)
        Dim i, j As Integer

        Dim k As Integer = iElement(iGr)

        i = 1 : j = 0
        For i = 1 To k
            ' The Double quotient is rounded when stored in the Integer j, so a value goes to the
            ' nearest bin; with dMinZ = -3 and dOneStep = 0.25, z = -2.4 gives 2.4 and lands in
            ' bin 2.
            j = (dSortedZscore(i) - dMinZ) / dOneStep
            ' Scores outside bins 0 to iHowManyCat are dropped, and counts add onto whatever
            ' iHisto already holds, so it has to start cleared.
            If (j >= 0 And j <= iHowManyCat) Then iHisto(j) += 1
        Next i
    End Sub

    ''' <summary>
    ''' Scales the bin counts so the tallest bar is 50 characters, unless the tallest is already
    ''' between 25 and 50.
    ''' </summary>
    Private Sub makeHistoLimit(ByVal iGr As Integer)
        Dim i, j As Integer

        Dim k As Integer = iElement(iGr)

        '  Finding max value
        '  =================
        i = 0 : j = 0

        For i = 0 To iHowManyCat
            If (iHisto(i) > j) Then j = iHisto(i)
        Next i

        ' Example: a largest count of 10 is outside 25 to 50, so every bar is multiplied by 50 /
        ' 10 = 5; a largest count of 30 leaves the bars unchanged.
        If (j < 25 Or j > 50) Then
            '  resizing histogram
            '  ==================
            ' New routine, June 20, 2011
            For i = 0 To iHowManyCat
                ' The product is divided as Double and rounded back to Integer, so a count of 3
                ' with a maximum of 80 becomes 1.875, stored as 2.
                iHisto(i) = (iHisto(i) * 50) / j
            Next
            ' Goto 25 to 50 give the  information the maximum frequency at 50. 
            '  The number of "*" will range 25 to 50 for some reasons. 

        End If
    End Sub

    ''' <summary>
    ''' Builds a copy of the counts in which empty bins take a neighbour's value, working inward
    ''' from both ends toward the middle bin.
    ''' </summary>
    Private Sub findHistoSum(ByVal iGr As Integer)
        Dim i, j As Integer
        Dim k As Integer
        Dim iHisto2() As Integer

        Dim m As Integer = iElement(iGr)

        k = 0

        i = 0 : j = 0

        ReDim iHisto2(iHowManyCat)

        ' In the left half, an empty bin repeats the value just to its left, and bin 0 becomes 0
        ' when it is empty.
        For i = 0 To iHowManyCat / 2
            If (iHisto(i) > 0) Then
                iHisto2(i) = iHisto(i)
            Else
                If i = 0 Then
                    iHisto2(i) = 0
                Else
                    iHisto2(i) = iHisto2(i - 1)
                End If
            End If
        Next i

        ' In the right half, an empty bin repeats the value just to its right; the middle bin is
        ' reached by both loops, and this pass runs last.
        For i = iHowManyCat To iHowManyCat / 2 Step -1
            If (iHisto(i) > 0) Then
                iHisto2(i) = iHisto(i)
            Else
                If i = iHowManyCat Then
                    iHisto2(i) = 0
                Else
                    iHisto2(i) = iHisto2(i + 1)
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Fills dHisto with the value findHeightFromZ returns at each category's z value dCat(i),
    ''' times 100.
    ''' </summary>
    Private Sub findHistoFromz()
        Dim i As Integer
        For i = 0 To iHowManyCat
            dHisto(i) = findHeightFromZ(dCat(i)) * 100 ' to get percent
        Next i

    End Sub

    ''' <summary>
    ''' Scales the curve dHisto so that its highest point equals the tallest bar in iHisto, so the
    ''' ':' marks sit on the same column scale as the '*' bars.
    ''' </summary>
    Private Sub resizeHistoZ()
        Dim i As Integer
        Dim maxValue1, maxValue2 As Double
        Dim factor As Double

        maxValue1 = 0 : maxValue2 = 0

        ' Both maxima are taken over bins 1 to iHowManyCat, but the factor below is applied to
        ' every bin, bin 0 included.
        For i = 1 To iHowManyCat
            If (iHisto(i) > maxValue1) Then
                maxValue1 = iHisto(i)
            End If
            If (dHisto(i) > maxValue2) Then
                maxValue2 = dHisto(i)
            End If
        Next i

        ' Example: a tallest bar of 50 and a curve peak of 40 give a factor of 1.25, so a curve
        ' height of 20 becomes 25.
        factor = maxValue1 / maxValue2

        For i = 0 To iHowManyCat
            dHisto(i) = dHisto(i) * factor
        Next i
    End Sub

    ''' <summary>
    ''' Turns each bin into a row of 70 character cells: one '*' per counted unit from column 1,
    ''' then spaces out to column 70.
    ''' </summary>
    Private Sub fillHistoWithString(ByVal iGr As Integer)
        Dim i, j As Integer
        Dim temp As Integer

        Dim k As Integer = iElement(iGr)

        For i = 0 To iHowManyCat
            For j = 1 To iHisto(i)
                sHisto(i, j) = "*"
            Next j
            For j = iHisto(i) + 1 To 70
                sHisto(i, j) = " "
            Next j
        Next i

        ' The ':' is placed at the rounded curve height and overwrites whatever '*' or space was
        ' in that column, so it can fall inside a bar or beyond its end.
        For i = 0 To iHowManyCat
            temp = CInt(dHisto(i))
            sHisto(i, temp) = ":"
        Next i
    End Sub

    ''' <summary>
    ''' Prints the sHisto grid one bin per line under a title, followed by a legend and the outlier
    ''' note when iHowManyOutlier is above zero.
    ''' </summary>
    Private Sub makeZhistogram(ByVal iGr As Integer)
        Dim i, j As Integer
        Dim k As Integer

        Dim m As Integer = iElement(iGr)

        j = 0

        sDocu &= "  HISTOGRAM OF Z-SCORES" & vbCrLf
        sDocu &= vbCrLf

        For i = 0 To iHowManyCat
            ' Only every sixth bin (0, 6, 12 and so on) shows its z value in a 10-wide field; the
            ' others are padded with 10 spaces so the '|' axis lines up.
            If (i Mod 6 = 0) Then
                sDocu &= writeDoubleRight(10, 2, dCat(i)) & "|"
            Else
                sDocu &= writeSymbol(10, " ") & "|"
            End If
            For k = 0 To 70
                sDocu &= sHisto(i, k)
            Next k
            sDocu &= vbCrLf
        Next i

        sDocu &= vbCrLf
        sDocu &= "           The mark : represents the standard normal distribution." & vbCrLf & vbCrLf
        If (iHowManyOutlier > 0) Then
            sDocu &= "    " & iHowManyOutlier & " outliers below are not considered in the histogram above." & vbCrLf
            sDocu &= sOutlier & vbCrLf
        End If
        sDocu &= vbCrLf & vbCrLf
    End Sub

    ''' <summary>
    ''' Draws a character Q-Q plot with sorted z-scores across and theoretical z-scores up, printing
    ''' each cell's count, a '/' on the line where both are equal, and a frame with axis labels.
    ''' </summary>
    Private Sub makeQQplot(ByVal iGr As Integer)
        Dim i, j As Integer
        Dim k, l As Integer
        Dim n As Integer
        Dim m As Integer

        Dim sBase As String

        Dim slope As Double
        Dim xaxis As Double

        Dim dSideX() As Double
        Dim dSideY() As Double

        '=============================================
        ' setting up the frames

        sBase = "   N THEORETICAL QUANT   "

        ' The grid has k + 1 = 61 columns and l + 1 = 25 rows, and both axes span -4 to 4.
        k = 60
        l = 24

        Dim sSideY(l) As String
        Dim sY(l, k) As String

        ReDim dSideY(4)
        ReDim dSideX(4)

        For i = 0 To l
            ' sBase has 25 characters, and row i takes character l - i + 1, so printing rows from
            ' 24 down to 0 spells sBase down the left edge.
            sSideY(i) = Mid(sBase, l - i + 1, 1)
        Next i

        '=============================================

        slope = 8 / k
        ' Each column covers 8 / 60 ≈ 0.133 of a z unit and each row 8 / 24 ≈ 0.333.
        xaxis = 8 / l

        For i = 0 To l
            For j = 0 To k
                sY(i, j) = CStr(0)
            Next j
        Next i

        For j = 1 To iElement(iGr)
            ' Example: a sorted z of 1.0 gives 1.0 / 0.133 = 7.5, which CInt rounds to 8, so n =
            ' 30 + 8 = 38; a theoretical z of -0.5 gives -1.5, rounded to -2, so m = 12 - 2 = 10.
            n = k / 2 + CInt(dSortedZscore(j) / slope)
            m = l / 2 + CInt(dTheoryZscore(j) / xaxis)
            If (n >= 0 And n <= k And m >= 0 And m <= l) Then
                ' Cells hold counts as text; adding 1 to a string converts it to a number and
                ' stores the sum back as text, so "0" becomes "1". Points off the grid are not
                ' counted.
                sY(m, n) += 1
            End If
        Next j

        dSideY(0) = -4
        dSideY(1) = -2
        dSideY(2) = 0
        dSideY(3) = 2
        dSideY(4) = 4

        sDocu &= "  Q-Q PLOT " & vbCrLf
        sDocu &= vbCrLf

        '=============================================
        ' Wrighting the frames
        sDocu &= "            +--------------+--------------+--------------+--------------+ " & vbCrLf

        For j = l To 0 Step -1
            sDocu &= "    " & sSideY(j)
            If (j Mod 6 = 0) Then
                ' Rows 0, 6, 12, 18 and 24 are tick rows, labelled dSideY(j / 6) = -4, -2, 0, 2
                ' and 4 from bottom to top.
                sDocu &= writeDoubleRight(6, 0, dSideY(j / 6)) & "+"
            Else
                sDocu &= "      |"
            End If
            For i = 0 To k
                ' A count above 9 prints '*', a count from 1 to 9 prints its digit, and an empty
                ' cell is blank unless it lies on the reference line.
                If (CDbl(sY(j, i)) > 9) Then
                    sDocu &= "*"
                ElseIf CDbl(sY(j, i)) = 0 Then
                    ' j / i = 0.4 = 24 / 60 picks out the diagonal through (0, 0), (30, 12) and
                    ' (60, 24), where data and theoretical z are equal. It matches only where i is
                    ' a multiple of 5, and for i = 0 the quotient is never 0.4.
                    If j / i = 0.4 Then
                        sDocu &= "/"
                    Else
                        sDocu &= " "
                    End If
                Else
                        sDocu &= sY(j, i)
                End If
            Next i
            If (j Mod 6 = 0) Then
                sDocu &= "+ "
            Else
                sDocu &= "| "
            End If
            sDocu &= vbCrLf
        Next j

        sDocu &= "            +--------------+--------------+--------------+--------------+ " & vbCrLf

        ' Writing bottom of the frame        

        '+-----+-----+-----+-----+-----+-----+-----+-----+-----+
        '-4.0              -2.0               0.0               2.0               4.0
        dSideX(0) = -4
        dSideX(1) = -2
        dSideX(2) = 0
        dSideX(3) = 2
        dSideX(4) = 4

        sDocu &= "    "
        For j = 0 To 4
            ' Each label plus six spaces takes 15 characters, which matches the 15 columns (2 z
            ' units) between ticks on the frame.
            sDocu &= writeDoubleRight(9, 0, dSideX(j)) & "      "
        Next j

        sDocu &= vbCrLf & vbCrLf
        sDocu &= "            NORMAL DATA QUANTILES" & vbCrLf & vbCrLf
        sDocu &= "            (Numbers in the plot represent the frequency. " & vbCrLf
        sDocu &= "             * represent the frequency more than 9.)" & vbCrLf & vbCrLf
        sDocu &= "            (The linearity is the evidence that the measurements are normally distributed.)" & vbCrLf

        sDocu &= vbCrLf & vbCrLf

    End Sub

    ''' <summary>
    ''' Appends the null and alternative hypotheses and the significance level, formatted by wSS;
    ''' iGr is not read.
    ''' </summary>
    Private Sub sayHypothesis(ByVal iGr As Integer)
        Dim sTemp As String = ""

        sTemp &= "    Ho: The data are sampled from a normal distribution." & vbCrLf
        sTemp &= "    Ha: The data are not sampled from a normal distribution." & vbCrLf
        sTemp &= "        (Significance Level = " & wSS(sSigLevel) & ")" & vbCrLf
        sTemp &= vbCrLf & vbCrLf

        sDocu &= sTemp
    End Sub

    ''' <summary>
    ''' Computes the second, third and fourth central moments of group iGr about dMean(iGr), each
    ''' divided by n, stores them in fields for findSkewnessKurtosis, and prints each formula.
    ''' </summary>
    Private Sub showCentralMoments(ByVal iGr As Integer)
        Dim i As Integer

        dCentralMoment2 = 0

        For i = 1 To iElement(iGr)
            dCentralMoment2 += (dData(iGr, i) - dMean(iGr)) ^ 2
        Next i
        ' Dividing by n rather than n - 1 gives population moments; for data 1, 2, 3 with mean 2
        ' the results are m2 = 2/3, m3 = 0 and m4 = 2/3.
        dCentralMoment2 /= iElement(iGr)

        sDocu &= "    The Second Central Moment" & vbCrLf
        ' The printed formula shows only the first and last data values with "..." between them.
        sDocu &= "      = [(" & writeDouble(iDeci, dData(iGr, 1)) & " - "
        sDocu &= writeDouble(iDeci, dMean(iGr)) & ") ^ 2 + ... + ("
        sDocu &= writeDouble(iDeci, dData(iGr, iElement(iGr))) & " - "
        sDocu &= writeDouble(iDeci, dMean(iGr)) & ") ^ 2] / " & iElement(iGr) & " = "
        sDocu &= writeDouble(iDeci, dCentralMoment2) & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf

        '  Central Moment 3
        '  ================
        dCentralMoment3 = 0
        For i = 1 To iElement(iGr)
            dCentralMoment3 += (dData(iGr, i) - dMean(iGr)) ^ 3
        Next i
        dCentralMoment3 /= iElement(iGr)

        sDocu &= "    The Third Central Moment" & vbCrLf
        sDocu &= "      = [(" & writeDouble(iDeci, dData(iGr, 1)) & " - "
        sDocu &= writeDouble(iDeci, dMean(iGr)) & ") ^ 3 + ... + ("
        sDocu &= writeDouble(iDeci, dData(iGr, iElement(iGr))) & " - "
        sDocu &= writeDouble(iDeci, dMean(iGr)) & ") ^ 3] / " & iElement(iGr) & " = "
        sDocu &= writeDouble(iDeci, dCentralMoment3) & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf

        ' Central Moment 4
        ' ================
        dCentralMoment4 = 0
        For i = 1 To iElement(iGr)
            dCentralMoment4 += (dData(iGr, i) - dMean(iGr)) ^ 4
        Next i
        dCentralMoment4 /= iElement(iGr)

        sDocu &= "    The fourth Central Moment" & vbCrLf
        sDocu &= "      = [(" & writeDouble(iDeci, dData(iGr, 1)) & " - "
        sDocu &= writeDouble(iDeci, dMean(iGr)) & ") ^ 4 + ... + ("
        sDocu &= writeDouble(iDeci, dData(iGr, iElement(iGr))) & " - "
        sDocu &= writeDouble(iDeci, dMean(iGr)) & ") ^ 4] / " & iElement(iGr) & " = "
        sDocu &= writeDouble(iDeci, dCentralMoment4) & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf

    End Sub

    ''' <summary>
    ''' Derives population skewness m3 / m2^1.5, kurtosis m4 / m2^2 and excess kurtosis, then the
    ''' sample-adjusted G1 and G2.
    ''' </summary>
    Private Sub findSkewnessKurtosis(ByVal iGr As Integer)

        Dim k As Integer = iElement(iGr)

        dSkew = dCentralMoment3 / dCentralMoment2 ^ 1.5
        dKurt = dCentralMoment4 / dCentralMoment2 ^ 2

        dExcessKurt = dKurt - 3

        Try
            ' Example: n = 10 and g1 = 0.5 give sqrt(90) / 8 × 0.5 ≈ 0.593. This line is Double
            ' arithmetic and does not throw when n = 2.
            dSampleSkew = ((k * (k - 1)) ^ 0.5) / (k - 2) * dSkew
            ' The Decimal chain throws DivideByZeroException for n = 2 or 3, and the handler then
            ' overwrites both sample values, including the skewness already set above.
            dSampleExcessKurt = (k - 1D) / (k - 2) / (k - 3) * ((k + 1) * dExcessKurt + 6)
        Catch ex As Exception
            dSampleSkew = dSkew
            dSampleExcessKurt = dKurt
        End Try


    End Sub

    ''' <summary>
    ''' Tests skewness by dividing G1 by its standard error, converts the result to a two-sided
    ''' probability, and prints the steps, a verbal rating and an approximate 95% interval.
    ''' </summary>
    Private Sub showSkewness(ByVal iGr As Integer)
        Dim dTest, dProb As Double
        Dim f, g As Double
        Dim k As Integer

        k = iElement(iGr)

        Try
            ' Example: n = 10 gives 540 / 8 / 11 / 13 ≈ 0.472, whose square root is about 0.687.
            ' The Integer product 6 × n × (n - 1) overflows above roughly n = 18,900, and the
            ' handler then uses the large-sample value sqrt(6 / n).
            dSES = (CDbl(6 * k * (k - 1)) / CDbl(k - 2) / (k + 1) / (k + 3)) ^ 0.5
        Catch ex As Exception
            dSES = (6 / k) ^ 0.5
        End Try

        ' Test just for symmetry
        '-----------------------------------------------------------------
        ' This test gives me the same value with SPSS
        ' In this test, we compare the skewness with its standard error
        ' There are other ways to compare these two factors.
        ' SPSS has to do the below stuff about eight times;

        ' Skewness and Kurtosis in SPSS
        '-----------------------------------
        ' 1. SE = ((6 * N) / ((N - 2) * (N + 1) * (N + 3))) ^ 0.5
        ' 2. T = Skewness / SE

        ' 1. sKew = S3 / S2 ^ 1.5
        ' 2. SE of Skew = [6N(N - 1) / (N -2)(N + 1)(N + 3)] ^ 0.5
        ' 3. T = sKew / SE of sKew
        '-----------------------------------------------------------------

        ' The "T" test for Skewness is as follows;
        dTest = dSampleSkew / dSES

        dProb = 2 * findRightFromZ(Math.Abs(dTest))  ' two sided

        ' The detailed text is written only when dCentraMomentum2(iGr) is positive; otherwise a
        ' single notice is written.
        If (dCentraMomentum2(iGr) > 0) Then
            sDocu &= "  SkewnessS (g1) = "
            sDocu &= writeDouble(iDeci, dCentralMoment3) & " / "
            sDocu &= writeDouble(iDeci, dCentralMoment2) & " ^ 1.5 = "
            sDocu &= writeDouble(iDeci, dSkew) & vbCrLf

            sDocu &= vbCrLf
            sDocu &= "    Sample Skewness (G1) = ["
            sDocu &= k & "(" & k & " - 1)] ^ 0.5 / ("
            sDocu &= k & " - 2) * " & writeDouble(iDeci, dSkew)
            sDocu &= " = " & writeDouble(iDeci, dSampleSkew) & vbCrLf

            ' The rating uses G1: beyond ±1 is highly skewed and beyond ±0.5 is moderately skewed,
            ' so G1 = -0.7 reads as moderately skewed negatively.
            If (dSampleSkew < -1) Then
                sDocu &= "    --> Highly skewed negatively" & vbCrLf
            ElseIf (dSampleSkew < -0.5) Then
                sDocu &= "    --> Moderately skewed negatively" & vbCrLf
            ElseIf (dSampleSkew > 1) Then
                sDocu &= "    --> Highly skewed positively" & vbCrLf
            ElseIf (dSampleSkew > 0.5) Then
                sDocu &= "    --> Moderately skewed positively" & vbCrLf
            Else
                sDocu &= "    --> Approximately symmetric" & vbCrLf
            End If

            sDocu &= vbCrLf
            sDocu &= "    Standard Error of Skewness (SES)" & vbCrLf
            sDocu &= "    = [(6 * " & k & "(" & k & " - 1)) / "
            sDocu &= "((" & k & " - 2)(" & k & " + 1)("
            sDocu &= k & " + 3))] ^ 0.5 = " & writeDouble(iDeci, dSES) & vbCrLf
            sDocu &= vbCrLf

            sDocu &= "    Test Statistic (z) = "
            sDocu &= writeDouble(iDeci, dSampleSkew) & " / "
            sDocu &= writeDouble(iDeci, dSES) & " = "
            sDocu &= writeDouble(iDeci, dTest) & vbCrLf
            sDocu &= vbCrLf

            sDocu &= "    P(>|z|) = " & writeDouble(iDeciP, dProb) & vbCrLf

            sDocu &= vbCrLf
            sayComments(dProb)

            ' The interval is G1 ± 2 SES; for example, G1 = 0.593 with SES = 0.687 gives (-0.781,
            ' 1.967).
            f = dSampleSkew - 2 * dSES
            g = dSampleSkew + 2 * dSES

            sDocu &= "    95% Confidence Interval of Population Skewness" & vbCrLf
            sDocu &= "    = (" & writeDouble(iDeci, dSampleSkew) & " - 2 * "
            sDocu &= writeDouble(iDeci, dSES) & ", "
            sDocu &= writeDouble(iDeci, dSampleSkew) & " + 2 * "
            sDocu &= writeDouble(iDeci, dSES) & ")" & vbCrLf
            sDocu &= "    = (" & writeDouble(iDeci, f) & ", "
            sDocu &= writeDouble(iDeci, g) & ")" & vbCrLf

        Else
            sDocu &= "    Skewness cannot be calculated!" & vbCrLf
        End If

        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    ''' <summary>
    ''' Tests excess kurtosis by dividing G2 by its standard error, turns the result into a
    ''' two-sided probability, and prints the steps with a flat or peaked label when |z| exceeds 2.
    ''' </summary>
    Private Sub showKurtosis(ByVal iGr As Integer)
        Dim dTest, dProb As Double

        Dim k As Integer = iElement(iGr)

        Try
            ' SEK = sqrt(24n(n - 1)^2 / ((n - 2)(n - 3)(n + 3)(n + 5))), written as a chain of
            ' divisions in Decimal (n = 3 throws). Example: n = 10 gives sqrt(19440 / 10920) = 1.334.
            dSEK = 24D / (k - 2) * k / (k + 3) * (k - 1) / (k - 3) * (k - 1) / (k + 5)
            dSEK = dSEK ^ 0.5
        Catch ex As Exception
            ' Reached when the Decimal chain divides by zero, which happens for n = 2 as well as n
            ' = 3; the large-sample value sqrt(24 / n) is used instead.
            dSEK = (24 / k) ^ 0.5
        End Try

        ' dSampleExcessKurt comes from findSkewnessKurtosis, so that method must have run for the
        ' same group.
        dTest = dSampleExcessKurt / dSEK
        dProb = 2 * findRightFromZ(Math.Abs(dTest))

        If (dCentraMomentum2(iGr) > 0) Then
            sDocu &= "  Kurtosis (a4) = "
            sDocu &= writeDouble(iDeci, dCentralMoment4) & " / "
            sDocu &= writeDouble(iDeci, dCentralMoment2) & " ^ 2 = "
            sDocu &= writeDouble(iDeci, dKurt) & vbCrLf
            sDocu &= vbCrLf
            sDocu &= "    Excess Kurtosis (g2) = "
            sDocu &= writeDouble(iDeci, dKurt) & " - 3 = "
            sDocu &= writeDouble(iDeci, dExcessKurt) & vbCrLf

            sDocu &= vbCrLf
            sDocu &= "    Sample Excess Kurtosis (G2) = ("
            sDocu &= k & " - 1)/[("
            sDocu &= k & " - 2)("
            sDocu &= k & "- 3)] * [("
            sDocu &= k & " + 1) * "
            sDocu &= writeDouble(iDeci, dExcessKurt) & " + 6] = "
            sDocu &= writeDouble(iDeci, dSampleExcessKurt) & vbCrLf

            sDocu &= vbCrLf
            sDocu &= "    Standard Error of Kurtosis (SEK)" & vbCrLf
            sDocu &= "    = [(24 * " & k & " * "
            sDocu &= k - 1 & " * " & k - 1 & ") / ("
            sDocu &= k - 3 & " * " & k - 2 & " * "
            sDocu &= k + 3 & " * " & k + 5
            sDocu &= ")] ^ 0.5 = " & writeDouble(iDeci, dSEK) & vbCrLf

            sDocu &= vbCrLf
            sDocu &= "    Test Statistic (Z) = "
            sDocu &= writeDouble(iDeci, dSampleExcessKurt) & " / "
            sDocu &= writeDouble(iDeci, dSEK) & " = "
            sDocu &= writeDouble(iDeci, dTest) & vbCrLf
            ' Only the label changes with the sign of the test statistic; the number printed after
            ' it is the two-sided dProb in both cases.
            If (dTest > 0) Then
                sDocu &= "    P(>Z) = "
            Else
                sDocu &= "    P(<Z) = "
            End If
            sDocu &= writeDouble(iDeciP, dProb)
            ' The verdict is appended on the same line as the probability; when -2 ≤ z ≤ 2 nothing
            ' is added, and the line ends with the blank line that follows.
            If (dTest < -2) Then  ' flat (Platykurtic)
                sDocu &= "    --> Platykurtic, or ""Flat"" distribution" & vbCrLf
            ElseIf (dTest > 2) Then ' peaked (Leptokurtic)
                sDocu &= "    --> Leptokurtic, or ""Peaked"" distribution" & vbCrLf
            End If

            sDocu &= vbCrLf
            sayComments(dProb)

        Else
            sDocu &= "    Kurtosis cannot be calculated!" & vbCrLf
            sDocu &= vbCrLf
            sDocu &= vbCrLf
        End If

    End Sub
#End Region
End Class
