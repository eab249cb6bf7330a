''' <summary>
''' Runs a two-sample runs test on groups 1 and 2 of the shared data and appends a text report to
''' sDocu. TestForRandomness2 calls the steps in a fixed order. combineData fills the module arrays
''' dCombinedData and iWhichSample (1-based, with the count in kTotal), and the two sorts then order
''' them. countN1N2 and countRuns derive iN1, iN2 and iRun, and the display routines read those
''' fields. Each step depends on fields set by the steps before it, so the call order must be kept.
''' </summary>
Module modRandomness2
    ''' <summary>
    ''' Pooled values, 1-based. The array is sized to n1+n2, but only the first kTotal slots are
    ''' filled by combineData.
    ''' </summary>
    Private dCombinedData() As Double
    ''' <summary>
    ''' Runs parallel to dCombinedData and holds 1 or 2 for the sample each pooled value came from.
    ''' Every swap of values must swap this array too.
    ''' </summary>
    Private iWhichSample() As Integer
    Private kTotal As Integer
    Private iN1 As Integer
    Private iN2 As Integer
    Private iRun As Integer

    ''' <summary>
    ''' Each step appends to sDocu as it is called, so the report sections appear in this order.
    ''' </summary>
    Public Sub TestForRandomness2()
        showTitle()
        showHypothesis()
        combineData()
        sortCombinedData()
        sortSampleNumber()
        countN1N2()
        countRuns()
        showCombinedData()
        addComments()
        showResult()
        writeTheResults()
    End Sub

    Private Sub showTitle()
        Dim s As String
        s = ""
        s = s & "RANDOMNESS TEST OF TWO SAMPLES (RUNS TEST)" & vbCr & vbLf
        s = s & vbCr & vbLf
        sDocu = sDocu & s
    End Sub

    Private Sub showHypothesis()
        Dim s As String
        s = ""
        s = s & "  Ho: Data are randomly allocated into two samples." & vbCr & vbLf
        s = s & "  Ha: Data are not randomly allocated into two samples." & vbCr & vbLf
        s = s & vbCr & vbLf
        sDocu = sDocu & s
    End Sub

    Private Sub combineData()
        Dim isDataInBothSamples As Boolean
        Dim dIdenticalData() As Double
        Dim j, k, iIdenticalNumber, n1, n2 As Integer
        Dim s As String

        ' Only groups 1 and 2 are read, whatever iGroupSu holds.
        n1 = iElement(1)
        n2 = iElement(2)
        kTotal = n1 + n2
        ReDim dCombinedData(kTotal)
        ReDim iWhichSample(kTotal)
        iIdenticalNumber = 0
        ReDim dIdenticalData(kTotal)
        ' kTotal held the capacity until here; it is reset so it can count the values actually
        ' kept.
        kTotal = 0
        For j = 1 To n1 '** Sample 1
            For k = 1 To n2
                ' This uses exact Double equality, so a sample-1 value that matches any sample-2
                ' value is left out. Example: sample 1 {3,5,7} and sample 2 {5,8} pool to {3,7,8},
                ' with 5 listed as removed.
                If dData(1, j) = dData(2, k) Then '** Take away identical data
                    isDataInBothSamples = True
                    iIdenticalNumber = iIdenticalNumber + 1
                    ' One entry is made per sample-1 occurrence, so a value repeated in sample 1
                    ' is listed and counted more than once.
                    dIdenticalData(iIdenticalNumber) = dData(1, j)
                    GoTo transferEnd
                End If
            Next k
transferEnd:
            If Not (isDataInBothSamples) Then
                kTotal = kTotal + 1
                dCombinedData(kTotal) = dData(1, j)
                iWhichSample(kTotal) = 1
            End If
            ' Reset for the next value; the first pass relies on the Boolean starting as False.
            isDataInBothSamples = False
        Next j
        ' Mirror pass: sample-2 values that also occur in sample 1 are dropped, but they are not
        ' added to the removed list.
        For k = 1 To n2 '** Sample 2
            For j = 1 To n1
                If dData(2, k) = dData(1, j) Then
                    isDataInBothSamples = True
                    GoTo transferEnd2
                End If
            Next j
transferEnd2:
            If Not (isDataInBothSamples) Then
                kTotal = kTotal + 1
                dCombinedData(kTotal) = dData(2, k)
                iWhichSample(kTotal) = 2
            End If
            isDataInBothSamples = False
        Next k

        s = ""
        If iIdenticalNumber > 0 Then
            If iIdenticalNumber = 1 Then
                s = s & "    The following " & iIdenticalNumber & " element is removed in combined table because they appear in both groups." & vbCr & vbLf
            Else
                s = s & "    The following " & iIdenticalNumber & " elements are removed in combined table because they appear in both groups." & vbCr & vbLf
            End If
            For j = 1 To iIdenticalNumber
                s = s & "      " & dIdenticalData(j) & vbCr & vbLf
            Next j
            s = s & vbCr & vbLf
        End If
        sDocu = sDocu & s
    End Sub

    Private Sub sortCombinedData()
        Dim dDatum As Double
        Dim iWhichSampleDatum As Integer
        Dim j, k As Integer

        ' Exchange sort, ascending by value, which carries each sample label along with its value.
        For j = 1 To kTotal - 1
            For k = j + 1 To kTotal
                If dCombinedData(j) > dCombinedData(k) Then
                    dDatum = dCombinedData(j)
                    dCombinedData(j) = dCombinedData(k)
                    dCombinedData(k) = dDatum
                    iWhichSampleDatum = iWhichSample(j)
                    iWhichSample(j) = iWhichSample(k)
                    iWhichSample(k) = iWhichSampleDatum
                End If
            Next k
        Next j
    End Sub

    Private Sub sortSampleNumber()
        Dim i, j, i1, k, i2 As Integer
        Dim iWhichSampleNumber As Integer
    '** Sort in the first same data
        i1 = 1
        For i = 2 To kTotal
            ' A strictly larger value closes the block i1..i-1. Within that block the labels are
            ' ordered so 1 precedes 2, which groups each tie's labels together before runs are
            ' counted.
            If (dCombinedData(i - 1) < dCombinedData(i)) Then
                j = i - 1
                If i1 < j Then
                    For k = i1 To j - 1
                        For i2 = k + 1 To j
                            If (iWhichSample(k) > iWhichSample(i2)) Then
                                iWhichSampleNumber = iWhichSample(k)
                                iWhichSample(k) = iWhichSample(i2)
                                iWhichSample(i2) = iWhichSampleNumber
                            End If
                        Next i2
                    Next k
                End If
                i1 = i
            End If
        Next i

        ' The last block has no larger value after it to close it, so it is ordered here.
        j = kTotal
        If (i1 < j) Then
            For k = i1 To j - 1
                For i2 = k + 1 To j
                    If (iWhichSample(k) > iWhichSample(i2)) Then
                        iWhichSampleNumber = iWhichSample(k)
                        iWhichSample(k) = iWhichSample(i2)
                        iWhichSample(i2) = iWhichSampleNumber
                    End If
                Next i2
            Next k
        End If
    End Sub

    Private Sub countN1N2()
        Dim i As Integer

        iN1 = 0
        iN2 = 0
        For i = 1 To kTotal
            If iWhichSample(i) = 1 Then
                iN1 = iN1 + 1
            Else
                ' Any label other than 1 is counted toward sample 2.
                iN2 = iN2 + 1
            End If
        Next i
    End Sub

    Private Sub countRuns()
        Dim i As Integer

        ' Runs are one more than the number of label changes, so labels 1,1,2,1,2 give 4 runs. The
        ' count starts at 1 even when kTotal is 0.
        iRun = 1
        For i = 2 To kTotal
            If iWhichSample(i - 1) <> iWhichSample(i) Then
                iRun = iRun + 1
            End If
        Next i
    End Sub

    Private Sub showCombinedData()
        Dim s As String
        Dim i, j As Integer

        s = ""
        s = s & "  COMBINED DATA TABLE (SORTED)" & vbCr & vbLf
        s = s & vbCr & vbLf
        s = s & "    NO        DATA    SAMPLE  SAMPLE    RUN " & vbCr & vbLf
        s = s & "  ------------------------------------------" & vbCr & vbLf
        j = 0
        For i = 1 To kTotal
            s = s & writeIntegerRight(6, i) & writeStringRight(12, dCombinedData(i))
            If (iWhichSample(i) = 1) Then
                s = s & "       1          "
            Else
                s = s & "               2  "
            End If
            If (i = 1) Then
                j = j + 1
                s = s & writeIntegerRight(7, j)
            ElseIf (iWhichSample(i - 1) * iWhichSample(i) = 2) Then
                j = j + 1
                s = s & writeIntegerRight(7, j)
            Else
                s = s & "       "
            End If
            s = s & vbCr & vbLf
        Next i
        s = s & "  ------------------------------------------" & vbCr & vbLf
        ' The field widths place the totals under the SAMPLE 1, SAMPLE 2 and RUN columns.
        s = s & writeIntegerRight(26, iN1) & writeIntegerRight(8, iN2) & writeIntegerRight(9, iRun) & vbCr & vbLf
        s = s & vbCr & vbLf
        sDocu = sDocu & s
    End Sub

    Private Sub addComments()
        Dim s As String

        ' Fewer than five pooled values only adds a warning note; the test still runs.
        If kTotal < 5 Then
            s = ""
            s = s & "    When the total number of elements (" & kTotal & ") in the combined data table is too small, "
            s = s & "the test result is less reliable! If you have two binomial data sets, "
            s = s & "you may try Two Sample Proportion Test in Categorial Menu." & vbCr & vbLf
            s = s & vbCr & vbLf
            s = s & vbCr & vbLf
            sDocu = sDocu & s
        End If
    End Sub

    Private Sub showResult()
        Dim s As String
        Dim i, m As Integer
        Dim dProb, dProbP, dCumuProb, dCumuProb1, dCumuProb2 As Double

        s = ""
        s = s & "    N1  = " & writeIntegerLeft(6, iN1) & "(# of unique elements from sample 1)" & vbCr & vbLf
        s = s & "    N2  = " & writeIntegerLeft(6, iN2) & "(# of unique elements from sample 2)" & vbCr & vbLf
        s = s & "    RUN = " & writeIntegerLeft(6, iRun) & "(# of runs)" & vbCr & vbLf
        s = s & vbCr & vbLf
        s = s & vbCr & vbLf
        dCumuProb1 = 0
        dCumuProb2 = 0
        ' m is the largest possible run count: 2*min+1 when the sizes differ, otherwise N1+N2.
        ' N1=3, N2=5 gives 7. N1=N2=4 gives 9, which is not < 8, so m=8.
        If (2 * Math.Min(iN1, iN2)) + 1 < (iN1 + iN2) Then
            m = 2 * Math.Min(iN1, iN2) + 1
        Else
            m = iN1 + iN2
        End If

        s = s & "    PROBABILITY TABLE (N1 = " & iN1 & ", N2 = " & iN2 & ")" & vbCr & vbLf
        s = s & vbCr & vbLf
        s = s & "      RUN       PROB.       C.P.1       C.P.2 " & vbCr & vbLf
        s = s & "    ------------------------------------------" & vbCr & vbLf
        dProbP = 0
        ' dCumuProb starts at 1 and is printed before this row's probability is subtracted. So the
        ' C.P.2 column on row i is 1 minus the probabilities of fewer runs, while dProbP gives the
        ' running sum shown as C.P.1.
        dCumuProb = 1
        For i = 1 To m
            ' The returned value is treated as the probability of exactly i runs for these sample
            ' sizes; it is summed into both tails below.
            dProb = findProbOfRuns(iN1, iN2, i)
            dProbP = dProbP + dProb
            s = s & writeIntegerRight(9, i) & writeDoubleRight(12, iDeciP, dProb)
            s = s & writeDoubleRight(12, iDeciP, dProbP) & writeDoubleRight(12, iDeciP, dCumuProb) & vbCr & vbLf
            dCumuProb = dCumuProb - dProb
            ' The observed run count's own probability is added to both tails. The two printed P
            ' values therefore overlap at RUN=iRun and can sum to more than 1.
            If i < iRun Then
                dCumuProb1 = dCumuProb1 + dProb
            ElseIf i > iRun Then
                dCumuProb2 = dCumuProb2 + dProb
            Else
                dCumuProb1 = dCumuProb1 + dProb
                dCumuProb2 = dCumuProb2 + dProb
            End If
        Next i
        s = s & "    ------------------------------------------" & vbCr & vbLf
        s = s & vbCr & vbLf
        s = s & "       PROB. = probability of each run" & vbCr & vbLf
        s = s & "       C.P.1 = forward cumulative probability" & vbCr & vbLf
        s = s & "       C.P.2 = backward cumulative probability" & vbCr & vbLf
        s = s & vbCr & vbLf
        s = s & "    P(RUN<=" & iRun & ") = " & writeDouble(iDeciP, dCumuProb1) & vbCr & vbLf
        s = s & "    P(RUN>=" & iRun & ") = " & writeDouble(iDeciP, dCumuProb2) & vbCr & vbLf
        s = s & "    --> If one of two P's above is less than your significance level, the null hypothesis may be rejected." & vbCr & vbLf
        s = s & vbCr & vbLf
        sDocu = sDocu & s
    End Sub

End Module
