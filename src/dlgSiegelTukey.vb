Option Strict Off
Option Explicit On

Public Class dlgSiegelTukey
    Dim sSigLevel As Single
    Dim dSigLevel As Double
    'anything pertains to both samples are subscripted by 1 and/or 2
    Dim iN1, iN2 As Integer 'sample size
    Dim kNt As Integer
    Dim iDataLength As Integer
    Dim dCombinedData() As Double
    Dim iWhichSample() 'sample from which the data comes from
    Dim sRank() As Single
    Dim sRankSum() As Single 'rank sum for two samples R1, R2
    Dim sU() As Single
    Dim dProb As Double
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        'assign result
        DialogResult = Windows.Forms.DialogResult.Cancel

        ' sDocu is cleared so nothing appended to it is written on cancel.
        Call activateOtherForms()

        'empty documentation string
        sDocu = ""

        'close dialog box
        Me.Close()
    End Sub

    Private Sub dlgSiegelTukey_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            ' 5% is the default selected significance level.
            .Text = "5%"
        End With
    End Sub

    ''' <summary>
    ''' The order of steps matters. Ranks need the sorted combined data, ties need the ranks, and
    ''' both p-values are written to sDocu in sequence before writeTheResults.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'assign result
        DialogResult = Windows.Forms.DialogResult.OK

        Call activateOtherForms()

        'read significance level
        Call readSigLevel()

        'show mean, median, sd
        Call showTable2MeanMedianSDSkewKurtosis()

        'show dot plot of data
        Call drawDotPlotInBox(2)

        'Draw two box-and-whiskers plots
        Call drawBoxWhiskersInBox(2)

        'prepare for siegel-tukey test
        Call combineData()

        'sort the combined data
        Call sortCombinedData()

        'compute ranks
        Call computeRank()

        'think about ties
        Call thinkTieRank()

        'compute rank sums
        Call findRankSum()

        'show hypotheses
        Call showTitleHypothesis()

        'show data and rank
        Call showDataAndRank()

        'show test statistics
        Call showTS()

        'show p-value
        Call showPvalue()

        'say comment
        Call sayComment()

        'do normal approximation
        Call normalApprox()

        'say comment
        Call sayComment()

        'write the Results to the rich text box
        Call writeTheResults()

        Me.Close()
        frmDocu.richText.Focus()
    End Sub
    Private Sub readSigLevel()
        'read significance level (and change the way it's written when necessary)
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        dSigLevel = sSigLevel
    End Sub

    Private Sub combineData()
        ' put sample 1 & 2 data into one array
        Dim i As Integer
        Dim k As Integer

        iN1 = iElement(1) 'sample size of 1st sample
        iN2 = iElement(2) 'sample size of 2nd sample
        kNt = iN1 + iN2 'size of total number of data

        ' The arrays are used from index 1, so index 0 is never filled.
        ReDim dCombinedData(kNt)
        ReDim iWhichSample(kNt)

        For i = 1 To iN1
            dCombinedData(i) = dData(1, i)
            iWhichSample(i) = 1
        Next i
        For i = 1 To iN2
            k = iN1 + i
            dCombinedData(k) = dData(2, i)
            iWhichSample(k) = 2
        Next i

    End Sub
    Private Sub sortCombinedData()
        'sort data
        Dim tempData As Double
        Dim tempSample As Integer
        Dim i As Integer
        Dim j As Integer
        For i = 1 To kNt - 1
            For j = i + 1 To kNt
                ' An exchange sort that moves the sample label with each value, so every value
                ' keeps its sample.
                If dCombinedData(i) > dCombinedData(j) Then
                    tempData = dCombinedData(i)
                    dCombinedData(i) = dCombinedData(j)
                    dCombinedData(j) = tempData
                    tempSample = iWhichSample(i)
                    iWhichSample(i) = iWhichSample(j)
                    iWhichSample(j) = tempSample
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Siegel-Tukey ranks go in pairs alternating from both ends, so extreme values get low ranks
    ''' and central values get high ranks. Each rank 1..kNt is used exactly once. With 6 values the
    ''' ranks by position are 1, 4, 5, 6, 3, 2.
    ''' </summary>
    Private Sub computeRank()
        'compute rank
        Dim i As Integer
        Dim cSplit As Single

        ReDim sRank(kNt)
        ' The split point puts the first half of the sorted positions (plus the middle one when
        ' the total is odd and the middle position is odd) into the rising-from-the-low-end pass.
        ' With 6 values cSplit is 3.75, so positions 1-3 get ranks 1, 4, 5. With 5 values cSplit is
        ' 3.25, so positions 1-3 again get 1, 4, 5. With 7 values cSplit is 3.75, so the middle
        ' position 4 gets rank 7 from the high end: 1, 4, 5, 7, 6, 3, 2.
        cSplit = 0.5 * kNt + 0.75
        If kNt Mod 4 = 3 Then cSplit = cSplit - 0.5
        For i = 1 To kNt
            If i < cSplit Then
                'if this is odd number element, start from lowest
                If i Mod 2 = 1 Then
                    sRank(i) = 2 * i - 1
                    'if this is even number element, start from highest
                Else
                    sRank(i) = 2 * i
                End If
            Else
                'if total number is even number
                If kNt Mod 2 = 0 Then
                    'if this is odd number element, start from highest
                    If i Mod 2 = 1 Then
                        sRank(i) = 2 * (kNt + 1 - i) - 1
                        'if this is even number element, start from lowest
                    Else
                        sRank(i) = 2 * (kNt + 1 - i)
                    End If
                    'if total number is odd number
                    'if this is odd number element, start from lowest
                ElseIf i Mod 2 = 1 Then
                    sRank(i) = 2 * (kNt + 1 - i)
                    'if this is even number element, start from lowest
                Else
                    sRank(i) = 2 * (kNt + 1 - i) - 1
                End If
            End If
        Next i
    End Sub
    ''' <summary>
    ''' This must run after sorting and ranking. Each run of equal sorted values gets the mean of
    ''' its ranks. Tied values at positions 1 and 2 (ranks 1 and 4) both become 2.5.
    ''' </summary>
    Private Sub thinkTieRank()
        Dim lowPoint As Integer
        Dim highPoint As Integer
        Dim isFollowingExistingTie As Boolean
        Dim sum As Single
        Dim i As Integer
        Dim j As Integer

        isFollowingExistingTie = False
        For i = 1 To kNt - 1
            If i = 1 Then
                'check if the first element is tie
                If dCombinedData(i) = dCombinedData(i + 1) Then
                    lowPoint = i
                    isFollowingExistingTie = True
                End If
            ElseIf Not isFollowingExistingTie Then 'if there is no existing tie
                'check if it is middle of tie
                If (dCombinedData(i - 1) < dCombinedData(i)) And _
                (dCombinedData(i) = dCombinedData(i + 1)) Then
                    'if this is 1st member of tie, tie starts here
                    lowPoint = i
                    isFollowingExistingTie = True
                End If
            End If
            ' A tie ends where the next value is strictly larger. A run of one value leaves its
            ' rank unchanged.
            If isFollowingExistingTie And _
            dCombinedData(i) < dCombinedData(i + 1) Then
                highPoint = i
                isFollowingExistingTie = False

                'if there is Tie
                If lowPoint < highPoint Then
                    'sum of the ranks
                    sum = 0
                    For j = lowPoint To highPoint
                        sum = sum + sRank(j)
                    Next j
                    'change rank of this tie to average rank
                    For j = lowPoint To highPoint
                        sRank(j) = sum / (highPoint - lowPoint + 1)
                    Next j
                End If 'end of if lowPoint
            End If 'end of If isFollowed
        Next i

        'a tie that runs to the last element
        If isFollowingExistingTie Then
            ' The loop stops at kNt - 1, so a tie that reaches the last value is closed here.
            highPoint = kNt
            sum = 0
            For j = lowPoint To highPoint
                sum = sum + sRank(j)
            Next j
            For j = lowPoint To highPoint
                sRank(j) = sum / (highPoint - lowPoint + 1)
            Next j
        End If
    End Sub
    Private Sub findRankSum()
        'compute rank sum
        Dim i As Integer

        ' Ranks are summed per sample. A label other than 1 counts toward sample 2.
        ReDim sRankSum(2)
        For i = 1 To 2
            sRankSum(i) = 0
        Next i
        For i = 1 To kNt
            If iWhichSample(i) = 1 Then
                sRankSum(1) = sRankSum(1) + sRank(i)
            Else
                sRankSum(2) = sRankSum(2) + sRank(i)
            End If
        Next i
    End Sub

    Private Sub showTitleHypothesis()
        'title and hypotheses
        Dim s As String = ""
        s = s + "SIEGEL-TUKEY TEST" + vbCrLf
        s = s + vbCrLf
        s = s + "    Ho: Two populations have the same variance." + vbCrLf
        ' The direction of Ha follows whichever sample variance is larger, and sayComment states
        ' its conclusion the same way.
        If dSampleVar(1) > dSampleVar(2) Then
            s = s + "    Ha: Variance 1 is greater than variance 2, or" + vbCrLf
            s = s + "        Population 1 is more spread out than population 2." + vbCrLf
        Else
            s = s + "    Ha: Variance 2 is greater than variance 1, or" + vbCrLf
            s = s + "        Population 2 is more spread out than population 1." + vbCrLf
        End If
        s = s + vbCrLf
        s = s + vbCrLf
        sDocu = sDocu + s
    End Sub

    Private Sub showDataAndRank()
        'show data and rank
        Dim i As Integer
        Dim iColumnWidth As Integer
        iColumnWidth = findDataLength(kNt, dCombinedData) + 6 'added by 6 for extra space
        Dim s As String
        s = ""
        s = s + "  DATA AND RANK" + vbCrLf
        s = s + vbCrLf
        s = s + "      Sorted             ST   " + vbCrLf
        s = s + "        Data   Sample    Rank " + vbCrLf
        s = s + "    " + writeSymbol(iColumnWidth, "-") + _
                writeSymbol(8, "-") + writeSymbol(10, "-") + vbCrLf
        For i = 1 To kNt
            s = s + "    "
            s = s + writeDRight(iColumnWidth, dCombinedData(i))
            s = s + writeIntegerRight(8, iWhichSample(i))
            ' Averaged ranks such as 3.333333 are printed with 2 decimals so the column stays
            ' aligned.
            If sRank(i).ToString.Length > 6 Then
                s = s + writeSingleRight(9, 2, sRank(i)) + vbCrLf
            Else
                s = s + writeSRight(9, sRank(i)) + vbCrLf
            End If
        Next i
        s = s + "    " + writeSymbol(iColumnWidth, "-") + _
                writeSymbol(8, "-") + writeSymbol(10, "-") + vbCrLf
        s = s + vbCrLf
        sDocu = sDocu + s
    End Sub

    Private Sub showTS()
        'show test statistics
        Dim s As String = ""
        Dim tsU As Double
        Dim sMinU As Single
        ReDim sU(2)
        tsU = 0
        ' U = R - n(n + 1)/2. For n1 = 3 and R1 = 10, U1 = 10 - 6 = 4.
        sU(1) = sRankSum(1) - iN1 * (iN1 + 1) / 2
        sU(2) = sRankSum(2) - iN2 * (iN2 + 1) / 2
        sMinU = Math.Min(sU(1), sU(2))
        s = s + "    R1 = " & CStr(sRankSum(1)) & " (Sum of Ranks of Sample 1)" + vbCrLf
        s = s + "    R2 = " & CStr(sRankSum(2)) & " (Sum of Ranks of Sample 2)" + vbCrLf
        s = s + vbCrLf
        s = s + "    U1 = " & CStr(sRankSum(1)) & " - " & CStr(iN1) & _
                    " * (" & CStr(iN1) & " + 1) / 2 = " & CStr(sU(1)) & vbCrLf
        s = s + "    U2 = " & CStr(sRankSum(2)) & " - " & CStr(iN2) & _
                    " * (" & CStr(iN2) & " + 1) / 2 = " & CStr(sU(2)) & vbCrLf
        s = s + "    Min(U1, U2) = " & CStr(sMinU) & vbCrLf
        s = s + vbCrLf
        sDocu = sDocu + s
    End Sub

    Private Sub showPvalue()
        'show p-value
        Dim s As String = ""
        Dim U As Long
        ' Assigning to Long rounds a U that is fractional from averaged ranks to a whole number
        ' before the exact lookup.
        U = Math.Min(sU(1), sU(2))
        ' dProb is overwritten later by normalApprox, so sayComment must follow each p-value
        ' before the next one is computed.
        dProb = findLeftfromU(iN1, iN2, U)
        s = s + "    P(X <= " & CStr(U) & ") = " & writeDD(dProb) + vbCrLf
        s = s + vbCrLf
        sDocu = sDocu + s
    End Sub

    Private Sub sayComment()
        'say the comment
        Dim s As String = ""
        If dProb < dSigLevel Then
            s = s + "    Reject the null hypothesis at the " & CStr(sSigLevel) & _
                    " significance level." & vbCrLf
            If dSampleVar(1) > dSampleVar(2) Then
                s = s + "    Variance 1 is greater than variance 2, or" + vbCrLf
                s = s + "    Population 1 is more spread out than population 2." + vbCrLf
            Else
                s = s + "    Variance 2 is greater than variance 1, or" + vbCrLf
                s = s + "    Population 2 is more spread out than population 1." + vbCrLf
            End If
        Else
            s = s + "    Fail to reject the null hypothesis at the " & CStr(sSigLevel) & _
                    " significance level." & vbCrLf
            s = s + "    There is not enough evidence to support the alternative hypothesis." + vbCrLf
        End If
        s = s + vbCrLf
        s = s + vbCrLf

        sDocu = sDocu + s
    End Sub

    Private Sub normalApprox()
        'Normal Approximation with continuity correction
        Dim denominator As Double
        Dim numerator As Double
        Dim dZ As Double
        Dim mean1 As Single
        Dim s As String = ""
        Dim sHalf As String = " + 0.5"
        mean1 = sRankSum(1)
        ' The mean of R1 is n1(N + 1)/2. With n1 = 3 and n2 = 4 (N = 8 in kNt + 1 terms, so N + 1
        ' = 8), the mean is 12, and 0.5 is the continuity correction, taken toward the mean.
        numerator = mean1 - iN1 * (kNt + 1) / 2
        If numerator > 0 Then
            numerator = numerator - 0.5
            sHalf = " - 0.5"
        Else
            numerator = numerator + 0.5
        End If
        ' The variance of R1 is n1 n2 (N + 1)/12. For 3 and 4 values this is 3*4*8/12 = 8, so the
        ' SD is about 2.83.
        denominator = (iN1 * iN2 * (kNt + 1) / 12) ^ 0.5
        dZ = numerator / denominator 'Z=(mean-mew)/sigma
        ' Only one tail of |Z| is used, matching the one-sided alternative.
        dProb = findRightFromZ(Math.Abs(dZ))

        s = s + "  Using Normal Approximation..." + vbCrLf
        s = s + "    (N1 + N2 > 20 is recommended.)" + vbCrLf
        s = s + vbCrLf
        s = s + "    Numerator = " & CStr(mean1) & " - (" & CStr(iN1) & ")(" & CStr(iN1) & _
                " + " & CStr(iN2) & " + 1) / 2" & sHalf & " = " & writeDD(numerator) + vbCrLf
        s = s + "    Denominator = ((" & CStr(iN1) & ")(" & CStr(iN2) & ")(" & _
            CStr(iN1) & " + " & CStr(iN2) & " + 1) / 12) ^ 0.5 = " & _
                writeDD(denominator) + vbCrLf
        s = s + "    Z = " & writeDD(numerator) & " / " & _
                writeDD(denominator) & " = " & writeDD(dZ) + vbCrLf
        s = s + vbCrLf
        If dZ > 0 Then
            s = s + "    P(>Z) = " & writeDD(dProb) + vbCrLf
        Else
            s = s + "    P(<Z) = " & writeDD(dProb) + vbCrLf
        End If
        s = s + vbCrLf

        sDocu = sDocu + s
    End Sub


End Class
