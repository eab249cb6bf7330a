''' <summary>
''' Runs a two-sample Fligner-Policello comparison of medians from a dialog. The OK handler reads
''' the tail choice and significance level, then computes placements, their sums and means, the
''' squared deviations and the standardized statistic dTS; each step fills class fields that the
''' next step reads. Every report is appended as text to the shared sDocu buffer in a fixed order:
''' hypotheses, placement table, statistic, then p-value reports. When the number of group splits is
''' small, an exact p-value is counted by recomputing the statistic for every split, and when both
''' groups have fewer than 13 values a p-range is read from a hard-coded table. A
''' normal-approximation p-value and its decision are written last.
''' </summary>
Public Class dlgFlignerPolicelloTest
    'Fligner-Policello Test
    '----------------------------------------------------------------
    'Ref: Agresti/Finlay
    '     1) Statistical Methods for the Social Sciences (3rd)/page 336,516
    '
    Private iN1, iN2 As Integer
    ''' <summary>
    ''' iBigger and iSmaller hold the larger and smaller sample size. The critical-value table is
    ''' looked up as (iBigger, iSmaller), and showFPTable uses them to decide how many rows print
    ''' both groups side by side.
    ''' </summary>
    Private iBigger, iSmaller As Integer 'for exact p table
    ''' <summary>
    ''' Set by readWhichOpt to 1 for one-tailed or 2 for two-tailed. Every p-value routine doubles
    ''' its one-tail figure when this is 2, and the hypothesis and conclusion texts branch on it.
    ''' </summary>
    Private iWhichOpt As Integer 'two-tailed or one-tailed
    ''' <summary>
    ''' The chosen level as a fraction, such as 0.05 for "5%". Every reject/fail decision and every
    ''' printed level text in this class uses this Single.
    ''' </summary>
    Private sSigLevel As Single
    ''' <summary>
    ''' Double copy of sSigLevel, set in readSigLevel. The decision routines shown compare against
    ''' sSigLevel instead.
    ''' </summary>
    Private dSigLevel As Double
    ''' <summary>
    ''' One entry per observation, 1-based with index 0 unused. dPlacement(i) counts group-2 values
    ''' below group-1 value i, dQlacement(j) counts group-1 values below group-2 value j, and a tie
    ''' adds 0.5 to both.
    ''' </summary>
    Private dPlacement(), dQlacement() As Double 'the sortinal placement
    Private dQlacementSum, dPlacementSum As Double
    Private dQlacementMean, dPlacementMean As Double
    ''' <summary>
    ''' Squared deviation of each placement from its group's placement mean, kept per row so
    ''' showFPTable can print it.
    ''' </summary>
    Private dPVarSq(), dQVarSq() As Double 'placement - placement mean
    ''' <summary>
    ''' Sums of dPVarSq and dQVarSq; both enter the denominator of the statistic.
    ''' </summary>
    Private dV1, dV2 As Double
    ''' <summary>
    ''' Positive when group-1 placements are larger on average. Its sign picks the one-tailed
    ''' wording in the hypothesis, table and z conclusions. isSuccess compares permuted values with
    ''' it through Me.dTS.
    ''' </summary>
    Private dTS As Double 'test statistic
    ''' <summary>
    ''' Upper-tail areas beyond |dTS| from findRightFromZ and findRightFromT, doubled when
    ''' two-tailed.
    ''' </summary>
    Private dProbZ, dProbT As Double
    ''' <summary>
    ''' Table filled by readExactP and indexed (larger size, smaller size, level 1 to 4). dU holds
    ''' the statistic cut-offs and dP holds the matching tail probabilities.
    ''' </summary>
    Private dU(,,), dP(,,) As Double
    '---------------------------------------------------------------------------

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel returns before any calculation, so nothing is appended to sDocu.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' On load the form becomes a child of frmMain, is centred inside frmMain's size, and gets
    ''' defaults of 5% and two-tailed, so OK works without any user change.
    ''' </summary>
    Private Sub dlgFlignerPolicelloTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'put this form in the middle of the screen
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
        ' The list entries are percent strings. readSigLevel converts whatever text is showing, so
        ' the default "5%" becomes 0.05.
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Items.Add("0.5%")
            .Items.Add("0.1%")
            .Text = "5%"
        End With
        optOneTailed.Checked = False
        optTwoTailed.Checked = True
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'NOTE: if permutation, no exact p-value
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Call activateOtherForms() 'sub2
        Call readWhichOpt()
        Call readSigLevel()
        Call initializeValues() 'Maintest
        Call findPlacement()
        Call findPlacementSumMean()
        Call findVariationSquare()
        Call findTestStatistic()
        Call findPValueFromZ()
        Call findPValueFromT()
        Call showTableTwoSamplesMedian() 'sub
        Call drawDotPlotInBox(2) 'modDescriptive
        Call drawBoxWhiskersInBox(2) 'modDescriptive
        Call showTitleHypothesis()
        Call showFPTable()
        Call showTestStatistic()
        ' The exact count is limited to at most 40000 splits, because doPermutation recomputes the
        ' whole statistic once per split. Example: sizes 5 and 5 give C(10,5) = 252 and run; sizes
        ' 9 and 9 give 48620 and are skipped.
        If isSmallCombination(iN1, iN2, 40000) = True Then Call doPermutation()
        ' Both sizes must be under 13 because readExactP fills indices only up to 12. The smaller
        ' size must exceed 2 because table cells with a smaller size of 1 or 2 are left at zero.
        If iN1 < 13 And iN2 < 13 And iSmaller > 2 Then
            Call readExactP()
            Call showPRange()
        End If
        ' The normal-approximation p-value and its decision are appended whether or not the exact
        ' or table results were shown.
        Call showPValueWithZ()
        Call sayCommentsWithZ()
        Call writeTheResults() 'sub
        Me.Close()
        ' After the dialog closes, focus moves to the rich text box of frmDocu.
        frmDocu.richText.Focus()
    End Sub

    Private Sub readWhichOpt()
        'opt1=1 tail, 2 tails
        If optOneTailed.Checked = True Then
            iWhichOpt = 1
        Else
            iWhichOpt = 2
        End If
    End Sub

    Private Sub readSigLevel()
        ' changePercent2Decimal turns the combo text, e.g. "5%", into a fraction and is passed
        ' 0.05 as its second argument.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05F)
        dSigLevel = sSigLevel
    End Sub

    Private Sub initializeValues()
        ' iElement supplies each group's count. The arrays are sized to these counts with element
        ' 0 unused, so every loop in the class runs from 1 to the count.
        iN1 = iElement(1)
        iN2 = iElement(2)
        ' With equal sizes the Else branch runs, which puts the same value in both fields.
        If iN1 > iN2 Then
            iBigger = iN1
            iSmaller = iN2
        Else
            iBigger = iN2
            iSmaller = iN1
        End If
        ReDim dPlacement(iN1)
        ReDim dPVarSq(iN1)
        ReDim dQlacement(iN2)
        ReDim dQVarSq(iN2)

        ' findPlacement only accumulates with +=, so each placement must start at zero before it
        ' runs.
        For i = 1 To iN1
            dPlacement(i) = 0
        Next
        For j = 1 To iN2
            dQlacement(j) = 0
        Next
    End Sub

    Private Sub findPlacement()
        Dim i, j As Integer
        'if P > Q, placement(i) += 1
        'if P < Q, q(q) += 1
        'if P = Q, both placement and q += 0.5
        For i = 1 To iN1
            ' Each of the N1*N2 pairs is compared exactly once and adds a total of 1, so
            ' dPlacementSum + dQlacementSum always equals N1*N2. Example: group 1 = {1, 3} and
            ' group 2 = {2, 3}. Value 1 is below both, giving Q = (1, 1). Value 3 beats 2 (P += 1)
            ' and ties 3 (P += 0.5, Q += 0.5). The result is P = (0, 1.5) and Q = (1, 1.5), with
            ' sums 1.5 + 2.5 = 4.
            For j = 1 To iN2
                If dDataSorted(1, i) > dDataSorted(2, j) Then
                    dPlacement(i) += 1
                ElseIf dDataSorted(1, i) < dDataSorted(2, j) Then
                    dQlacement(j) += 1
                Else
                    dPlacement(i) += 0.5
                    dQlacement(j) += 0.5
                End If
            Next
        Next
    End Sub

    Private Sub findPlacementSumMean()
        Dim i As Integer
        dPlacementSum = 0
        For i = 1 To iN1
            dPlacementSum += dPlacement(i)
        Next
        ' Dividing by the counts assumes both groups are non-empty; a zero count makes the Double
        ' division 0/0 give NaN. For the example above the means are 1.5 / 2 = 0.75 and 2.5 / 2 =
        ' 1.25.
        dPlacementMean = dPlacementSum / iN1

        dQlacementSum = 0
        For i = 1 To iN2
            dQlacementSum += dQlacement(i)
        Next
        dQlacementMean = dQlacementSum / iN2
    End Sub

    Private Sub findVariationSquare()
        Dim i As Integer
        dV1 = 0
        For i = 1 To iN1
            ' Running example: V1 = (0 - 0.75)^2 + (1.5 - 0.75)^2 = 1.125.
            dPVarSq(i) = (dPlacement(i) - dPlacementMean) ^ 2
            dV1 += dPVarSq(i)
        Next
        dV2 = 0
        For i = 1 To iN2
            ' Running example: V2 = (1 - 1.25)^2 + (1.5 - 1.25)^2 = 0.125.
            dQVarSq(i) = (dQlacement(i) - dQlacementMean) ^ 2
            dV2 += dQVarSq(i)
        Next
    End Sub

    Private Sub findTestStatistic()
        Dim dTop, dBottom As Double
        ' N times the mean gives back the placement sum, so the numerator is the difference of the
        ' two sums; for the example, 1.5 - 2.5 = -1.
        dTop = iN1 * dPlacementMean - iN2 * dQlacementMean
        ' Example: 2 * sqrt(1.125 + 0.125 + 0.75 * 1.25) = 2 * sqrt(2.1875) ≈ 2.958, so dTS ≈
        ' -0.338. If every group-1 value exceeds every group-2 value, both V sums and the Q mean
        ' are 0, so the denominator is 0 and Double division gives positive infinity.
        dBottom = 2 * (dV1 + dV2 + dPlacementMean * dQlacementMean) ^ 0.5
        dTS = dTop / dBottom
    End Sub

    Private Sub findPValueFromZ()
        'this is one tailed
        'double it if it is two tailed
        dProbZ = findRightFromZ(Math.Abs(dTS))
        If iWhichOpt = 2 Then dProbZ *= 2
    End Sub

    Private Sub findPValueFromT()
        'this is one tailed comparison
        'double it if it is two tailed
        Dim iDF As Integer
        ' Degrees of freedom are N1 + N2 - 2, read again from iElement. dProbT is read by
        ' showPValueWithT and sayCommentsWithT.
        iDF = (iElement(1) + iElement(2) - 2)
        dProbT = findRightFromT(Math.Abs(dTS), iDF)
        If iWhichOpt = 2 Then dProbT *= 2
    End Sub

    Private Sub showTitleHypothesis()
        sDocu &= "FLIGNER-POLICELLO TEST" & vbCrLf
        sDocu &= vbCrLf
        sDocu &= "  Ho: Median 1 is equal to median 2" & vbCrLf
        ' A one-tailed alternative is worded from the sign of dTS rather than chosen by the user.
        ' dTS = 0 falls into the "less than" wording.
        If iWhichOpt = 2 Then
            sDocu &= "  Ha: Median 1 is not equal to median 2." & vbCrLf
        ElseIf dTS > 0 Then
            sDocu &= "  Ha: Median 1 is greater than median 2" & vbCrLf
        Else
            sDocu &= "  Ha: Median 1 is less than median 2" & vbCrLf
        End If
        ' The level prints as the fraction stored in sSigLevel, e.g. 0.05.
        sDocu &= "     (significance level = " & sSigLevel & ")" & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    Private Sub showFPTable()
        'NOTE: Procedure similar to the Kolmogorov compare data between two
        Dim i As Integer

        sDocu &= writeStringRight(17, sGroupName(1)) & _
                 writeStringRight(33, sGroupName(2)) & _
                 vbCrLf & vbCrLf
        sDocu &= "   No      Sorted       P  (P-Mean)^2       Sorted      Q  (Q-Mean)^2 " & vbCrLf
        sDocu &= "  --------------------------------------------------------------------" & vbCrLf

        ' Rows 1 to iSmaller show both groups side by side. The larger group's remaining rows
        ' follow, with 32 blanks (12 + 8 + 12, the widths of the other group's three columns)
        ' filling the missing side. Example: sizes 3 and 5 give three full rows, then rows 4 and 5
        ' with a blank left half.
        For i = 1 To iSmaller
            sDocu &= writeIntegerRight(5, i)
            sDocu &= writeStringRight(12, dDataSorted(1, i).ToString)
            sDocu &= writeStringRight(8, dPlacement(i).ToString)
            sDocu &= writeDAR(12, dPVarSq(i))
            sDocu &= writeStringRight(12, dDataSorted(2, i).ToString)
            sDocu &= writeStringRight(8, dQlacement(i).ToString)
            sDocu &= writeDAR(12, dQVarSq(i))
            sDocu &= vbCrLf
        Next
        ' Equal sizes skip this block; otherwise the test iBigger = iN1 tells which group has the
        ' extra rows.
        If iBigger > iSmaller Then
            If iBigger = iN1 Then
                For i = (iSmaller + 1) To iBigger
                    sDocu &= writeIntegerRight(5, i)
                    sDocu &= writeStringRight(12, dDataSorted(1, i).ToString)
                    sDocu &= writeStringRight(8, dPlacement(i).ToString)
                    sDocu &= writeDAR(12, dPVarSq(i))
                    sDocu &= writeSymbol(32, " ")
                    sDocu &= vbCrLf
                Next
            Else
                For i = (iSmaller + 1) To iBigger
                    sDocu &= writeIntegerRight(5, i)
                    sDocu &= writeSymbol(32, " ")
                    sDocu &= writeStringRight(12, dDataSorted(2, i).ToString)
                    sDocu &= writeStringRight(8, dQlacement(i).ToString)
                    sDocu &= writeDAR(12, dQVarSq(i))
                    sDocu &= vbCrLf
                Next
            End If
        End If
        sDocu &= "  --------------------------------------------------------------------" & vbCrLf
        ' The Sum row places dV1 and dV2 under the squared-deviation columns. The Mean row below
        ' it has no squared-deviation entries.
        sDocu &= "   Sum " & writeStringRight(18, dPlacementSum.ToString)
        sDocu &= writeDAR(12, dV1)
        sDocu &= "       " & writeStringRight(13, dQlacementSum.ToString)
        sDocu &= writeDAR(12, dV2)
        sDocu &= vbCrLf
        sDocu &= "   Mean" & writeDAR(18, dPlacementMean)
        sDocu &= "       " & writeDAR(25, dQlacementMean) & vbCrLf
        sDocu &= vbCrLf
        sDocu &= "    P: number of observations in sample Y that are less than Xi" & vbCrLf
        sDocu &= "    Q: number of observations in sample X that are less than Yi" & vbCrLf
        sDocu &= "       (If there are ties, the placement of is adjusted by adding " & vbCrLf
        sDocu &= "        half the number of the tied observations.)" & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    Private Sub showTestStatistic()
        Dim sStr As String = ""
        ' The label reads FP when both sizes are under 13, the same size condition under which the
        ' table range may also be printed. The formula lines repeat the terms findTestStatistic
        ' used, formatted by writeDD.
        If iN1 < 13 And iN2 < 13 Then
            sStr &= "  Test Statistic (FP)" & vbCrLf
        Else
            sStr &= "  Test Statistic (z)" & vbCrLf
        End If
        sStr &= "    = (" & iN1 & " * " & writeDD(dPlacementMean) & _
                " - " & iN2 & " * " & writeDD(dQlacementMean) & ") " & vbCrLf
        sStr &= "      / [2 * (" & writeDD(dV1) & " + " & _
                writeDD(dV2) & " + " & writeDD(dPlacementMean) & _
                " * " & writeDD(dQlacementMean) & ") ^ 0.5]" & vbCrLf
        sStr &= "    = " & writeDD(dTS) & vbCrLf
        sStr &= vbCrLf
        sStr &= vbCrLf
        sDocu &= sStr
    End Sub

#Region "doPermutation"
    Private Sub doPermutation()
        Dim sReject As String = ""
        ' These locals hide the iN1 and iN2 fields, but isSuccess reads the fields. Both are taken
        ' from iElement, so they agree.
        Dim iN1, iN2, N As Integer
        Dim indexP() As Integer
        Dim iTotal, iP As Integer
        Dim iSuccess, i As Integer
        Dim dExP As Double
        'NOTE: we only want to know one-tailed exact p-value

        iN1 = iElement(1)
        iN2 = iElement(2)
        N = iN1 + iN2
        ' indexP lists, in ascending order, the positions in the sorted combined data that go to
        ' group 1. It starts at 1..N1, the first split in lexicographic order.
        ReDim indexP(iN1)
        'find combination
        iTotal = findCombination(N, iN1)

        For i = 1 To iN1
            indexP(i) = i
        Next

        iSuccess = 0
        ' iP points at the rightmost position that may still be advanced.
        iP = iN1 'find the highest
        For i = 1 To iTotal
            ' isSuccess returns 1 or 0, so iSuccess counts the splits whose statistic is at least
            ' as extreme as the observed dTS.
            iSuccess += isSuccess(indexP) 'indexP = array index
            ' The next split is made in lexicographic order: the rightmost entry that can still
            ' grow (entry iP may reach N2 + iP) is increased, and every later entry is reset to
            ' follow it consecutively. Example with N1 = 2, N2 = 2: (1,2), (1,3), (1,4), (2,3),
            ' (2,4), (3,4), exactly C(4,2) = 6 splits. After the last one iP falls to 0 and the
            ' While ends.
            While iP > 0
                indexP(iP) += 1
                If indexP(iP) > (iN2 + iP) Then
                    iP -= 1
                Else
                    For iK = (iP + 1) To iN1
                        indexP(iK) = indexP(iK - 1) + 1
                    Next
                    iP = iN1
                    Exit While
                End If
            End While
        Next

        'this is now a sum of all p means P-Mean > FP-Mean
        dExP = iSuccess / iTotal
        ' The / operator gives a Double, so dExP is the fraction of all iTotal splits counted as
        ' successes. For one tail, the printed direction comes from comparing dQuartile(1, 2) with
        ' dQuartile(2, 2), the same comparison isSuccess uses to decide success.
        If iWhichOpt = 1 Then
            If dQuartile(1, 2) < dQuartile(2, 2) Then
                sReject &= "    P(<=FP) = " & iSuccess & " / " _
                    & iTotal & " = " & writeDD(dExP)
            Else 'median1 > median2
                sReject &= "    P(>=FP) = " & iSuccess & " / " _
                    & iTotal & " = " & writeDD(dExP)
            End If
        Else 'two tailed
            sReject &= "    P(>=|FP|) = " & iSuccess & " / " _
                  & iTotal & " = " & writeDD(dExP)
        End If
        sReject &= "    (with Exact Permutation)" & vbCrLf
        sReject &= vbCrLf
        ' sayRejectOrNot adds the reject/fail wording for this exact p-value.
        sReject &= sayRejectOrNot(dExP)
        sDocu &= sReject
    End Sub

    Public Function isSmallCombination(ByVal N1 As Integer, ByVal N2 As Integer, ByVal iLimit As Integer) As Boolean
        Dim N, i As Integer
        Dim dCom As Double
        N = N1 + N2
        dCom = 1
        'this is to prevent temporary overflow, then we are not comparing one to one but comparing all to all
        If N1 > 9 And N2 > 9 Then Return False

        ' Builds C(N, N1) as the product of (N - i + 1) / i for i = N1 down to 1, kept in Double.
        ' Example with N1 = 2, N2 = 2: i = 2 gives 3/2 = 1.5, then i = 1 gives 1.5 * 4 = 6. When
        ' both sizes exceed 9, the function has already returned False without computing.
        For i = N1 To 1 Step -1
            dCom *= (N - i + 1)
            dCom /= i
        Next
        ' A count equal to iLimit still counts as small.
        If dCom > iLimit Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function findCombination(ByVal N As Integer, ByVal R As Integer) As Integer
        Dim dCom As Double
        Dim i As Integer

        dCom = 1
        For i = R To 1 Step -1
            dCom *= (N - i + 1)
            dCom /= i
        Next
        ' Uses the same product loop as isSmallCombination. CInt rounds to the nearest integer,
        ' which absorbs small Double error, and throws OverflowException for a count beyond the
        ' Integer range.
        Return CInt(dCom)
    End Function

    ''' <summary>
    ''' Given kIndex, the sorted positions that belong to group 1, it recomputes the statistic for
    ''' that split and returns 1 if it is at least as extreme as the observed Me.dTS, else 0. It
    ''' writes its placements, sums, means, dV1 and dV2 into the class fields, replacing the
    ''' observed values. Its local dTS hides the field, so Me.dTS keeps the observed statistic.
    ''' </summary>
    Public Function isSuccess(ByVal kIndex As Object) As Integer 'this will not accept sorted index
        'need to sort two groups first, then combine them before comparing
        Dim i, j, N1, N2, [iN] As Integer
        Dim dTop, dBottom As Double
        Dim dTS As Double 'temporary temp
        Dim dData(), dP(), dQ() As Double
        Dim bUsed() As Boolean
        Dim iPt, iQt As Integer

        N1 = iElement(1)
        N2 = iElement(2)
        [iN] = N1 + N2
        ReDim dData([iN]), dP(N1), dQ(N2)

        'combine the two samples into dData(index)
        For i = 1 To N1
            ' The module name is needed because the local dData hides modPublicVar.dData.
            dData(i) = modPublicVar.dData(1, i)
        Next
        For i = 1 To N2
            dData(N1 + i) = modPublicVar.dData(2, i)
        Next

        'sort dData  (two index for rearrange loop)
        For i = 1 To ([iN] - 1)
            For j = (i + 1) To [iN]
                If dData(i) > dData(j) Then
                    dTS = dData(i)
                    dData(i) = dData(j)
                    dData(j) = dTS
                End If
            Next
        Next

        'now rearrange the data with index
        iPt = 1
        iQt = 1
        ReDim bUsed([iN])
        For i = 1 To [iN]
            bUsed(i) = False
        Next
        ' Group 1 takes the values at the positions listed in kIndex, and bUsed marks them. The
        ' next loop then hands the unmarked positions, in ascending order, to group 2. Example
        ' with N = 4 and kIndex = (1, 3): group 1 gets the 1st and 3rd sorted values, group 2 gets
        ' the 2nd and 4th.
        For i = 1 To N1 'to get rid of the sort index
            For j = 1 To [iN]
                If bUsed(j) = False And kIndex(i) = j Then
                    dP(i) = dData(j)
                    bUsed(j) = True
                    Exit For
                End If
            Next
        Next
        For i = 1 To N2 'to find out who are still here
            For j = 1 To [iN]
                If bUsed(j) = False Then
                    dQ(i) = dData(j)
                    bUsed(j) = True
                    Exit For
                End If
            Next
        Next

        For i = 1 To N1
            dPlacement(i) = 0
        Next
        For j = 1 To N2
            dQlacement(j) = 0
        Next

        ' From here the steps repeat findPlacement, findPlacementSumMean, findVariationSquare and
        ' findTestStatistic on dP and dQ. They write into arrays sized by initializeValues, so
        ' this function must run after it.
        For i = 1 To iN1
            For j = 1 To iN2
                If dP(i) > dQ(j) Then
                    dPlacement(i) += 1
                ElseIf dP(i) < dQ(j) Then
                    dQlacement(j) += 1
                Else
                    dPlacement(i) += 0.5
                    dQlacement(j) += 0.5
                End If
            Next
        Next

        dPlacementSum = 0
        For i = 1 To iN1
            dPlacementSum += dPlacement(i)
        Next
        dPlacementMean = dPlacementSum / iN1

        dQlacementSum = 0
        For i = 1 To iN2
            dQlacementSum += dQlacement(i)
        Next
        dQlacementMean = dQlacementSum / iN2

        dV1 = 0
        For i = 1 To iN1
            dPVarSq(i) = (dPlacement(i) - dPlacementMean) ^ 2
            dV1 += dPVarSq(i)
        Next

        dV2 = 0
        For i = 1 To iN2
            dQVarSq(i) = (dQlacement(i) - dQlacementMean) ^ 2
            dV2 += dQVarSq(i)
        Next

        dTop = iN1 * dPlacementMean - iN2 * dQlacementMean
        dBottom = 2 * (dV1 + dV2 + dPlacementMean * dQlacementMean) ^ 0.5
        dTS = dTop / dBottom
        ' A one-tailed success is a permuted statistic no larger than the observed one when
        ' dQuartile(1, 2) < dQuartile(2, 2), and no smaller otherwise. A two-tailed success is one
        ' at least as large in absolute value. Equality counts as a success.
        If iWhichOpt = 1 Then
            If dQuartile(1, 2) < dQuartile(2, 2) Then
                If dTS <= Me.dTS Then Return 1
            Else
                If dTS >= Me.dTS Then Return 1
            End If
        Else 'two tailed
            If Math.Abs(dTS) >= Math.Abs(Me.dTS) Then Return 1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' The parameter dP hides the table field of the same name. Rejection requires dP strictly
    ''' below sSigLevel. A one-tailed conclusion is worded from the same median comparison that
    ''' doPermutation uses.
    ''' </summary>
    Public Function sayRejectOrNot(ByVal dP As Double) As String
        Dim sReject As String = ""
        Dim dSigLevel1 As Double

        dSigLevel1 = Me.sSigLevel
        If dP < dSigLevel1 Then
            sReject &= "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            If iWhichOpt = 1 Then
                If dQuartile(1, 2) < dQuartile(2, 2) Then
                    sReject &= "    Median 1 is less than median 2." & vbCrLf
                Else
                    sReject &= "    Median 1 is greater than median 2." & vbCrLf
                End If
            Else
                sReject &= "    Median 1 is not equal to median 2." & vbCrLf
            End If
        Else
            sReject &= "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sReject &= "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sReject &= vbCrLf
        sReject &= vbCrLf

        Return sReject
    End Function
#End Region

#Region "read Table"
    Private Sub readExactP()
        'ref: Nonparametric Statistical Methods / by Hollander 1999 / pg. 226
        'U value up to 4th decimal
        Dim i, j, k As Integer
        ' The first two dimensions cover 0 to 12 and the third 0 to 4. Only k = 1 to 4 and pairs
        ' with first index >= second index >= 3 receive values, which matches lookups by (iBigger,
        ' iSmaller) and the size guard in OK_Button_Click.
        ReDim dU(12, 12, 4), dP(12, 12, 4)

        For i = 1 To 12
            For j = 1 To 12
                For k = 1 To 4
                    dU(i, j, k) = 0
                    dP(i, j, k) = 0
                Next
            Next
        Next

        ' Within each (bigger, smaller) pair the four dU cut-offs rise with k, which showPRange
        ' and showExactP rely on when they test the levels in order.
        dU(3, 3, 1) = 2.347
        dP(3, 3, 1) = 0.1
        dU(3, 3, 2) = 10
        dP(3, 3, 2) = 0.05
        dU(3, 3, 3) = 20
        dP(3, 3, 3) = 0.05
        dU(3, 3, 4) = 30
        dP(3, 3, 4) = 0.05
        dU(4, 3, 1) = 1.732
        dP(4, 3, 1) = 0.114
        dU(4, 3, 2) = 3.273
        dP(4, 3, 2) = 0.057
        dU(4, 3, 3) = 10
        dP(4, 3, 3) = 0.029
        dU(4, 3, 4) = 20
        dP(4, 3, 4) = 0.029
        dU(5, 3, 1) = 1.632
        dP(5, 3, 1) = 0.089
        dU(5, 3, 2) = 2.324
        dP(5, 3, 2) = 0.071
        dU(5, 3, 3) = 4.195
        dP(5, 3, 3) = 0.036
        dU(5, 3, 4) = 10
        dP(5, 3, 4) = 0.018
        dU(6, 3, 1) = 1.897
        dP(6, 3, 1) = 0.083
        dU(6, 3, 2) = 2.912
        dP(6, 3, 2) = 0.048
        dU(6, 3, 3) = 5.116
        dP(6, 3, 3) = 0.024
        dU(6, 3, 4) = 10
        dP(6, 3, 4) = 0.012
        dU(7, 3, 1) = 1.644
        dP(7, 3, 1) = 0.092
        dU(7, 3, 2) = 2.605
        dP(7, 3, 2) = 0.042
        dU(7, 3, 3) = 6.037
        dP(7, 3, 3) = 0.017
        dU(7, 3, 4) = 10
        dP(7, 3, 4) = 0.008
        dU(8, 3, 1) = 1.5
        dP(8, 3, 1) = 0.097
        dU(8, 3, 2) = 2.777
        dP(8, 3, 2) = 0.042
        dU(8, 3, 3) = 4.082
        dP(8, 3, 3) = 0.024
        dU(8, 3, 4) = 6.957
        dP(8, 3, 4) = 0.012
        dU(9, 3, 1) = 1.575
        dP(9, 3, 1) = 0.1
        dU(9, 3, 2) = 2.353
        dP(9, 3, 2) = 0.05
        dU(9, 3, 3) = 3.566
        dP(9, 3, 3) = 0.023
        dU(9, 3, 4) = 7.876
        dP(9, 3, 4) = 0.009
        dU(10, 3, 1) = 1.611
        dP(10, 3, 1) = 0.101
        dU(10, 3, 2) = 2.553
        dP(10, 3, 2) = 0.049
        dU(10, 3, 3) = 3.651
        dP(10, 3, 3) = 0.025
        dU(10, 3, 4) = 8.795
        dP(10, 3, 4) = 0.007
        dU(11, 3, 1) = 1.638
        dP(11, 3, 1) = 0.099
        dU(11, 3, 2) = 2.369
        dP(11, 3, 2) = 0.055
        dU(11, 3, 3) = 3.503
        dP(11, 3, 3) = 0.028
        dU(11, 3, 4) = 5.831
        dP(11, 3, 4) = 0.011
        dU(12, 3, 1) = 1.616
        dP(12, 3, 1) = 0.101
        dU(12, 3, 2) = 2.449
        dP(12, 3, 2) = 0.048
        dU(12, 3, 3) = 3.406
        dP(12, 3, 3) = 0.024
        dU(12, 3, 4) = 5
        dP(12, 3, 4) = 0.011
        dU(4, 4, 1) = 1.586
        dP(4, 4, 1) = 0.1
        dU(4, 4, 2) = 2.502
        dP(4, 4, 2) = 0.057
        dU(4, 4, 3) = 4.483
        dP(4, 4, 3) = 0.029
        dU(4, 4, 4) = 10
        dP(4, 4, 4) = 0.014
        dU(5, 4, 1) = 1.5
        dP(5, 4, 1) = 0.095
        dU(5, 4, 2) = 2.16
        dP(5, 4, 2) = 0.056
        dU(5, 4, 3) = 3.265
        dP(5, 4, 3) = 0.032
        dU(5, 4, 4) = 10
        dP(5, 4, 4) = 0.008
        dU(6, 4, 1) = 1.434
        dP(6, 4, 1) = 0.091
        dU(6, 4, 2) = 2.247
        dP(6, 4, 2) = 0.048
        dU(6, 4, 3) = 3.021
        dP(6, 4, 3) = 0.024
        dU(6, 4, 4) = 6.899
        dP(6, 4, 4) = 0.01
        dU(7, 4, 1) = 1.428
        dP(7, 4, 1) = 0.1
        dU(7, 4, 2) = 2.104
        dP(7, 4, 2) = 0.052
        dU(7, 4, 3) = 3.295
        dP(7, 4, 3) = 0.021
        dU(7, 4, 4) = 4.786
        dP(7, 4, 4) = 0.012
        dU(8, 4, 1) = 1.371
        dP(8, 4, 1) = 0.101
        dU(8, 4, 2) = 2.162
        dP(8, 4, 2) = 0.051
        dU(8, 4, 3) = 2.868
        dP(8, 4, 3) = 0.024
        dU(8, 4, 4) = 4.252
        dP(8, 4, 4) = 0.01
        dU(9, 4, 1) = 1.434
        dP(9, 4, 1) = 0.094
        dU(9, 4, 2) = 2.057
        dP(9, 4, 2) = 0.05
        dU(9, 4, 3) = 2.683
        dP(9, 4, 3) = 0.025
        dU(9, 4, 4) = 4.423
        dP(9, 4, 4) = 0.01
        dU(10, 4, 1) = 1.466
        dP(10, 4, 1) = 0.099
        dU(10, 4, 2) = 2
        dP(10, 4, 2) = 0.05
        dU(10, 4, 3) = 2.951
        dP(10, 4, 3) = 0.025
        dU(10, 4, 4) = 4.276
        dP(10, 4, 4) = 0.01
        dU(11, 4, 1) = 1.448
        dP(11, 4, 1) = 0.1
        dU(11, 4, 2) = 2.067
        dP(11, 4, 2) = 0.049
        dU(11, 4, 3) = 2.776
        dP(11, 4, 3) = 0.026
        dU(11, 4, 4) = 4.017
        dP(11, 4, 4) = 0.011
        dU(12, 4, 1) = 1.455
        dP(12, 4, 1) = 0.1
        dU(12, 4, 2) = 2.096
        dP(12, 4, 2) = 0.049
        dU(12, 4, 3) = 2.847
        dP(12, 4, 3) = 0.024
        dU(12, 4, 4) = 3.904
        dP(12, 4, 4) = 0.01
        dU(5, 5, 1) = 1.447
        dP(5, 5, 1) = 0.103
        dU(5, 5, 2) = 2.063
        dP(5, 5, 2) = 0.048
        dU(5, 5, 3) = 2.859
        dP(5, 5, 3) = 0.028
        dU(5, 5, 4) = 7.187
        dP(5, 5, 4) = 0.008
        dU(6, 5, 1) = 1.362
        dP(6, 5, 1) = 0.102
        dU(6, 5, 2) = 1.936
        dP(6, 5, 2) = 0.056
        dU(6, 5, 3) = 2.622
        dP(6, 5, 3) = 0.026
        dU(6, 5, 4) = 3.913
        dP(6, 5, 4) = 0.011
        dU(7, 5, 1) = 1.308
        dP(7, 5, 1) = 0.1
        dU(7, 5, 2) = 1.954
        dP(7, 5, 2) = 0.051
        dU(7, 5, 3) = 2.465
        dP(7, 5, 3) = 0.025
        dU(7, 5, 4) = 4.246
        dP(7, 5, 4) = 0.009
        dU(8, 5, 1) = 1.378
        dP(8, 5, 1) = 0.099
        dU(8, 5, 2) = 1.919
        dP(8, 5, 2) = 0.048
        dU(8, 5, 3) = 2.556
        dP(8, 5, 3) = 0.025
        dU(8, 5, 4) = 3.73
        dP(8, 5, 4) = 0.009
        dU(9, 5, 1) = 1.361
        dP(9, 5, 1) = 0.099
        dU(9, 5, 2) = 1.893
        dP(9, 5, 2) = 0.05
        dU(9, 5, 3) = 2.536
        dP(9, 5, 3) = 0.025
        dU(9, 5, 4) = 3.388
        dP(9, 5, 4) = 0.01
        dU(10, 5, 1) = 1.361
        dP(10, 5, 1) = 0.098
        dU(10, 5, 2) = 1.9
        dP(10, 5, 2) = 0.049
        dU(10, 5, 3) = 2.496
        dP(10, 5, 3) = 0.025
        dU(10, 5, 4) = 3.443
        dP(10, 5, 4) = 0.011
        dU(11, 5, 1) = 1.34
        dP(11, 5, 1) = 0.1
        dU(11, 5, 2) = 1.891
        dP(11, 5, 2) = 0.051
        dU(11, 5, 3) = 2.497
        dP(11, 5, 3) = 0.025
        dU(11, 5, 4) = 3.435
        dP(11, 5, 4) = 0.011
        dU(12, 5, 1) = 1.369
        dP(12, 5, 1) = 0.1
        dU(12, 5, 2) = 1.923
        dP(12, 5, 2) = 0.049
        dU(12, 5, 3) = 2.479
        dP(12, 5, 3) = 0.025
        dU(12, 5, 4) = 3.444
        dP(12, 5, 4) = 0.01
        dU(6, 6, 1) = 1.335
        dP(6, 6, 1) = 0.104
        dU(6, 6, 2) = 1.86
        dP(6, 6, 2) = 0.051
        dU(6, 6, 3) = 2.502
        dP(6, 6, 3) = 0.028
        dU(6, 6, 4) = 3.712
        dP(6, 6, 4) = 0.011
        dU(7, 6, 1) = 1.326
        dP(7, 6, 1) = 0.1
        dU(7, 6, 2) = 1.816
        dP(7, 6, 2) = 0.05
        dU(7, 6, 3) = 2.5
        dP(7, 6, 3) = 0.024
        dU(7, 6, 4) = 3.519
        dP(7, 6, 4) = 0.01
        dU(8, 6, 1) = 1.327
        dP(8, 6, 1) = 0.1
        dU(8, 6, 2) = 1.796
        dP(8, 6, 2) = 0.05
        dU(8, 6, 3) = 2.443
        dP(8, 6, 3) = 0.025
        dU(8, 6, 4) = 3.23
        dP(8, 6, 4) = 0.011
        dU(9, 6, 1) = 1.338
        dP(9, 6, 1) = 0.099
        dU(9, 6, 2) = 1.845
        dP(9, 6, 2) = 0.05
        dU(9, 6, 3) = 2.349
        dP(9, 6, 3) = 0.024
        dU(9, 6, 4) = 3.224
        dP(9, 6, 4) = 0.01
        dU(10, 6, 1) = 1.339
        dP(10, 6, 1) = 0.1
        dU(10, 6, 2) = 1.829
        dP(10, 6, 2) = 0.05
        dU(10, 6, 3) = 2.339
        dP(10, 6, 3) = 0.025
        dU(10, 6, 4) = 3.164
        dP(10, 6, 4) = 0.01
        dU(11, 6, 1) = 1.32
        dP(11, 6, 1) = 0.1
        dU(11, 6, 2) = 1.833
        dP(11, 6, 2) = 0.05
        dU(11, 6, 3) = 2.337
        dP(11, 6, 3) = 0.025
        dU(11, 6, 4) = 3.161
        dP(11, 6, 4) = 0.01
        dU(12, 6, 1) = 1.33
        dP(12, 6, 1) = 0.101
        dU(12, 6, 2) = 1.835
        dP(12, 6, 2) = 0.05
        dU(12, 6, 3) = 2.349
        dP(12, 6, 3) = 0.026
        dU(12, 6, 4) = 3.151
        dP(12, 6, 4) = 0.01
        dU(7, 7, 1) = 1.333
        dP(7, 7, 1) = 0.099
        dU(7, 7, 2) = 1.804
        dP(7, 7, 2) = 0.05
        dU(7, 7, 3) = 2.331
        dP(7, 7, 3) = 0.025
        dU(7, 7, 4) = 3.195
        dP(7, 7, 4) = 0.01
        dU(8, 7, 1) = 1.31
        dP(8, 7, 1) = 0.1
        dU(8, 7, 2) = 1.807
        dP(8, 7, 2) = 0.05
        dU(8, 7, 3) = 2.263
        dP(8, 7, 3) = 0.025
        dU(8, 7, 4) = 3.088
        dP(8, 7, 4) = 0.01
        dU(9, 7, 1) = 1.32
        dP(9, 7, 1) = 0.1
        dU(9, 7, 2) = 1.79
        dP(9, 7, 2) = 0.051
        dU(9, 7, 3) = 2.287
        dP(9, 7, 3) = 0.025
        dU(9, 7, 4) = 2.967
        dP(9, 7, 4) = 0.01
        dU(10, 7, 1) = 1.313
        dP(10, 7, 1) = 0.1
        dU(10, 7, 2) = 1.776
        dP(10, 7, 2) = 0.05
        dU(10, 7, 3) = 2.248
        dP(10, 7, 3) = 0.025
        dU(10, 7, 4) = 3.002
        dP(10, 7, 4) = 0.01
        dU(11, 7, 1) = 1.302
        dP(11, 7, 1) = 0.1
        dU(11, 7, 2) = 1.769
        dP(11, 7, 2) = 0.05
        dU(11, 7, 3) = 2.24
        dP(11, 7, 3) = 0.025
        dU(11, 7, 4) = 2.979
        dP(11, 7, 4) = 0.01
        dU(12, 7, 1) = 1.318
        dP(12, 7, 1) = 0.101
        dU(12, 7, 2) = 1.787
        dP(12, 7, 2) = 0.05
        dU(12, 7, 3) = 2.239
        dP(12, 7, 3) = 0.025
        dU(12, 7, 4) = 2.929
        dP(12, 7, 4) = 0.01
        dU(8, 8, 1) = 1.295
        dP(8, 8, 1) = 0.101
        dU(8, 8, 2) = 1.766
        dP(8, 8, 2) = 0.05
        dU(8, 8, 3) = 2.251
        dP(8, 8, 3) = 0.026
        dU(8, 8, 4) = 2.954
        dP(8, 8, 4) = 0.01
        dU(9, 8, 1) = 1.283
        dP(9, 8, 1) = 0.1
        dU(9, 8, 2) = 1.765
        dP(9, 8, 2) = 0.051
        dU(9, 8, 3) = 2.236
        dP(9, 8, 3) = 0.026
        dU(9, 8, 4) = 2.925
        dP(9, 8, 4) = 0.01
        dU(10, 8, 1) = 1.284
        dP(10, 8, 1) = 0.1
        dU(10, 8, 2) = 1.756
        dP(10, 8, 2) = 0.05
        dU(10, 8, 3) = 2.209
        dP(10, 8, 3) = 0.025
        dU(10, 8, 4) = 2.88
        dP(10, 8, 4) = 0.01
        dU(11, 8, 1) = 1.29
        dP(11, 8, 1) = 0.1
        dU(11, 8, 2) = 1.746
        dP(11, 8, 2) = 0.05
        dU(11, 8, 3) = 2.205
        dP(11, 8, 3) = 0.025
        dU(11, 8, 4) = 2.856
        dP(11, 8, 4) = 0.01
        dU(12, 8, 1) = 1.293
        dP(12, 8, 1) = 0.1
        dU(12, 8, 2) = 1.759
        dP(12, 8, 2) = 0.05
        dU(12, 8, 3) = 2.198
        dP(12, 8, 3) = 0.025
        dU(12, 8, 4) = 2.845
        dP(12, 8, 4) = 0.01
        dU(9, 9, 1) = 1.294
        dP(9, 9, 1) = 0.101
        dU(9, 9, 2) = 1.744
        dP(9, 9, 2) = 0.05
        dU(9, 9, 3) = 2.206
        dP(9, 9, 3) = 0.025
        dU(9, 9, 4) = 2.857
        dP(9, 9, 4) = 0.01
        dU(10, 9, 1) = 1.304
        dP(10, 9, 1) = 0.099
        dU(10, 9, 2) = 1.742
        dP(10, 9, 2) = 0.05
        dU(10, 9, 3) = 2.181
        dP(10, 9, 3) = 0.025
        dU(10, 9, 4) = 2.802
        dP(10, 9, 4) = 0.01
        dU(11, 9, 1) = 1.288
        dP(11, 9, 1) = 0.1
        dU(11, 9, 2) = 1.744
        dP(11, 9, 2) = 0.05
        dU(11, 9, 3) = 2.172
        dP(11, 9, 3) = 0.025
        dU(11, 9, 4) = 2.798
        dP(11, 9, 4) = 0.01
        dU(12, 9, 1) = 1.299
        dP(12, 9, 1) = 0.1
        dU(12, 9, 2) = 1.737
        dP(12, 9, 2) = 0.05
        dU(12, 9, 3) = 2.172
        dP(12, 9, 3) = 0.025
        dU(12, 9, 4) = 2.77
        dP(12, 9, 4) = 0.01
        dU(10, 10, 1) = 1.295
        dP(10, 10, 1) = 0.1
        dU(10, 10, 2) = 1.723
        dP(10, 10, 2) = 0.05
        dU(10, 10, 3) = 2.161
        dP(10, 10, 3) = 0.025
        dU(10, 10, 4) = 2.77
        dP(10, 10, 4) = 0.01
        dU(11, 10, 1) = 1.284
        dP(11, 10, 1) = 0.1
        dU(11, 10, 2) = 1.726
        dP(11, 10, 2) = 0.05
        dU(11, 10, 3) = 2.152
        dP(11, 10, 3) = 0.025
        dU(11, 10, 4) = 2.733
        dP(11, 10, 4) = 0.01
        dU(12, 10, 1) = 1.284
        dP(12, 10, 1) = 0.1
        dU(12, 10, 2) = 1.72
        dP(12, 10, 2) = 0.05
        dU(12, 10, 3) = 2.144
        dP(12, 10, 3) = 0.025
        dU(12, 10, 4) = 2.718
        dP(12, 10, 4) = 0.01
        dU(11, 11, 1) = 1.289
        dP(11, 11, 1) = 0.1
        dU(11, 11, 2) = 1.716
        dP(11, 11, 2) = 0.05
        dU(11, 11, 3) = 2.138
        dP(11, 11, 3) = 0.025
        dU(11, 11, 4) = 2.705
        dP(11, 11, 4) = 0.01
        dU(12, 11, 1) = 1.29
        dP(12, 11, 1) = 0.1
        dU(12, 11, 2) = 1.708
        dP(12, 11, 2) = 0.05
        dU(12, 11, 3) = 2.127
        dP(12, 11, 3) = 0.025
        dU(12, 11, 4) = 2.683
        dP(12, 11, 4) = 0.01
        dU(12, 12, 1) = 1.283
        dP(12, 12, 1) = 0.1
        dU(12, 12, 2) = 1.708
        dP(12, 12, 2) = 0.05
        dU(12, 12, 3) = 2.117
        dP(12, 12, 3) = 0.025
        dU(12, 12, 4) = 2.661
        dP(12, 12, 4) = 0.01
    End Sub
#End Region

    Private Sub showPRange()
        Dim d1, d2, d3, dU As Double
        Dim sC As String = ""

        ' The local dU hides the table field, so lookups go through Me.dU and Me.dP. The branches
        ' find the first cut-off above |dTS| and print the range between the probabilities of the
        ' neighbouring levels, doubled when two-tailed. Example with sizes 6 and 6 and |dTS| =
        ' 2.0: it is not below 1.335 or 1.86 but is below 2.502, so one tail prints 0.028 < P <=
        ' 0.051 and two tails print 0.056 < P <= 0.102.
        dU = Math.Abs(dTS)
        d2 = sSigLevel
        If dU < Me.dU(iBigger, iSmaller, 1) Then
            d1 = Me.dP(iBigger, iSmaller, 1)
            d3 = d1
            If iWhichOpt = 2 Then
                d1 *= 2
                d3 *= 2
            End If
            sC &= "    P > " & d1
        ElseIf dU < Me.dU(iBigger, iSmaller, 2) Then
            d1 = Me.dP(iBigger, iSmaller, 2)
            d3 = Me.dP(iBigger, iSmaller, 1)
            If iWhichOpt = 2 Then
                d1 *= 2
                d3 *= 2
            End If
            sC &= "    " & d1 & " < P <= " & d3
        ElseIf dU < Me.dU(iBigger, iSmaller, 3) Then
            d1 = Me.dP(iBigger, iSmaller, 3)
            d3 = Me.dP(iBigger, iSmaller, 2)
            If iWhichOpt = 2 Then
                d1 *= 2
                d3 *= 2
            End If
            sC &= "    " & d1 & " < P <= " & d3
        ElseIf dU < Me.dU(iBigger, iSmaller, 4) Then
            d1 = Me.dP(iBigger, iSmaller, 4)
            d3 = Me.dP(iBigger, iSmaller, 3)
            If iWhichOpt = 2 Then
                d1 *= 2
                d3 *= 2
            End If
            sC &= "    " & d1 & " < P <= " & d3
        Else 'three dots up
            ' At or beyond the last cut-off only an upper bound, the level-4 probability, is
            ' printed.
            d3 = Me.dP(iBigger, iSmaller, 4)
            If iWhichOpt = 2 Then
                d3 *= 2
            End If
            sC &= "    P <= " & d3
        End If

        sC &= "   (with Fligner-Policello Table, 1981)" & vbCrLf
        sC &= vbCrLf
        ' The decision uses the upper bound d3. In the example, 0.051 is not below 0.05, so it
        ' fails to reject at 5%.
        If d3 < d2 Then
            sC &= "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            If iWhichOpt = 2 Then
                sC &= "    Median 1 is not equal to median 2." & vbCrLf
            ElseIf dTS > 0 Then
                sC &= "    Median 1 is greater than median 2." & vbCrLf
            Else
                sC &= "    Median 1 is less than median 2." & vbCrLf
            End If
        Else
            sC &= "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sC &= "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sC &= vbCrLf
        sC &= vbCrLf

        sDocu &= sC
    End Sub

    Private Sub showExactP()
        'NOTE: Use only when N1 < 13 and N2 < 13
        'Hollander and Wolfe, page 227

        Dim d1, dU As Double
        Dim iCase As Integer

        dU = Math.Abs(dTS)
        ' iCase 2 means interpolated. iCase 1 means |dTS| lies beyond the last cut-off, so only
        ' the level-4 probability is given as an upper bound. iCase 3 means |dTS| is at or below
        ' the first cut-off, so only the level-1 probability is given as a lower bound.
        iCase = 2

        If dU > Me.dU(iBigger, iSmaller, 4) Then
            iCase = 1
            d1 = Me.dP(iBigger, iSmaller, 4)
        ElseIf dU > Me.dU(iBigger, iSmaller, 3) Then
            d1 = dU - Me.dU(iBigger, iSmaller, 3)
            d1 *= Me.dP(iBigger, iSmaller, 4) - Me.dP(iBigger, iSmaller, 3)
            d1 /= Me.dU(iBigger, iSmaller, 4) - Me.dU(iBigger, iSmaller, 3)
            d1 += Me.dP(iBigger, iSmaller, 3)
        ElseIf dU > Me.dU(iBigger, iSmaller, 2) Then
            ' Between two cut-offs the p-value is interpolated linearly between their
            ' probabilities. Example with sizes 6 and 6 and |dTS| = 2.0, between 1.86 and 2.502:
            ' 0.051 + (2.0 - 1.86) * (0.028 - 0.051) / (2.502 - 1.86) ≈ 0.046.
            d1 = dU - Me.dU(iBigger, iSmaller, 2)
            d1 *= Me.dP(iBigger, iSmaller, 3) - Me.dP(iBigger, iSmaller, 2)
            d1 /= Me.dU(iBigger, iSmaller, 3) - Me.dU(iBigger, iSmaller, 2)
            d1 += Me.dP(iBigger, iSmaller, 2)
        ElseIf dU > Me.dU(iBigger, iSmaller, 1) Then
            d1 = dU - Me.dU(iBigger, iSmaller, 1)
            d1 *= Me.dP(iBigger, iSmaller, 2) - Me.dP(iBigger, iSmaller, 1)
            d1 /= Me.dU(iBigger, iSmaller, 2) - Me.dU(iBigger, iSmaller, 1)
            d1 += Me.dP(iBigger, iSmaller, 1)
        Else
            iCase = 3
            d1 = Me.dP(iBigger, iSmaller, 1)
        End If

        If iCase = 1 Then
            If iWhichOpt = 1 Then
                If dTS > 0 Then
                    sDocu &= "  P(>FP) < " & writeDD(d1)
                Else
                    sDocu &= "  P(<FP) < " & writeDD(d1)
                End If
            Else 'two tailed
                ' The two-tailed figure is doubled and printed with the P(<FP) label whichever
                ' group is larger.
                d1 *= 2
                sDocu &= "  P(<FP) < " & writeDD(d1)
            End If
        ElseIf iCase = 3 Then
            If iWhichOpt = 1 Then
                If dTS > 0 Then
                    sDocu &= "  P(>FP) > " & writeDD(d1)
                Else
                    sDocu &= "  P(<FP) > " & writeDD(d1)
                End If
            Else 'two tailed
                d1 *= 2
                sDocu &= "  P(<FP) > " & writeDD(d1)
            End If
        Else
            If iWhichOpt = 1 Then
                If dTS > 0 Then
                    sDocu &= "  P(>FP) = " & writeDD(d1)
                Else
                    sDocu &= "  P(<FP) = " & writeDD(d1)
                End If
            Else 'two tailed
                d1 *= 2
                sDocu &= "  P(<FP) = " & writeDD(d1)
            End If
        End If

        If iCase = 2 Then
            sDocu &= "   with Fligner-Policello Table (1981) and linear approximation" & vbCrLf
        Else
            sDocu &= "   with Fligner-Policello Table (1981)" & vbCrLf
        End If
        sDocu &= vbCrLf
        ' In case 3 the result is always fail to reject, and the printed level is the table
        ' probability d1 rather than sSigLevel.
        If iCase < 3 Then
            If d1 < sSigLevel Then
                sDocu &= "  Reject the null hypothesis at significance level " & sSigLevel & "." & vbCrLf
                If iWhichOpt = 1 Then
                    If dTS > 0 Then
                        sDocu &= "  Median 1 is greater than median 2." & vbCrLf
                    Else
                        sDocu &= "  Median 1 is less than median 2." & vbCrLf
                    End If
                Else
                    sDocu &= "  Median 1 and Median 2 are different." & vbCrLf
                End If
            Else
                sDocu &= "  Fail to reject the null hypothesis at significance level " & sSigLevel & "." & vbCrLf
                sDocu &= "  There is not enough evidence to support the alternative hypothesis." & vbCrLf
            End If
        Else
            sDocu &= "  Fail to reject the null hypothesis at significance level " & d1 & "." & vbCrLf
            sDocu &= "  There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If

        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    Private Sub showPValueWithZ()
        If Me.iWhichOpt = 2 Then
            sDocu &= "    P(>|z|) = "
        ElseIf Me.dTS > 0 Then
            sDocu &= "    P(> Z) = "
        Else
            sDocu &= "    P(< Z) = "
        End If
        ' dProbZ is already doubled for two tails by findPValueFromZ, so it is printed as is.
        sDocu &= writeDD(Me.dProbZ)
        sDocu &= "    (with Normal Approximation)" & vbCrLf
        ' The sample-size note is appended unless both sizes exceed 12.
        If iN1 > 12 And iN2 > 12 Then
        Else
            sDocu &= "      Larger sample sizes (>12) is recommended for better normal approximation." & vbCrLf
        End If
        sDocu &= vbCrLf
    End Sub

    Private Sub sayCommentsWithZ()
        Dim sC As String = ""

        ' A p-value exactly equal to the level counts as rejection here, whereas sayRejectOrNot
        ' and showPRange require strictly below.
        If Me.dProbZ > Me.sSigLevel Then
            sC &= "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sC &= "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        Else
            sC &= "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            If Me.iWhichOpt = 2 Then
                sC &= "    Median 1 is not equal to median 2." & vbCrLf
            ElseIf Me.dTS > 0 Then
                sC &= "    Median 1 is greater than median 2." & vbCrLf
            Else
                sC &= "    Median 1 is less than median 2." & vbCrLf
            End If
        End If
        sC &= vbCrLf
        sC &= vbCrLf
        sDocu &= sC
    End Sub

    Private Sub showPValueWithT()
        'NOTE: only used for showing t value, that is not correct
        If Me.iWhichOpt = 2 Then
            ' Same layout as showPValueWithZ, but it prints dProbT, the t-curve area with N1 + N2
            ' - 2 degrees of freedom.
            sDocu &= "    P(>|t|) = "
        ElseIf Me.dTS > 0 Then
            sDocu &= "    P(> t) = "
        Else
            sDocu &= "    P(< t) = "
        End If
        sDocu &= writeDD(dProbT)
        sDocu &= "    (with t-distribution)" & vbCrLf
        If iN1 > 12 And iN2 > 12 Then
        Else
            sDocu &= "      Larger sample sizes (>12) is recommended for better approximation." & vbCrLf
        End If
        sDocu &= vbCrLf
    End Sub

    Private Sub sayCommentsWithT()
        'NOTE: only used for showing t value, that is not correct
        Dim sC As String = ""

        ' Same decision rule and wording as sayCommentsWithZ, applied to dProbT.
        If Me.dProbT > Me.sSigLevel Then
            sC &= "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sC &= "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        Else
            sC &= "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            If Me.iWhichOpt = 2 Then
                sC &= "    Median 1 is not equal to median 2." & vbCrLf
            ElseIf Me.dTS > 0 Then
                sC &= "    Median 1 is greater than median 2." & vbCrLf
            Else
                sC &= "    Median 1 is less than median 2." & vbCrLf
            End If
        End If
        sC &= vbCrLf
        sC &= vbCrLf
        sDocu &= sC
    End Sub

End Class
