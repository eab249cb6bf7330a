''' <summary>
''' Builds a plain-text statistics report by appending to the shared string sDocu, one block per
''' group from 1 to iGroupSu. It reads per-group values (dData, dSum, dMean, dQuartile, moments and
''' others) from arrays that this module never writes. The public entry points cover the numeric
''' summary, the deviation table, dot plots and several box-and-whisker layouts. Two fields carry
''' state between calls: drawDotPlot1 sets the axis limits that drawDotPlot2 then labels, and
''' makeOneBoxWithOutlier collects outlier text in sOutlier until tellOutlier prints it and clears
''' it.
''' </summary>
Module modDescriptive
    ''' <summary>
    ''' Axis limits that drawDotPlot1 picks for one group and drawDotPlot2 reads back, so the two
    ''' must run in that order for the same group.
    ''' </summary>
    Private dTempMin, dTempMax As Double
    ''' <summary>
    ''' Gets one "&lt;group&gt; Outliers: ..." line for each makeOneBoxWithOutlier call; tellOutlier
    ''' appends the lot to sDocu and resets it to empty.
    ''' </summary>
    Private sOutlier As String = ""
    ''' <summary>
    ''' Each group gets one block, and the lines appear in call order; showTitle opens the block and
    ''' showKurtosis closes it with two blank lines.
    ''' </summary>
    Public Sub showBasic()
        Dim iGr As Integer
        For iGr = 1 To iGroupSu
            showTitle(iGr)
            showNumberOfElements(iGr)
            showSum(iGr)
            showSumSq(iGr)
            showMean(iGr)
            showSumSqDeviation(iGr)
            ' showPoPVar2 ends its line with " OR ", so showPopVar must follow it directly and
            ' read as the other formula for the same variance; the two sample-variance calls below
            ' pair the same way.
            showPoPVar2(iGr)
            showPopVar(iGr)
            showPopSD(iGr)
            showSampleVar2(iGr)
            showSampleVar(iGr)
            showSampleSD(iGr)
            showSampleSE(iGr)
            showRange(iGr)
            showMin(iGr)
            showQuartile(iGr)
            showMax(iGr)
            showIQR(iGr)
            showMode(iGr)
            showCentralMomentum(iGr)
            showSkewness(iGr)
            showKurtosis(iGr)
        Next iGr
    End Sub
    Private Sub showTitle(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "DESCRIPTIVE STATISTICS" & vbCrLf & vbCrLf
        sTemp += "    " & sGroupName(i) & vbCrLf
        sTemp += vbCrLf
        sDocu += sTemp
    End Sub
    Private Sub showNumberOfElements(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    N = " & iElement(i) & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Writes the addition in short form: all terms for N = 2 or 3, otherwise the first two, an
    ''' ellipsis and the last. For data 1..5 it prints "1 + 2 + ... + 5 = 15".
    ''' </summary>
    Private Sub showSum(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    Sum = "
        If iElement(i) = 2 Then
            sTemp += wDD(dData(i, 1)) & " + " & wDD(dData(i, 2)) & " = "
        ElseIf iElement(i) = 3 Then
            ' The third term is dData(i, iElement(i)), which is element 3 when N is 3.
            sTemp += wDD(dData(i, 1)) & " + " & wDD(dData(i, 2)) & " + " _
            & wDD(dData(i, iElement(i))) & " = "
        Else
            sTemp += wDD(dData(i, 1)) & " + " & wDD(dData(i, 2)) & " + ... + " _
            & wDD(dData(i, iElement(i))) & " = "
        End If
        sTemp += wDD(dSum(i)) & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Same layout as showSum with each term squared; the total comes from dSqSum rather than being
    ''' added here.
    ''' </summary>
    Private Sub showSumSq(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    Sum of squares = "
        If iElement(i) = 2 Then
            sTemp += wDD(dData(i, 1)) & "^2 + " & wDD(dData(i, 2)) & "^2 = "
        ElseIf iElement(i) = 3 Then
            sTemp += wDD(dData(i, 1)) & "^2 + " & wDD(dData(i, 2)) & "^2 + " _
            & wDD(dData(i, iElement(i))) & "^2 = "
        Else
            sTemp += wDD(dData(i, 1)) & "^2 + " & wDD(dData(i, 2)) & "^2 + ... + " _
            & wDD(dData(i, iElement(i))) & "^2 = "
        End If
        sTemp += writeDD(dSqSum(i)) & vbCrLf
        sDocu += sTemp
    End Sub
    Private Sub showMean(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    Mean = "
        sTemp += dSum(i) & " / " & iElement(i) & " = "
        sTemp += writeDD(dMean(i)) & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Only the first and last deviation terms are written, whatever N is; the total is the stored
    ''' dSumSqDev.
    ''' </summary>
    Private Sub showSumSqDeviation(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    Sum of squared deviation = " _
        & "(" & wDD(dData(i, 1)) & " - " & writeDD(dMean(i)) & ")^2 + ... + "
        sTemp += "(" & wDD(dData(i, iElement(i))) & " - " & writeDD(dMean(i)) _
        & ")^2 = "
        sTemp += writeDD(dSumSqDev(i)) & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Population variance as the sum of squared deviations over N. For data 2, 4, 6: mean 4,
    ''' deviations squared 4 + 0 + 4 = 8, and 8 / 3 ≈ 2.667.
    ''' </summary>
    Private Sub showPoPVar2(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    Population variance = "
        sTemp += writeDD(dSumSqDev(i)) & " / " & iElement(i) & " = "
        sTemp += writeDD(dSumSqDev(i) / iElement(i)) & " OR " & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Computational form (Σx² − (Σx)²/N) / N. For 2, 4, 6: (56 − 144/3) / 3 = 8/3, the same value
    ''' as the line above. The printed result is the stored dPopVar.
    ''' </summary>
    Private Sub showPopVar(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    Population variance = "
        sTemp += "(" & wDD(dSqSum(i)) & " - " & wDD(dSum(i)) & "^2 / " _
        & iElement(i) & ") / " & iElement(i) & " = "
        sTemp += writeDD(dPopVar(i)) & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' The square root is written as a power of 0.5.
    ''' </summary>
    Private Sub showPopSD(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    Population standard deviation = "
        sTemp += writeDD(dPopVar(i)) & "^" & wDD(0.5) & " = "
        sTemp += writeDD(dPopSD(i)) & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' In VB, &amp; binds more loosely than -, so iElement(i) - 1 is evaluated before it is
    ''' concatenated; for N = 3 this prints "8 / 2 = 4". When N is 1 the divisor is 0, and Double
    ''' division does not throw but yields Infinity or NaN.
    ''' </summary>
    Private Sub showSampleVar2(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    Sample variance = "
        sTemp += writeDD(dSumSqDev(i)) & " / " & iElement(i) - 1 & " = "
        sTemp += writeDD(dSumSqDev(i) / (iElement(i) - 1)) & "  OR " & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Sample version of the computational form with divisor N − 1. For 2, 4, 6 it gives (56 − 48)
    ''' / 2 = 4.
    ''' </summary>
    Private Sub showSampleVar(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    Sample variance = "
        sTemp += "(" & writeDD(dSqSum(i)) & " - " & writeDD(dSum(i)) & "^2 / "
        sTemp += iElement(i) & ") / " & iElement(i) - 1 & " = "
        sTemp += writeDD(dSampleVar(i)) & vbCrLf
        sDocu += sTemp
    End Sub
    Private Sub showSampleSD(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    Sample standard deviation = "
        sTemp += writeDD(dSampleVar(i)) & "^" & wDD(0.5) & " = "
        sTemp += writeDD(dSampleSD(i)) & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Standard error is the sample SD over √N. For 2, 4, 6 that is 2 / √3 ≈ 1.155.
    ''' </summary>
    Private Sub showSampleSE(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    Standard error of the mean = "
        sTemp += writeDD(dSampleSD(i)) & " / (" & iElement(i) & "^"
        sTemp += wDD(0.5) & ") = "
        sTemp += writeDD(dSE(i)) & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' The range is derived here from the stored dMax and dMin and is not kept.
    ''' </summary>
    Private Sub showRange(ByVal i As Integer)
        Dim sTemp As String
        Dim dRange As Double
        sTemp = ""
        dRange = dMax(i) - dMin(i)
        sTemp += "    Range = "
        sTemp += dMax(i) & " - " & dMin(i) & " = "
        sTemp += writeDD(dRange) & vbCrLf
        sDocu += sTemp
    End Sub
    Private Sub showMin(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    Minimum = " & dMin(i) & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Index 0 of ss is unused. The labels are padded to equal width so the "=" signs line up.
    ''' Values come from columns 1..3 of dQuartile.
    ''' </summary>
    Private Sub showQuartile(ByVal i As Integer)
        Dim iLo As Integer
        Dim sTemp As String
        Dim ss(3) As String
        sTemp = ""
        ss(1) = "Q1 (Tukey) "
        ss(2) = "Q2 (Median)"
        ss(3) = "Q3 (Tukey) "
        For iLo = 1 To 3
            sTemp += "    " & ss(iLo) & " = " & writeDD(dQuartile(i, iLo)) & vbCrLf
        Next iLo
        sDocu += sTemp
    End Sub
    Private Sub showMax(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "    Maximum = " & dMax(i) & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' IQR is computed on the spot from the stored Q3 and Q1 and written straight to sDocu.
    ''' </summary>
    Private Sub showIQR(ByVal i As Integer)
        sDocu += "    Interquartile range = " & writeDD(dQuartile(i, 3))
        sDocu += " - " & writeDD(dQuartile(i, 1)) & " = "
        sDocu += writeDD(dQuartile(i, 3) - dQuartile(i, 1)) & vbCrLf
    End Sub
    ''' <summary>
    ''' dMode(i, 0) holds how many modes there are, and entries 1..count hold the values. Only the
    ''' last value has no trailing comma, so a count of 2 with values 3 and 7 prints "Mode = 3, 7".
    ''' A count of 0 prints "not exist".
    ''' </summary>
    Private Sub showMode(ByVal i As Integer)
        Dim iMode As Long
        Dim sTemp As String
        Dim dModeData(iElement(i), 2) As Double
        sTemp = ""
        sTemp += "    Mode = "
        If dMode(i, 0) > 0 Then
            For iMode = 1 To dMode(i, 0)
                If iMode = dMode(i, 0) Then
                    sTemp &= dMode(i, iMode)
                Else
                    sTemp += dMode(i, iMode) & ", "
                End If
            Next iMode
        Else
            sTemp += "not exist"
        End If
        sDocu += sTemp & vbCrLf
    End Sub
    ''' <summary>
    ''' The three moments are only read here; the labels state the formula each stored value
    ''' follows.
    ''' </summary>
    Private Sub showCentralMomentum(ByVal i As Integer)
        sDocu += "    2nd central momentum: m2 = (Sum(X-Mean)^2) / N = "
        sDocu += writeDD(dCentraMomentum2(i)) & vbCrLf
        sDocu += "    3rd central momentum: m3 = (Sum(X-Mean)^3) / N = "
        sDocu += writeDD(dCentraMomentum3(i)) & vbCrLf
        sDocu += "    4th central momentum: m4 = (Sum(X-Mean)^4) / N = "
        sDocu += writeDD(dCentraMomentum4(i)) & vbCrLf
    End Sub
    ''' <summary>
    ''' g1 divides by m2^1.5, so m2 must be positive. Data whose values are all equal give m2 = 0
    ''' and get the message instead.
    ''' </summary>
    Private Sub showSkewness(ByVal iGr As Integer)
        If dCentraMomentum2(iGr) > 0.0 Then
            sDocu += "    Skewness (g1) = m3/m2^1.5 = "
            sDocu += writeDD(dSkewness(iGr)) & vbCrLf
            sDocu += "    Sample skewness (G1) = Sqrt(N(N-1))/(N-2) * g1 = "
            sDocu += writeDD(dSkewSample(iGr)) & vbCrLf
        Else
            sDocu += "    Skewness cannot be calculated!" & vbCrLf
        End If
    End Sub
    Private Sub showKurtosis(ByVal iGr As Integer)
        Dim dKurtoEx As Double
        If dCentraMomentum2(iGr) > 0.0 Then
            ' Excess kurtosis is worked out here by taking 3, the kurtosis of a normal
            ' distribution, from the stored a4. Only a4 and G2 are stored.
            dKurtoEx = dKurtosis(iGr) - 3.0
            sDocu += "    Kurtosis (a4) = m4 / m2 ^ 2 = "
            sDocu += writeDD(dKurtosis(iGr)) & vbCrLf
            sDocu += "    Excess kurtosis (g2) = a4 - 3 = "
            sDocu += writeDD(dKurtoEx) & vbCrLf
            sDocu += "    Sample excess kurtosis (G2) = (N-1)/((N-2)(N-3)) * ((N+1)*g2 + 6) = "
            sDocu += writeDD(dKurtoSample(iGr)) & vbCrLf
        Else
            sDocu += "    Kurtosis cannot be calculated!" & vbCrLf
        End If
        ' These blank lines end the group block that showTitle began; showKurtosis is the last
        ' call in showBasic.
        sDocu += vbCrLf & vbCrLf
    End Sub
    ''' <summary>
    ''' For each group, writes a title and then the per-element deviation table.
    ''' </summary>
    Public Sub showDescriptiveTable()
        Dim iT As Integer
        For iT = 1 To iGroupSu
            showTitleForTable(iT)
            showTable(iT)
        Next iT
    End Sub
    Private Sub showTitleForTable(ByVal i As Integer)
        Dim sTemp As String
        sTemp = ""
        sTemp += "DESCRIPTIVE TABLE" & vbCrLf & vbCrLf
        sTemp += "    " & sGroupName(i) & vbCrLf
        sTemp += vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Each header is padded by iDeci spaces, and every writeDAR width below adds iDeci to its
    ''' base, so header and value columns grow together as the decimal count rises.
    ''' </summary>
    Private Sub showTable(ByVal i As Integer)
        Dim iLo As Long
        Dim dpown2 As Double
        Dim sTemp As String
        sTemp = ""
        sTemp += "           N"
        For iLo = 1 To iDeci
            sTemp += " "
        Next iLo
        sTemp += "           X"
        For iLo = 1 To iDeci
            sTemp += " "
        Next iLo
        sTemp += "     X-M"
        For iLo = 1 To iDeci
            sTemp += " "
        Next iLo
        sTemp += "     (X-M)^2" & vbCrLf
        sTemp += "        ---"
        ' The rule lengthens by 3 × iDeci, one iDeci for each of the three padded numeric columns.
        For iLo = 1 To 3 * iDeci
            sTemp += "-"
        Next iLo
        sTemp += "---------------------------------" & vbCrLf
        For iLo = 1 To iElement(i)
            sTemp += writeIntegerRight(12, iLo)
            sTemp += writeDAR(12 + iDeci, dData(i, iLo))
            ' Deviation from the stored mean, worked out per row. For data 2, 4, 6 (mean 4), the
            ' row for 6 shows X−M = 2 and (X−M)^2 = 4.
            dpown2 = dData(i, iLo) - dMean(i)
            sTemp += writeDAR(8 + iDeci, dpown2)
            sTemp += writeDAR(12 + iDeci, dpown2 ^ 2) & vbCrLf
        Next iLo
        sTemp += "        ---"
        For iLo = 1 To 3 * iDeci
            sTemp += "-"
        Next iLo
        sTemp += "---------------------------------" & vbCrLf
        sTemp += "         Sum"
        sTemp += writeDAR(12 + iDeci, dSum(i))
        ' The deviation total is printed as a literal 0.0, since deviations from the mean sum to
        ' zero; the column is not actually added up.
        sTemp += writeDAR(8 + iDeci, 0.0)
        sTemp += writeDAR(12 + iDeci, dSumSqDev(i)) & vbCrLf
        sTemp += "        Mean"
        sTemp += writeDAR(12 + iDeci, dMean(i))
        sTemp += writeDAR(8 + iDeci, 0.0)
        ' The Mean row's last cell is SumSqDev / N, the population variance (8/3 for 2, 4, 6).
        sTemp += writeDAR(12 + iDeci, dSumSqDev(i) / iElement(i)) & vbCrLf
        sTemp += vbCrLf
        sTemp += vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' For each group: dot plot, its axis, a small box plot and the outlier list. drawDotPlot1 must
    ''' come before drawDotPlot2 because it sets dTempMin and dTempMax.
    ''' </summary>
    Public Sub drawDotPlot()
        Dim iGr As Integer
        For iGr = 1 To iGroupSu
            drawDotPlot1(iGr)
            drawDotPlot2(iGr)
            drawBoxWhiskers(iGr)
            showOutliers(iGr)
        Next iGr
    End Sub
    ''' <summary>
    ''' Sorts values into bins spaced range/36 apart and centred on dTempMin + jj·step. Each bin is
    ''' stored iMaxBar = 7 columns to the right inside the 51-column iBar, and each column is drawn
    ''' as a stack of up to 15 stars.
    ''' </summary>
    Private Sub drawDotPlot1(ByVal i As Integer)
        Dim iMaxBar As Integer
        Dim ii As Long
        Dim jj As Long
        Dim iTotalBar As Integer
        Dim iBarMax As Integer
        Dim dGap As Double
        Dim dStep As Double
        Dim iBar(50) As Long
        Dim iTemp As Long
        Dim dRange As Double
        Dim s1 As String
        Dim sDot(50, 15) As String ' x-axis, y-axis
        Dim sTemp As String
        sTemp = ""
        sTemp += "DOT PLOT FOR " & sGroupName(i) & vbCrLf
        iBarMax = 15 ' max number of bars
        iTotalBar = 50 ' total number of bars
        iMaxBar = 7 ' offset of the first bar
        ' A zero range is widened so the step is not zero: a constant 50 becomes 44..56, a
        ' constant −50 becomes −56..−44 (Math.Abs keeps the order), and a constant 0 becomes
        ' −0.12..0.12.
        If dMax(i) = dMin(i) Then
            If dMax(i) = 0.0 Then
                dTempMax = 0.12
                dTempMin = -0.12
            Else
                dTempMax = dMax(i) + 0.12 * Math.Abs(dMax(i))
                dTempMin = dMin(i) - 0.12 * Math.Abs(dMin(i))
            End If
        Else
            dTempMax = dMax(i)
            dTempMin = dMin(i)
        End If
        dRange = dTempMax - dTempMin
        ' Bin jj covers [min + jj·step − gap, min + jj·step + gap), and Exit For stops at the
        ' first match. With min 0 and max 72: step 2, gap 1, the value 5 falls in bin 3 ([5,7))
        ' and is stored at column 10; 72 falls in bin 36, column 43.
        dStep = dRange / 36.0
        dGap = dStep / 2.0
        For ii = 1 To iElement(i)
            For jj = 0 To iTotalBar
                If dData(i, ii) >= dTempMin + jj * dStep - dGap And _
                        dData(i, ii) < dTempMin + jj * dStep + dGap Then
                    iBar(jj + iMaxBar) += 1
                    Exit For
                End If
            Next jj
        Next ii
        ' iTemp becomes the height of the tallest column.
        iTemp = 0
        For ii = 0 To iTotalBar
            If iBar(ii) > iTemp Then iTemp = iBar(ii)
        Next ii
        ' Heights are scaled so the tallest is 15, and storing into Long rounds. With a tallest
        ' column of 30, a column of 10 becomes 5.
        If iTemp > iBarMax Then
            sTemp += vbCrLf
            sTemp += "  (The number of stars are reduced proportionally.)"
            For ii = 0 To iTotalBar
                iBar(ii) = 1.0 * iBar(ii) * iBarMax / iTemp
                If iBar(ii) > 20 Then iBar(ii) = 20
            Next ii
        End If
        sTemp += vbCrLf & vbCrLf
        ' variable initialization
        For ii = 0 To iTotalBar ' x-axis component
            For jj = 1 To iBarMax ' y-axis component
                sDot(ii, jj) = " "
            Next jj
        Next ii
        ' Column ii gets stars in rows 1 through iBar(ii); the rows above keep the blank set just
        ' before.
        For ii = 0 To iTotalBar ' x-axis (number of data (bar))
            For jj = 1 To iBar(ii) ' y-axis (number of data in each x)
                sDot(ii, jj) = "*"
            Next jj
        Next ii
        ' Rows print from 15 down to 1, and rows with no star are skipped, so the plot is only as
        ' tall as its tallest column.
        For jj = iBarMax To 1 Step -1 ' y-axis
            s1 = "    "
            For ii = 0 To iTotalBar 'x-axis
                s1 = s1 & sDot(ii, jj)
            Next ii
            If Len(Trim(s1)) > 0 Then
                sTemp += s1 & vbCrLf
            End If
        Next jj
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' The plus signs sit at text columns 11, 23, 35 and 47. With the 4-space indent and the
    ''' 7-column offset these match bins 0, 12, 24 and 36, that is dTempMin plus 0, 1, 2 and 3
    ''' thirds of the range, the values labelled below. For 0..72 the labels are 0, 24, 48, 72.
    ''' </summary>
    Private Sub drawDotPlot2(ByVal i As Integer)
        Dim dRange As Double
        Dim dMark1 As Double
        Dim dMark2(3) As Double
        Dim iC As Integer
        Dim sMark(5) As String
        dRange = dTempMax - dTempMin
        dMark1 = dRange / 3.0
        For iC = 0 To 3
            dMark2(iC) = dTempMin + iC * dMark1
        Next iC
        Dim sTemp As String = "    -------+-----------+-----------+-----------+-------" & vbCrLf
        For iC = 0 To 3
            sTemp += writeDAR(12, dMark2(iC))
        Next iC
        sTemp += vbCrLf & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Lists values outside Tukey's fences Q1 − 1.5·IQR and Q3 + 1.5·IQR. With Q1 = 10 and Q3 = 20
    ''' the fences are −5 and 35, so 40 is listed.
    ''' </summary>
    Private Sub showOutliers(ByVal iGr As Integer)
        Dim dDiffQ As Double
        Dim dQ1 As Double
        Dim dQ3 As Double
        Dim iLo As Integer
        dQ1 = dQuartile(iGr, 1)
        dQ3 = dQuartile(iGr, 3)
        dDiffQ = dQ3 - dQ1
        sDocu = sDocu & "  Interquartile range = " & dQ3 & " - " & dQ1 & " = " & _
                sDiff(dQ3, dQ1) & vbCrLf
        sDocu = sDocu & "  Outliers: "
        For iLo = 1 To iElement(iGr)
            If dData(iGr, iLo) < dQuartile(iGr, 1) - (1.5 * dDiffQ) _
            Or dData(iGr, iLo) > dQuartile(iGr, 3) + (1.5 * dDiffQ) Then
                sDocu = sDocu & wDD(dData(iGr, iLo)) & "  "
            End If
        Next iLo
        sDocu += vbCrLf
        sDocu += vbCrLf
        sDocu += vbCrLf
    End Sub
    ''' <summary>
    ''' Draws one framed dot plot per group, all on a shared scale of 49 columns and 8 rows.
    ''' </summary>
    Public Sub drawDotPlotInBox(ByVal iSample As Integer)
        Dim ii As Integer
        Dim jj As Integer
        Dim iBar As Integer
        Dim iTemp2 As Integer
        Dim dRange As Double
        Dim dMin As Double
        Dim dMax As Double
        Dim sTemp As String
        Dim iDotPlotData(,) As Integer
        Dim iTempData As Integer
        Dim bShrink As Boolean
        Dim iGr As Integer
        Dim sDot(,,) As String
        Dim iG As Integer
        ' iSample 1 plots group 1, 2 plots groups 1–2, and any other value plots every group.
        ' findGrandMin and findGrandMax use the same mapping, so the scale covers exactly the
        ' plotted groups.
        If iSample = 1 Then
            iGr = 1
        ElseIf iSample = 2 Then
            iGr = 2
        Else
            iGr = iGroupSu
        End If
        ReDim iDotPlotData(iGr, 48)
        ReDim sDot(iGr, 8, 48)
        ' These locals dMin and dMax hide the module-level arrays of the same names inside this
        ' method.
        dMin = findGrandMin(iGr)
        dMax = findGrandMax(iGr)
        dRange = dMax - dMin
        For iG = 1 To iGr
            For iBar = 0 To 48
                iDotPlotData(iG, iBar) = 0
            Next iBar
        Next iG
        For iG = 1 To iGr
            For ii = 1 To iElement(iG)
                If dRange > 0.0 Then
                    ' Bin = (x − min) / range × 48, and assigning to Integer rounds half to even.
                    ' With min 0 and max 100, 30 gives 14.4 → 14 and 100 gives 48. A zero range
                    ' puts every value in bin 0.
                    iTemp2 = (dData(iG, ii) - dMin) / dRange * 48
                Else
                    iTemp2 = 0
                End If
                iDotPlotData(iG, iTemp2) += 1
            Next ii
        Next iG
        iTempData = 0
        For iG = 1 To iGr
            For iBar = 0 To 48
                If iDotPlotData(iG, iBar) > iTempData Then _
                        iTempData = iDotPlotData(iG, iBar)
            Next iBar
        Next iG
        bShrink = False
        ' When the tallest column is over 8, every count is scaled to fit 8. With a tallest of 20,
        ' a count of 5 becomes 2, while a count of 1 becomes 0.4 → 0 and that column shows no
        ' star.
        If iTempData > 8 Then
            bShrink = True
            For iG = 1 To iGr
                For iBar = 0 To 48
                    iDotPlotData(iG, iBar) = iDotPlotData(iG, iBar) / iTempData * 8
                    If iDotPlotData(iG, iBar) > 8 Then iDotPlotData(iG, iBar) = 8
                Next iBar
            Next iG
        End If
        For iG = 1 To iGr
            For jj = 1 To 8 ' y-axis
                For ii = 0 To 48 'x-axis
                    ' Row jj shows a star wherever the column's count is at least jj, which stacks
                    ' the stars from the bottom.
                    If iDotPlotData(iG, ii) < jj Then
                        sDot(iG, jj, ii) = " "
                    Else
                        sDot(iG, jj, ii) = "*"
                    End If
                Next ii
            Next jj
        Next iG
        sTemp = ""
        If iGr = 1 Then
            sTemp += "DOT PLOT" & vbCrLf
        Else
            sTemp += "DOT PLOTS" & vbCrLf
        End If
        sTemp += vbCrLf
        For iG = 1 To iGr
            ' With the "   |   " row prefix, dot column 0 sits at text column 7. The plus signs at
            ' 7, 19, 31, 43 and 55 therefore mark bins 0, 12, 24, 36 and 48, the quarter points
            ' labelled after the frame.
            sTemp += "   +---+-----------+-----------+-----------+-----------+---+ " & vbCrLf
            For jj = 8 To 1 Step -1
                sTemp += "   |   "
                For ii = 0 To 48
                    sTemp += sDot(iG, jj, ii)
                Next ii
                If jj = 1 Then
                    ' The group name goes beside the bottom row of its plot.
                    sTemp += "   | " & sGroupName(iG) & vbCrLf
                Else
                    sTemp += "   | " & vbCrLf
                End If
            Next jj
        Next iG
        sTemp += "   +---+-----------+-----------+-----------+-----------+---+ " & vbCrLf
        sTemp += writeDAR(8, dMin)
        sTemp += writeDAR(12, dMin + dRange * 1 / 4)
        sTemp += writeDAR(12, dMin + dRange * 2 / 4)
        sTemp += writeDAR(12, dMin + dRange * 3 / 4)
        sTemp += writeDAR(12, dMax) & vbCrLf
        sTemp += vbCrLf
        If bShrink Then
            sTemp += "    Dot sizes are reduced proportionlly." & vbCrLf
            sTemp += vbCrLf
        End If
        sTemp += vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Compact box plot 37 columns wide, with the group minimum at column 0 and the maximum at
    ''' column 36.
    ''' </summary>
    Private Sub drawBoxWhiskers(ByVal i As Integer)
        Dim dMarkInterval As Double
        Dim iBoxLoc(4) As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim iMean As Integer
        Dim sOneBox(3, 36) As String
        Dim sTemp As String = ""
        For jj = 1 To 3 ' y-axis
            For kk = 0 To 36 ' x-axis
                sOneBox(jj, kk) = " "
            Next kk
        Next jj
        ' A zero spread would divide by zero below, so every marker and the mean are put at the
        ' middle column, 18.
        dMarkInterval = (dMax(i) - dMin(i)) / 36
        If dMarkInterval = 0.0 Then
            For jj = 0 To 4
                iBoxLoc(jj) = 36 / 2
                iMean = 36 / 2
            Next jj
        Else
            iBoxLoc(0) = 0
            ' Converting to Integer rounds half to even. With min 0 and max 72 the interval is 2,
            ' so Q1 = 13 gives 6.5 → column 6 and Q3 = 50 gives column 25.
            iBoxLoc(1) = (dQuartile(i, 1) - dMin(i)) / dMarkInterval
            iBoxLoc(2) = (dQuartile(i, 2) - dMin(i)) / dMarkInterval
            iBoxLoc(3) = (dQuartile(i, 3) - dMin(i)) / dMarkInterval
            iBoxLoc(4) = 36
            iMean = (dSum(i) / iElement(i) - dMin(i)) / dMarkInterval
        End If
        For jj = iBoxLoc(1) To iBoxLoc(3)
            sOneBox(1, jj) = "-"
            sOneBox(3, jj) = "-"
        Next jj
        For jj = iBoxLoc(0) To iBoxLoc(1)
            sOneBox(2, jj) = "-"
        Next jj
        For jj = iBoxLoc(3) To iBoxLoc(4)
            sOneBox(2, jj) = "-"
        Next jj
        ' Drawing order matters: "+" goes on all three rows at the quartiles, then "|" replaces
        ' the middle row at all five points, and the mean's "*" is drawn last so it shows even
        ' where it coincides with a marker.
        For jj = 1 To 3 ' rows of the box
            For kk = 1 To 3 ' Q1, Q2, Q3
                sOneBox(jj, iBoxLoc(kk)) = "+"
            Next kk
        Next jj
        For jj = 0 To 4
            sOneBox(2, iBoxLoc(jj)) = "|"
        Next jj
        sOneBox(2, iMean) = "*" ' sample mean
        For jj = 1 To 3
            sTemp += "           "
            For kk = 0 To 36
                sTemp += sOneBox(jj, kk)
            Next kk
            sTemp += vbCrLf
        Next jj
        sTemp += vbCrLf
        sTemp += vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' All groups share one scale from findGrandMinMax. The second set of plots, with outliers
    ''' marked, is drawn only when isThereOutlier returns True, and tellOutlier then prints the
    ''' outlier lines those calls collected.
    ''' </summary>
    Public Sub drawBoxWhiskersAll()
        Dim iLo As Integer
        Dim dGroupMin As Double = findGrandMinMax(1)
        Dim dGroupMax As Double = findGrandMinMax(2)
        sDocu += "BOX-AND-WHISKER PLOT"
        ' The header becomes plural with a trailing "S " when there is more than one group.
        If iGroupSu > 1 Then
            sDocu += "S "
        End If
        sDocu += vbCrLf
        drawHorizontalLineTop()
        For iLo = 1 To iGroupSu
            makeOneBox(iLo, dGroupMin, dGroupMax)
        Next iLo
        drawHorizontalLineLabel(dGroupMin, dGroupMax)
        If isThereOutlier() Then
            sDocu += "BOX-AND-WHISKER PLOT"
            If iGroupSu > 1 Then
                sDocu += "S "
            End If
            sDocu += "(WITH OUTLIERS)" & vbCrLf
            drawHorizontalLineTop()
            For iLo = 1 To iGroupSu
                makeOneBoxWithOutlier(iLo, dGroupMin, dGroupMax)
            Next iLo
            drawHorizontalLineLabel(dGroupMin, dGroupMax)
            tellOutlier()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same iSample mapping as findGrandMin. Lines that makeOneBoxWithOutlier adds to
    ''' sOutlier are not printed here; they stay in the field until tellOutlier runs.
    ''' </summary>
    Public Sub drawBoxWhiskersInBox(ByVal iSample As Integer)
        Dim ii As Integer
        Dim dGroupMin As Double
        Dim dGroupMax As Double
        Dim sTemp As String = ""
        Dim iLimit As Integer
        If iSample = 1 Then
            iLimit = 1
        ElseIf iSample = 2 Then
            iLimit = 2
        Else
            iLimit = iGroupSu
        End If
        If iLimit = 1 Then
            sTemp += "BOX-AND-WHISKER PLOT" & vbCrLf
        Else
            sTemp += "BOX-AND-WHISKER PLOTS" & vbCrLf
        End If
        sTemp += vbCrLf
        dGroupMin = findGrandMin(iLimit)
        dGroupMax = findGrandMax(iLimit)
        sTemp += "   +---+-----------+-----------+-----------+-----------+---+" & vbCrLf
        sTemp += "   |                                                       |" & vbCrLf
        sDocu += sTemp
        For ii = 1 To iLimit
            makeOneBoxWithOutlier(ii, dGroupMin, dGroupMax)
        Next ii
        drawHorizontalLineLabel(dGroupMin, dGroupMax)

    End Sub
    ''' <summary>
    ''' Plots only even-numbered groups 2, 4, …. With iGroupSu = 6, iLimit is 3 (groups 2, 4, 6);
    ''' with 5, the value 2.5 rounds half to even to 2 (groups 2, 4).
    ''' </summary>
    Public Sub drawBoxWhiskersEvenInBox()
        Dim ii As Integer
        Dim jj As Integer
        Dim gg As Integer
        Dim dGroupMin As Double
        Dim dGroupMax As Double
        Dim sTemp As String = ""
        Dim iLimit As Integer
        If iGroupSu = 2 Then
            iLimit = 1
        Else
            iLimit = iGroupSu / 2
        End If
        If iLimit = 1 Then
            sTemp += "BOX-AND-WHISKER PLOT" & vbCrLf
        Else
            sTemp += "BOX-AND-WHISKER PLOTS" & vbCrLf
        End If
        sTemp += vbCrLf
        ' The scale starts from group 2's first value, so only the plotted groups decide it; this
        ' reads dData(2, 1), so at least two groups are needed.
        dGroupMin = dData(2, 1)
        dGroupMax = dData(2, 1)
        For ii = 1 To iLimit
            gg = 2 * ii
            For jj = 1 To iElement(gg)
                If dData(gg, jj) < dGroupMin Then
                    dGroupMin = dData(gg, jj)
                End If
                If dData(gg, jj) > dGroupMax Then
                    dGroupMax = dData(gg, jj)
                End If
            Next jj
        Next ii
        sTemp += "   +---+-----------+-----------+-----------+-----------+---+" & vbCrLf
        sTemp += "   |                                                       |" & vbCrLf
        sDocu += sTemp
        For ii = 1 To iLimit
            makeOneBoxWithOutlier(2 * ii, dGroupMin, dGroupMax)
        Next ii
        drawHorizontalLineLabel(dGroupMin, dGroupMax)

    End Sub
    ''' <summary>
    ''' Same as drawBoxWhiskersInBox, but makeOneBox runs its whiskers to each group's own min and
    ''' max and marks no outliers.
    ''' </summary>
    Public Sub drawBoxWhiskersNoOutlier(ByVal iSample As Integer)
        Dim ii As Integer
        Dim dGroupMin As Double
        Dim dGroupMax As Double
        Dim sTemp As String = ""
        Dim iLimit As Integer
        If iSample = 1 Then
            iLimit = 1
        ElseIf iSample = 2 Then
            iLimit = 2
        Else
            iLimit = iGroupSu
        End If
        If iLimit = 1 Then
            sTemp += "BOX-AND-WHISKER PLOT" & vbCrLf
        Else
            sTemp += "BOX-AND-WHISKER PLOTS" & vbCrLf
        End If
        sTemp += vbCrLf
        dGroupMin = findGrandMin(iLimit)
        dGroupMax = findGrandMax(iLimit)
        sTemp += "   +---+-----------+-----------+-----------+-----------+---+" & vbCrLf
        sTemp += "   |                                                       |" & vbCrLf
        sDocu += sTemp
        For ii = 1 To iLimit
            makeOneBox(ii, dGroupMin, dGroupMax)
        Next ii
        drawHorizontalLineLabel(dGroupMin, dGroupMax)
    End Sub
    ''' <summary>
    ''' iMinMax = 1 returns the smallest value over all groups, and any other value returns the
    ''' largest; one variable holds the result either way. The scan starts from dData(1, 1).
    ''' </summary>
    Public Function findGrandMinMax(ByVal iMinMax As Integer) As Double
        Dim ii As Integer
        Dim jj As Integer
        Dim dTotalMin As Double = dData(1, 1)
        If iMinMax = 1 Then
            For ii = 1 To iGroupSu
                For jj = 1 To iElement(ii)
                    If dData(ii, jj) < dTotalMin Then
                        dTotalMin = dData(ii, jj)
                    End If
                Next jj
            Next ii
        Else
            For ii = 1 To iGroupSu
                For jj = 1 To iElement(ii)
                    If dData(ii, jj) > dTotalMin Then
                        dTotalMin = dData(ii, jj)
                    End If
                Next jj
            Next ii
        End If
        Return dTotalMin
    End Function
    ''' <summary>
    ''' Uses the same iSample mapping as the plotting methods. The seed dData(1, 1) belongs to group
    ''' 1, which every mapping includes, so the seed is one of the scanned values.
    ''' </summary>
    Public Function findGrandMin(ByVal iSample As Integer) As Double
        Dim ii As Integer
        Dim jj As Integer
        Dim iLimit As Integer
        Dim x As Double
        If iSample = 1 Then
            iLimit = 1
        ElseIf iSample = 2 Then
            iLimit = 2
        Else
            iLimit = iGroupSu
        End If
        x = dData(1, 1)
        For ii = 1 To iLimit
            For jj = 1 To iElement(ii)
                If dData(ii, jj) < x Then
                    x = dData(ii, jj)
                End If
            Next jj
        Next ii
        Return x
    End Function
    Public Function findGrandMax(ByVal iSample As Integer) As Double
        Dim ii As Integer
        Dim jj As Integer
        Dim iLimit As Integer
        Dim x As Double
        If iSample = 1 Then
            iLimit = 1
        ElseIf iSample = 2 Then
            iLimit = 2
        Else
            iLimit = iGroupSu
        End If
        x = dData(1, 1)
        For ii = 1 To iLimit
            For jj = 1 To iElement(ii)
                If dData(ii, jj) > x Then
                    x = dData(ii, jj)
                End If
            Next jj
        Next ii
        Return x

    End Function
    ''' <summary>
    ''' Places min, Q1, Q2, Q3 and max in iBoxLoc(1..5) on a 49-column shared scale and draws
    ''' whiskers from min to max; the group name is written beside the middle row.
    ''' </summary>
    Private Sub makeOneBox(ByVal i As Integer, ByVal totalMin As Double, _
                                                ByVal totalMax As Double)
        Dim iBoxLoc(5) As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim iMean As Integer
        Dim sOneBox(48, 3) As String
        Dim sTemp As String = ""
        Dim iBoxL As Integer
        Dim dWidth As Double
        Dim dLoc As Double
        Dim dMarkInterval As Double
        Dim dLower As Double
        Dim dUpper As Double
        Dim dQ13 As Double
        iBoxL = iElement(i)
        dQ13 = dQuartile(i, 3) - dQuartile(i, 1)
        dWidth = totalMax - totalMin
        ' Column jj covers [totalMin + (jj − 0.5)·w, totalMin + (jj + 0.5)·w). With totalMin 0 and
        ' totalMax 96, w is 2, so Q1 = 13 lands in column 7 and 96 lands in column 48. If totalMax
        ' equals totalMin, w is 0 and every interval is empty.
        dMarkInterval = dWidth / 48
        dLoc = totalMin
        For jj = 0 To 48
            dLower = dLoc + (jj - 0.5) * dMarkInterval
            dUpper = dLoc + (jj + 0.5) * dMarkInterval
            If (dMin(i) >= dLower) And (dMin(i) < dUpper) Then iBoxLoc(1) = jj
            If dQuartile(i, 1) >= dLower And dQuartile(i, 1) < dUpper Then iBoxLoc(2) = jj
            If dQuartile(i, 2) >= dLower And dQuartile(i, 2) < dUpper Then iBoxLoc(3) = jj
            If dQuartile(i, 3) >= dLower And dQuartile(i, 3) < dUpper Then iBoxLoc(4) = jj
            ' An index that no cell matches keeps its default of 0.
            If (dMax(i) >= dLower) And (dMax(i) < dUpper) Then iBoxLoc(5) = jj
            If dMean(i) >= dLower And dMean(i) < dUpper Then iMean = jj
        Next jj
        For jj = 0 To 48 ' x-axis
            For kk = 1 To 3 ' y-axis
                sOneBox(jj, kk) = " "
            Next kk
        Next jj

        ' Layers are drawn in order: box edges, whiskers, then "+" at the quartiles, then "|" on
        ' the middle row at all five points. The mean's "*" goes last so it is never hidden.
        For jj = iBoxLoc(2) To iBoxLoc(4) ' Q1 to Q3
            sOneBox(jj, 1) = "-"
            sOneBox(jj, 3) = "-"
        Next jj
        For jj = iBoxLoc(1) To iBoxLoc(2) ' Min ~ Q1
            sOneBox(jj, 2) = "-"
        Next jj
        For jj = iBoxLoc(4) To iBoxLoc(5) ' Q3 ~ Max
            sOneBox(jj, 2) = "-"
        Next jj
        For jj = 2 To 4 ' Q1, Q2, Q3
            For kk = 1 To 3 ' rows of the box
                sOneBox(iBoxLoc(jj), kk) = "+"
            Next kk
        Next jj
        For jj = 1 To 5
            sOneBox(iBoxLoc(jj), 2) = "|"
        Next jj
        sOneBox(iMean, 2) = "*" ' sample mean
        For kk = 1 To 3
            sTemp += "   |   "
            For jj = 0 To 48
                sTemp += sOneBox(jj, kk)
            Next jj
            sTemp += "   |"
            If kk = 2 Then
                sTemp += " " & sGroupName(i) & vbCrLf
            Else
                sTemp += vbCrLf
            End If
        Next kk
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Like makeOneBox, but each whisker stops at the most extreme value inside Tukey's fences, and
    ''' values beyond them are drawn as "o" and added to sOutlier. Both scans assume dDataSorted is
    ''' in ascending order.
    ''' </summary>
    Private Sub makeOneBoxWithOutlier(ByVal i As Integer, ByVal totalMin As Double, _
                                                            ByVal totalMax As Double)
        Dim iBoxLoc(5) As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim iMean As Integer
        Dim sOneBox(48, 3) As String
        Dim sTemp As String = ""
        Dim iBoxL As Integer
        Dim dWidth As Double
        Dim dLoc As Double
        Dim dMarkInterval As Double
        Dim dLower As Double
        Dim dUpper As Double
        Dim dQ13 As Double
        iBoxL = iElement(i)
        dQ13 = dQuartile(i, 3) - dQuartile(i, 1)
        dWidth = totalMax - totalMin
        dMarkInterval = dWidth / 48
        dLoc = totalMin
        For jj = 0 To 48
            dLower = dLoc + (jj - 0.5) * dMarkInterval
            dUpper = dLoc + (jj + 0.5) * dMarkInterval
            If (dQuartile(i, 1) >= dLower) And (dQuartile(i, 1) < dUpper) Then iBoxLoc(2) = jj
            If dQuartile(i, 2) >= dLower And dQuartile(i, 2) < dUpper Then iBoxLoc(3) = jj
            If dQuartile(i, 3) >= dLower And dQuartile(i, 3) < dUpper Then iBoxLoc(4) = jj
            If dMean(i) >= dLower And dMean(i) < dUpper Then iMean = jj
        Next jj
        For jj = 0 To 48 ' x-axis
            For kk = 1 To 3 ' y-axis
                sOneBox(jj, kk) = " "
            Next kk
        Next jj

        For jj = iBoxLoc(2) To iBoxLoc(4) ' Q1 to Q3
            sOneBox(jj, 1) = "-"
            sOneBox(jj, 3) = "-"
        Next jj
        sOutlier += "  " & sGroupName(i) & " Outliers: "
        For jj = 1 To iBoxL

            If dMarkInterval > 0.0 Then
                ' The column is (x − totalMin) / w, rounded half to even and clamped to 0..48.
                ' With w = 2, x = 13 gives 6.5 → 6. A zero width puts everything in column 0.
                kk = (dDataSorted(i, jj) - dLoc) / dMarkInterval
            Else
                kk = 0
            End If
            If kk < 0 Then kk = 0
            If kk > 48 Then kk = 48
            ' Scans upward from the smallest value: values below the lower fence get "o" and are
            ' listed. The first value inside the fence becomes the left whisker end, and the scan
            ' stops.
            If dDataSorted(i, jj) < dQuartile(i, 1) - 1.5 * dQ13 Then
                sOneBox(kk, 2) = "o"
                sOutlier += dDataSorted(i, jj) & " "
            Else
                iBoxLoc(1) = kk
                Exit For
            End If
        Next jj

        For jj = 1 To iBoxL
            If dMarkInterval > 0.0 Then
                kk = (dDataSorted(i, jj) - dLoc) / dMarkInterval
            Else
                kk = 0
            End If
            If kk < 0 Then kk = 0
            If kk > 48 Then kk = 48
            ' Scans every value: those above the upper fence get "o" and are listed. Each value
            ' inside overwrites iBoxLoc(5), so in ascending order the largest inside value ends
            ' the right whisker.
            If dDataSorted(i, jj) > dQuartile(i, 3) + 1.5 * dQ13 Then
                sOneBox(kk, 2) = "o"
                sOutlier += dDataSorted(i, jj) & " "
            Else
                iBoxLoc(5) = kk
            End If
        Next jj

        ' Ends this group's line in sOutlier.
        sOutlier += vbCrLf

        ' Whisker dashes run only between the inner points, so "o" marks further out stay visible.
        For jj = iBoxLoc(1) To iBoxLoc(2)
            sOneBox(jj, 2) = "-"
        Next jj
        For jj = iBoxLoc(4) To iBoxLoc(5)
            sOneBox(jj, 2) = "-"
        Next jj
        For jj = 2 To 4 ' Q1, Q2, Q3
            For kk = 1 To 3 ' rows of the box
                sOneBox(iBoxLoc(jj), kk) = "+"
            Next kk
        Next jj
        For jj = 1 To 5
            sOneBox(iBoxLoc(jj), 2) = "|"
        Next jj
        sOneBox(iMean, 2) = "*" ' sample mean
        For kk = 1 To 3
            sTemp += "   |   "
            For jj = 0 To 48
                sTemp += sOneBox(jj, kk)
            Next jj
            sTemp += "   |"
            If kk = 2 Then
                sTemp += " " & sGroupName(i) & vbCrLf
            Else
                sTemp += vbCrLf
            End If
        Next kk
        sDocu += sTemp
    End Sub

    ''' <summary>
    ''' Opens the frame that makeOneBox or makeOneBoxWithOutlier rows fill and
    ''' drawHorizontalLineLabel closes.
    ''' </summary>
    Private Sub drawHorizontalLineTop()
        Dim sTemp As String = ""
        sTemp += " " & vbCrLf
        sTemp += "   +---+-----------+-----------+-----------+-----------+---+" & vbCrLf
        sTemp += "   |                                                       |" & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Closes the frame and prints five labels at the quarter points of the range. For 0..100 the
    ''' labels are 0, 25, 50, 75 and 100.
    ''' </summary>
    Private Sub drawHorizontalLineLabel(ByVal dMinT As Double, ByVal dMaxT As Double)
        Dim sTemp As String = ""
        Dim jj As Integer
        Dim dTemp As Double
        Dim dLine(4) As Double
        dTemp = dMaxT - dMinT
        dTemp /= 4.0
        sTemp += "   |                                                       |" & vbCrLf
        sTemp += "   +---+-----------+-----------+-----------+-----------+---+" & vbCrLf
        dLine(0) = dMinT
        dLine(1) = dMinT + dTemp
        dLine(2) = dMinT + dTemp * 2.0
        dLine(3) = dMinT + dTemp * 3.0
        dLine(4) = dMaxT
        For jj = 0 To 4
            sTemp += writeDAR(8, dLine(jj)) & "    "
        Next jj
        sTemp += vbCrLf & vbCrLf & vbCrLf
        sDocu += sTemp
    End Sub
    ''' <summary>
    ''' Clearing sOutlier makes the next plot with outliers start with an empty list.
    ''' </summary>
    Private Sub tellOutlier()
        sDocu += sOutlier & vbCrLf & vbCrLf
        sOutlier = ""
    End Sub
End Module
