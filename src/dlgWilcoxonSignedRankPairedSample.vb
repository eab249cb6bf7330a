''' <summary>
''' Runs a Wilcoxon signed-rank test on paired data and appends a text report to sDocu.
''' OK_Button_Click drives a fixed pipeline: read the options, size and zero the arrays, take
''' differences X2 - X1, rank their absolute values with averaged ties, sum the signed ranks, then
''' compute two normal approximations. The shared fields carry each intermediate result from one
''' step to the next, so every step relies on the earlier ones having run in that order. The report
''' holds the rank table, the hypotheses, an exact permutation p-value (only when fewer than 16
''' differences are nonzero) or a note saying it was skipped, and then both approximations.
''' </summary>
Public Class dlgWilcoxonSignedRankPairedSample
    ''' <summary>
    ''' 1 = two-sided, 2 = Median 1 greater, 3 = Median 1 less; set by readWhichAlt.
    ''' </summary>
    Dim iWhichAlt As Integer
    Dim sSigLevel As Single
    ''' <summary>
    ''' Per-pair arrays, indexed 1 to iLess (slot 0 unused), sized and zeroed by fillZeros; dAbsD
    ''' keeps pair order while dADSort holds the same values sorted.
    ''' </summary>
    Dim dD() As Double, dAbsD() As Double, dR() As Double, dSR() As Double, iTie() As Integer
    Dim dADSort() As Double
    Dim dW As Double, dWA As Double, dV As Double
    Dim iNr As Integer, iNp As Integer, iNn As Integer
    Dim dSigma As Double, dZ As Double, dProb As Double
    ''' <summary>
    ''' Sums of positive ranks and of negative ranks (the latter stored as a magnitude); W = W+
    ''' minus W-.
    ''' </summary>
    Dim dWp As Double, dWn As Double
    Dim dW2 As Double, dSigma2 As Double, dZ2 As Double, dProb2 As Double
    Dim dPExact As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgWilcoxonSignedRankPairedSample_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MdiParent = frmMain
        Top = (frmMain.Height - Height) / 2
        Left = (frmMain.Width - Width) / 2

        ' showTable prints dQuartile(k, 2) on its "Med." row, so these labels show each sample's
        ' median before the test runs.
        lblMedian1.Text = dQuartile(1, 2)
        lblMedian2.Text = dQuartile(2, 2)

        With cboWhich
            .Items.Add("is not equal to")
            .Items.Add("is greater than")
            .Items.Add("is less than")
            .Text = "is not equal to"
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK

        ' The call order below matters: fillZeros sizes the arrays the later steps index, and
        ' findW, findZandP and the show routines each read fields set by the steps before them.
        activateOtherForms()
        readWhichAlt()
        readSigLevel()

        fillZeros()
        findDifference()
        findAbsDifference()
        sortAD()
        findHowManyTies()
        findRank()
        findW()
        findSigma()
        findZandP()

        showPlotsOfPairDifferences2()
        showTable()
        showTitle()
        ' The exact distribution is only evaluated for small effective samples; iNr counts nonzero
        ' differences, not pairs.
        If iNr < 16 Then
            doPermutation()
        Else
            sayExcuse()
        End If
        showFirstW()
        showSecondW()

        writeTheResults()

        Close()
        frmDocu.richText.Focus()
    End Sub

    ''' <summary>
    ''' Any text other than the two one-sided phrases, including text typed into the combo, falls
    ''' back to the two-sided case.
    ''' </summary>
    Sub readWhichAlt()
        If cboWhich.Text = "is greater than" Then
            iWhichAlt = 2
        ElseIf cboWhich.Text = "is less than" Then
            iWhichAlt = 3
        Else
            iWhichAlt = 1
        End If
    End Sub

    Sub readSigLevel()
        ' The combo text and 0.05 both go to changePercent2Decimal; the result is compared with
        ' each p-value in the reporting routines.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05!)
    End Sub

    ''' <summary>
    ''' ReDim already yields zeroed arrays, but the scalar resets matter: findW adds onto dW2, dWp
    ''' and dWn without clearing them, so running the dialog again would otherwise carry the old
    ''' sums forward.
    ''' </summary>
    Sub fillZeros()
        ReDim dD(iLess), dAbsD(iLess), dR(iLess), dSR(iLess), dAbsD(iLess)
        ReDim dADSort(iLess)
        ReDim iTie(iLess)

        Dim i As Integer
        For i = 1 To iLess
            dD(i) = 0
            dAbsD(i) = 0
            dR(i) = 0
            dSR(i) = 0
            dAbsD(i) = 0
            dADSort(i) = 0
            iTie(i) = 0
        Next i

        dPExact = 0
        dW = 0
        dWA = 0
        dW2 = 0
        dWp = 0
        dWn = 0
        dV = 0

        iNr = 0
        iNp = 0
        iNn = 0

    End Sub

    Sub findDifference()
        Dim i As Integer

        iNr = 0
        iNp = 0
        iNn = 0

        For i = 1 To iLess
            ' Zero differences are left out of iNr, iNp and iNn, so iNr is the effective sample
            ' size used by the SDs and the exact test. Rounding lets equal differences tie:
            ' 4.8 - 4.1 and 7.0 - 6.3 differ in the last bit.
            dD(i) = System.Math.Round(dData(2, i) - dData(1, i), 10)
            If dD(i) > 0.0# Then
                iNp = iNp + 1
                iNr = iNr + 1
            ElseIf dD(i) < 0.0# Then
                iNn = iNn + 1
                iNr = iNr + 1
            Else
                ' tied case
            End If
        Next i
    End Sub

    Sub findAbsDifference()
        Dim i As Integer

        For i = 1 To iLess
            dAbsD(i) = System.Math.Abs(dD(i))
        Next i
    End Sub

    ''' <summary>
    ''' Sorts a copy ascending with a pairwise exchange sort, leaving dAbsD in pair order for the
    ''' table and for the rank lookup in findRank.
    ''' </summary>
    Sub sortAD()
        Dim dKeep As Double = 0
        Dim i, j As Integer

        For i = 1 To iLess
            dADSort(i) = dAbsD(i)
        Next i

        For i = 1 To iLess - 1
            For j = i + 1 To iLess
                If dADSort(i) > dADSort(j) Then
                    dKeep = dADSort(i)
                    dADSort(i) = dADSort(j)
                    dADSort(j) = dKeep
                End If
            Next j
        Next i

    End Sub

    ''' <summary>
    ''' For each sorted position, stores the size of the run of equal values it belongs to. E.g.
    ''' sorted 0, 1, 2, 2, 3 gives 1, 1, 2, 2, 1.
    ''' </summary>
    Sub findHowManyTies()
        Dim dTemp(iLess + 1) As Double
        Dim iSame As Integer
        Dim i, j As Integer

        For i = 1 To iLess
            dTemp(i) = dADSort(i)
        Next i
        ' Sentinel one larger than the maximum, so the final run always meets an unequal neighbour
        ' and gets its counts written.
        dTemp(iLess + 1) = dADSort(iLess) + 1
        iSame = 0

        For i = 1 To iLess
            If dTemp(i) = dTemp(i + 1) Then
                iSame = iSame + 1
            Else
                ' Walks back over the whole run just closed (iSame + 1 positions) and gives each
                ' the run length.
                For j = i To i - iSame Step -1
                    iTie(j) = iSame + 1
                Next j
                iSame = 0
            End If
        Next i


    End Sub

    ''' <summary>
    ''' Ranks the sorted absolute differences, maps the ranks back to pair order, then attaches each
    ''' difference's sign.
    ''' </summary>
    Sub findRank()
        Dim i, j As Integer
        Dim dTemp(iLess) As Double, dRnk(iLess) As Double
        Dim iCount As Integer

        iCount = 0

        ' Zero differences get rank 0 and do not advance iCount, so the nonzero values are ranked
        ' from 1 upward.
        For i = 1 To iLess
            If dADSort(i) = 0 Then
                dTemp(i) = 0
            Else
                iCount = iCount + 1
                dTemp(i) = iCount
            End If
        Next i

        If dADSort(1) = 0 Then
            dRnk(1) = 0
        Else
            ' Average rank of a tie run = first position + (run length - 1)/2. With sorted 0, 1,
            ' 2, 2, 3 the ranks become 0, 1, 2.5, 2.5, 4.
            dRnk(1) = dTemp(1) + 0.5 * (iTie(1) - 1)
        End If

        For i = 2 To iLess
            If dADSort(i) = dADSort(i - 1) Then
                ' Later members of a tie run copy the first member's average, since their own
                ' dTemp would give a different value.
                dRnk(i) = dRnk(i - 1)
            Else
                dRnk(i) = dTemp(i) + 0.5 * (iTie(i) - 1)
            End If
        Next i

        For i = 1 To iLess
            For j = 1 To iLess
                ' The first matching sorted value is enough because every member of a tie group
                ' carries the same rank.
                If dAbsD(i) = dADSort(j) Then
                    dR(i) = dRnk(j)
                    Exit For
                End If
            Next j
        Next i

        For i = 1 To iLess
            If dD(i) > 0 Then
                dSR(i) = dR(i)
            Else
                ' Zero differences fall here too, but their rank is 0 so the sign has no effect.
                dSR(i) = -1 * dR(i)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Example: signed ranks +1, -2.5, +2.5, +4 give W = 5, |W| = 5, W+ = dWp = dW2 = 7.5, W- =
    ''' 2.5.
    ''' </summary>
    Sub findW()
        Dim i As Integer
        dW = 0
        For i = 1 To iLess
            dW = dW + dSR(i)
            If dD(i) > 0.0# Then
                dW2 = dW2 + dSR(i)
                dWp = dWp + dSR(i)
            Else
                dWn = dWn + dSR(i)
            End If
        Next i
        dWA = System.Math.Abs(dW)
        dWn = System.Math.Abs(dWn)

        dV = dWA + dWp
    End Sub

    Sub findSigma()
        ' CDbl on the first factor keeps the product in Double rather than Integer. For Nr = 4:
        ' 4*5*9 = 180, so SD(W) = sqrt(30) ≈ 5.477 and SD(W+) = sqrt(7.5) ≈ 2.739.
        dSigma = (CDbl(iNr) * (iNr + 1) * (2 * iNr + 1) / 6) ^ 0.5
        dSigma2 = (CDbl(iNr) * (iNr + 1) * (2 * iNr + 1) / 24) ^ 0.5
    End Sub

    Sub findZandP()
        ' Subtracting 0.5 from |W| matches the E(W) = 0.5 printed by showFirstW.
        dZ = (dWA - 0.5) / dSigma

        dProb = findRightFromZ(dZ)
        ' For a one-sided test, the tail probability is replaced by its complement when the sample
        ' medians point the opposite way from the chosen alternative.
        If iWhichAlt = 2 Then
            If dQuartile(1, 2) < dQuartile(2, 2) Then
                dProb = 1.0# - dProb
            End If
        ElseIf iWhichAlt = 3 Then
            If dQuartile(1, 2) > dQuartile(2, 2) Then
                dProb = 1.0# - dProb
            End If
        End If

        dZ2 = (dW2 - (iNr * (iNr + 1) / 4)) / dSigma2
        ' The absolute value of Z is passed, so the same median comparison decides whether the
        ' complement is taken.
        dProb2 = findRightFromZ(System.Math.Abs(dZ2))
        If iWhichAlt = 2 Then
            If dQuartile(1, 2) < dQuartile(2, 2) Then
                dProb2 = 1.0# - dProb2
            End If
        ElseIf iWhichAlt = 3 Then
            If dQuartile(1, 2) > dQuartile(2, 2) Then
                dProb2 = 1.0# - dProb2
            End If
        End If
    End Sub

    Sub showTable()
        sDocu &= "TABLE OF RANKS" & vbCrLf
        sDocu &= vbCrLf
        sDocu &= "   Subj       X1        X2       D   Abs(D)    Rank  Signed-Rank " & vbCrLf
        sDocu &= "  ---------------------------------------------------------------" & vbCrLf

        Dim i As Integer
        For i = 1 To iLess
            sDocu &= writeIntegerRight(6, i)
            sDocu &= writeStringRight(10, dData(1, i).ToString)
            sDocu &= writeStringRight(10, dData(2, i).ToString)
            sDocu &= writeDAR(8, dD(i))
            sDocu &= writeDAR(8, dAbsD(i))
            sDocu &= writeStringRight(8, dR(i).ToString)
            sDocu &= writeStringRight(10, dSR(i).ToString)
            sDocu &= vbCrLf
        Next i

        sDocu &= "  ---------------------------------------------------------------" & vbCrLf

        ' W, |W|, W+ and W- are written beside the Sum, Mean and Med. rows instead of under their
        ' own columns.
        sDocu &= "   Sum" & writeStringRight(10, dSum(1)) & writeStringRight(10, dSum(2))
        sDocu &= writeSymbol(24, " ") & writeStringRight(10, dW.ToString) & " = W" & vbCrLf

        sDocu &= "   Mean" & writeDAR(9, dMean(1)) & writeDAR(10, dMean(2))
        sDocu &= writeSymbol(24, " ") & writeStringRight(10, dWA.ToString) & " = |W|" & vbCrLf

        sDocu &= "   Med." & writeDRight(9, dQuartile(1, 2)) & writeDRight(10, dQuartile(2, 2))
        sDocu &= writeSymbol(24, " ") & writeStringRight(10, dW2.ToString) & " = W+" & vbCrLf
        sDocu &= writeSymbol(50, " ") & writeStringRight(10, dWn.ToString) & " = W-" & vbCrLf

        sDocu &= vbCrLf
        sDocu &= "    D = X2 - X1" & vbCrLf
        sDocu &= vbCrLf
        sDocu &= "    Nr(+) = " & CStr(iNp) & vbCrLf
        sDocu &= "    Nr(-) = " & CStr(iNn) & vbCrLf
        sDocu &= "    Nr    = " & CStr(iNp) & " + " & CStr(iNn) & " = " & CStr(iNr) & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf

    End Sub

    Sub showTitle()
        Dim sTemp As String = ""
        sTemp &= "WILCOXON SIGNED-RANK TEST (PAIRED SAMPLES)" & vbCrLf & vbCrLf
        sTemp &= "  Hopothesis" & vbCrLf & vbCrLf
        sTemp &= "    Ho: Median 1 is equal to Median 2." & vbCrLf
        If iWhichAlt = 1 Then
            sTemp &= "    Ha: Median 1 is not equal to Median 2." & vbCrLf
        ElseIf iWhichAlt = 2 Then
            sTemp &= "    Ha: Median 1 is greater than Median 2." & vbCrLf
        Else
            sTemp &= "    Ha: Median 1 is less than Median 2." & vbCrLf
        End If
        sTemp &= vbCrLf
        sTemp &= vbCrLf

        sDocu &= sTemp

    End Sub

    Sub doPermutation()
        Dim iMaxP As Integer, iMinP As Integer
        Dim i As Integer, sTemp As String = ""
        Dim dP As Double = 0.0#, bThere As Boolean = False

        ' Works from the smaller of W+ and W-: its floor is the lower cut-off iMinP and the other
        ' sum's ceiling is iMaxP. E.g. W+ = 7.5, W- = 2.5 gives iMinP = 2, iMaxP = 8.
        If dWp < dWn Then
            iMinP = Math.Floor(dWp)
            iMaxP = Math.Ceiling(dWn)
            If iMinP < dWp Then
                bThere = True
            End If
        Else
            iMinP = Math.Floor(dWn)
            iMaxP = Math.Ceiling(dWp)
            If iMinP < dWn Then
                bThere = True
            End If
        End If

        ' Adds findWilcoxonPDF for every integer from 0 through iMinP at the effective sample size
        ' iNr.
        For i = 0 To iMinP
            dP = dP + findWilcoxonPDF(i, iNr)
        Next

        sTemp &= "  Exact Permutation" & vbCrLf
        sTemp &= vbCrLf
        If iWhichAlt = 2 Then
            If dWp > dWn Then
                ' When the sum the alternative points to is the larger one, the lower-tail total
                ' is swapped for 1 minus it plus the term at iMinP, so that term appears on both
                ' sides.
                dP = 1.0# - dP + findWilcoxonPDF(iMinP, iNr)
            End If
            Dim iW As Integer = Math.Floor(dWp)
            sTemp &= "    P(<=" & CStr(iW) & ") = " & writeDD(dP) & vbCrLf
        ElseIf iWhichAlt = 3 Then
            If dWp < dWn Then
                dP = 1.0# - dP + findWilcoxonPDF(iMinP, iNr)
            End If
            Dim iW As Integer = Math.Ceiling(dWp)
            sTemp &= "    P(>=" & CStr(iW) & ") = " & writeDD(dP) & vbCrLf
        Else
            ' Two-sided: the single tail is doubled and capped at 1, since doubling a tail near
            ' 0.5 or above can exceed 1.
            dP = dP * 2.0#
            If dP > 1 Then dP = 1
            sTemp &= "    P(<=" & CStr(iMinP) & " or >=" & CStr(iMaxP) & ") = " & writeDD(dP) & vbCrLf
        End If
        sTemp &= vbCrLf
        ' The decision uses a strict less-than, so a p-value equal to the level is not rejected.
        If dP < sSigLevel Then
            sTemp &= "    Reject the null hypothesis." & vbCrLf
            If iWhichAlt = 2 Then
                sTemp &= "    Median 1 ia greater than Median 2 "
            ElseIf iWhichAlt = 3 Then
                sTemp &= "    Median 1 is less than Median 2 "
            Else
                sTemp &= "    Median 1 is not equal to Median 2 "
            End If
            sTemp &= "at the significance level " & CStr(sSigLevel) & vbCrLf


        Else
            sTemp &= "    Fail to reject the nulhypothesis at the significance level " & CStr(sSigLevel) & vbCrLf
            sTemp &= "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sTemp &= vbCrLf
        sTemp &= vbCrLf

        sDocu &= sTemp

    End Sub

    Sub sayExcuse()
        sDocu &= "  Calculation of exact p-value was skipped because the sample size is big enough." & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    ''' <summary>
    ''' Must run exactly once after findZandP, because the two-sided branch doubles dProb in place.
    ''' </summary>
    Sub showFirstW()
        Dim sTemp As String = ""
        sTemp &= "  Normal Approximation (1)" & vbCrLf
        sTemp &= vbCrLf
        sTemp &= "    W = |sum of signed rank| = " & CStr(dWA) & vbCrLf
        sTemp &= "    E(W) = 0.5 " & vbCrLf
        sTemp &= "    SD(W) = (Nr(Nr+1)(2Nr+1)/6)^0.5 = " & writeDD(dSigma) & vbCrLf
        sTemp &= "    Z = (W - E(W)) / SD(W) = " & writeDD(dZ) & vbCrLf

        If iWhichAlt = 2 Then
            ' The label shows which side of Z the one-sided probability covers, chosen by
            ' comparing W+ with W-.
            If dWp < dWn Then
                sTemp &= "    P(>Z) = " & writeDD(dProb) & vbCrLf
            Else
                sTemp &= "    P(<Z) = " & writeDD(dProb) & vbCrLf
            End If
        ElseIf iWhichAlt = 3 Then
            If dWp > dWn Then
                sTemp &= "    P(>Z) = " & writeDD(dProb) & vbCrLf
            Else
                sTemp &= "    P(<Z) = " & writeDD(dProb) & vbCrLf
            End If
        Else
            dProb = dProb * 2.0#
            sTemp &= "    P(>|Z|) = " & writeDD(dProb) & vbCrLf
        End If

        sTemp &= vbCrLf
        If dProb < sSigLevel Then
            sTemp &= "    Reject the null hypothesis." & vbCrLf
            If iWhichAlt = 2 Then
                sTemp &= "    Median 1 ia greater than Median 2 "
            ElseIf iWhichAlt = 3 Then
                sTemp &= "    Median 1 is less than Median 2 "
            Else
                sTemp &= "    Median 1 is not equal to Median 2 "
            End If
            sTemp &= "at the significance level " & CStr(sSigLevel) & vbCrLf


        Else
            sTemp &= "    Fail to reject the nulhypothesis at the significance level " & CStr(sSigLevel) & vbCrLf
            sTemp &= "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sTemp &= vbCrLf

        sDocu &= sTemp
    End Sub

    Sub showSecondW()
        Dim sTemp As String = ""
        sTemp &= "  Normal Approximation (2)" & vbCrLf & vbCrLf
        ' Uses the sum of positive ranks against its null mean Nr(Nr+1)/4; e.g. Nr = 4 gives E(W')
        ' = 5, and W' = 7.5 gives Z ≈ 2.5 / 2.739 ≈ 0.913.
        sTemp &= "    W' = sum of positive ranks = " & CStr(dW2) & vbCrLf
        sTemp &= "    E(W') = Nr(Nr+1)/4 = " & CStr((iNr * (iNr + 1)) / 4) & vbCrLf
        sTemp &= "    SD(W') = (Nr(Nr+1)(2Nr+1)/24)^0.5 = " & writeDouble(iDeci, dSigma2) & vbCrLf
        sTemp &= "    Z = (W' - E(W')) / SD(W') = " & writeDouble(iDeci, dZ2) & vbCrLf

        If iWhichAlt = 2 Then
            sTemp &= "    P(<Z) = " & writeDD(dProb2) & vbCrLf
        ElseIf iWhichAlt = 3 Then
            sTemp &= "    P(>Z) = " & writeDD(dProb2) & vbCrLf
        Else
            ' As in showFirstW, the two-sided probability is doubled in place, so this routine
            ' must follow findZandP and run only once.
            dProb2 = dProb2 * 2.0#
            sTemp &= "    P(>|Z|) = " & writeDD(dProb2) & vbCrLf
        End If

        sTemp &= vbCrLf
        If dProb2 < sSigLevel Then
            sTemp &= "    Reject the null hypothesis." & vbCrLf
            If iWhichAlt = 2 Then
                sTemp &= "    Median 1 ia greater than Median 2 "
            ElseIf iWhichAlt = 3 Then
                sTemp &= "    Median 1 is less than Median 2 "
            Else
                sTemp &= "    Median 1 is not equal to Median 2 "
            End If
            sTemp &= "at the significance level " & CStr(sSigLevel) & vbCrLf


        Else
            sTemp &= "    Fail to reject the nulhypothesis at the significance level " & CStr(sSigLevel) & vbCrLf
            sTemp &= "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sTemp &= vbCrLf
        sTemp &= vbCrLf

        sDocu &= sTemp
    End Sub
End Class
