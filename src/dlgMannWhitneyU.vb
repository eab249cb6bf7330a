''' <summary>
''' Runs a Mann-Whitney U test on the two groups held in the shared arrays iElement, dData and
''' sRank, and appends a text report to sDocu. The OK handler drives a fixed sequence. It reads the
''' options, ranks both groups, sums the ranks per group, derives the two U values and the smaller
''' one sU, finds a p-value and a critical value, and prints a reject or fail-to-reject verdict.
''' Each report step only appends to sDocu, so the order of the calls is the order of the text. When
''' the Monte Carlo box is checked, the observed results are first copied into the Old fields,
''' because the resampling loop overwrites dData, sRank, sRankSum, sUvalue and sU. Resampling from
''' the pooled data then replaces dProb, and a second verdict is written.
''' </summary>
Public Class dlgMannWhitneyU
    Private iWhichOpt As Integer          '1=> 1-tailed, 2=> 2-tailed
    Private sSigLevel As Single
    Private dSigLevel As Double
    ''' <summary>
    ''' Rank sums per group at indices 1 and 2; index 0 is never used. findRankSum fills them from
    ''' sRank.
    ''' </summary>
    Private sRankSum(2) As Single
    ''' <summary>
    ''' U for each group. calcUvalue fills it as n1*n2 + n(n+1)/2 - R, then calcUvalue2 overwrites
    ''' it as R - n(n+1)/2, which swaps the two values when the ranks sum to N(N+1)/2.
    ''' </summary>
    Private sUvalue(2) As Single
    ''' <summary>
    ''' Smaller of the two U values from calcUvalue; this is the statistic used for the p-value and
    ''' as the bootstrap threshold.
    ''' </summary>
    Private sU As Single
    Private lTotalNumber As Long
    ''' <summary>
    ''' Size of the larger group; sets how many rows showRank prints.
    ''' </summary>
    Private iBigger As Long
    Private dProb1 As Double
    Private dProb2 As Double
    ''' <summary>
    ''' p-value compared with sSigLevel in sayComments; it comes first from the exact or normal
    ''' lookup, then from the bootstrap estimate when resampling is on.
    ''' </summary>
    Private dProb As Double
    Private iWhichHa As Integer             '1=>2 populations are distributed differently
    '2=>population 1 tends to have smaller values
    '3=>population 1 tends to have larger values
    'Bootstrapping
    Private bBootstrap As Boolean
    Private iBootN As Integer
    'Old Stuff
    Private dDataOld(,) As Double
    ''' <summary>
    ''' Copies of the observed ranks, rank sums and U values, taken before resampling overwrites the
    ''' shared arrays.
    ''' </summary>
    Private sRankOld(,) As Single
    Private sRankSumOld(2) As Single
    Private sUvalueOld(2) As Single
    ''' <summary>
    ''' Observed smallest U, the threshold each resample is compared to; sBigU holds its complement
    ''' n1*n2 - sSmallU.
    ''' </summary>
    Private sSmallU As Single
    Private sBigU As Single

    'Bootstrapping
    Private dPBoot1 As Double
    ''' <summary>
    ''' Bootstrap proportions: dPBoot1 from the one-tailed count, dPBoot2 from the two-tailed count.
    ''' </summary>
    Private dPBoot2 As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        activateOtherForms()
        sDocu = ""                          'empty sDocu
        Me.Close()
    End Sub

    Private Sub dlgMannWhitneyU_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        activateOtherForms()
    End Sub

    Private Sub dlgMannWhitneyU_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With Me
            .MdiParent = frmMain
            ' Centres the dialog inside the main window.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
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
        ' Group sizes are read at load, so iElement(1) and iElement(2) must be set before the
        ' dialog opens.
        lTotalNumber = iElement(1) + iElement(2)
        If iElement(1) > iElement(2) Then
            iBigger = iElement(1)
        Else
            iBigger = iElement(2)
        End If
        '--  Bootstrapping  --
        CheckBoxMonteCarlo.Checked = False
        ' Default resample count; the box is editable only while the Monte Carlo box is ticked.
        TextBoxMonteCarlo.Text = 20000
        TextBoxMonteCarlo.Enabled = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        activateOtherForms()
        ' Order matters: readWhichOpt must precede readSigLevel and sayHypothesis, makeRank must
        ' precede findRankSum, and calcUvalue must run before calcUvalue2 because sU is taken from
        ' the first pair of U values.
        showTable2MeanMedian()
        readWhichOpt()
        readSigLevel()
        checkMonteCarloSimulation()
        drawDotPlotInBox(2)
        drawBoxWhiskersInBox(2)
        makeRank(2, 1)
        findRankSum()
        sayHypothesis()
        showRank()
        calcUvalue()
        showUvalue()
        calcUvalue2()
        sayUvalue()
        sayConclusion()
        sayComments()

        If bBootstrap = True Then
            ' Observed results are saved before doBootstrapping overwrites the shared arrays.
            ' sayComments then appends a second verdict using the bootstrap p-value, keeping the
            ' iWhichHa set by sayHypothesis.
            copyOldStuff()
            doBootstrapping()
            prepareComments()
            sayComments()
        End If

        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()

    End Sub

    Private Sub readWhichOpt()
        If optOneTailed.Checked = True Then
            iWhichOpt = 1
        Else
            iWhichOpt = 2
        End If
    End Sub

    Private Sub readSigLevel()
        ' Turns combo text such as "5%" into the level used by the test; 0.05 is passed as the
        ' second argument.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        If iWhichOpt = 1 Then
            dSigLevel = sSigLevel
        Else
            dSigLevel = sSigLevel
        End If
    End Sub

    Private Sub checkMonteCarloSimulation()
        ' Any error below, such as non-numeric text making Int fail, jumps to L0 and falls back to
        ' 20000 iterations.
        On Error GoTo L0

        '-- Decide if bootstrapping is needed or not. --
        If CheckBoxMonteCarlo.Checked = True Then
            bBootstrap = True
        Else
            bBootstrap = False
        End If

        '-- If bootstrapping is needed, then find # of iterations in bootstrapping. --
        If bBootstrap = True Then
            iBootN = Int(TextBoxMonteCarlo.Text)
        End If

        '-- Error Trap --
        If iBootN > 50000 Then iBootN = 50000
        If iBootN < 1 Then iBootN = 1

        Exit Sub

L0:
        iBootN = 20000           '-- Default N for bootstrapping --
    End Sub

    Private Sub CheckBoxMonteCarlo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxMonteCarlo.CheckedChanged
        If CheckBoxMonteCarlo.Checked = True Then
            TextBoxMonteCarlo.Enabled = True
        Else
            TextBoxMonteCarlo.Enabled = False
        End If
    End Sub

    Private Sub findRankSum()
        Dim i As Long

        sRankSum(1) = 0                         'initialize
        sRankSum(2) = 0

        ' Adds the ranks of each group separately. With ranks 1, 2, 4 in group 1 and 3, 5 in group
        ' 2, the sums are 7 and 8.
        For i = 1 To iElement(1)
            sRankSum(1) = sRankSum(1) + sRank(1, i)
        Next

        For i = 1 To iElement(2)
            sRankSum(2) = sRankSum(2) + sRank(2, i)
        Next
    End Sub

    Private Sub sayHypothesis()
        Dim s1 As String = ""
        Dim sMeanSmall1 As Single
        Dim sMeanSmall2 As Single

        ' Mean ranks pick the direction of the one-tailed alternative. Sums 7 over 3 and 8 over 2
        ' give 2.33 and 4, so group 1 is taken as tending smaller and iWhichHa becomes 2. A
        ' two-tailed run always uses iWhichHa 1.
        sMeanSmall1 = sRankSum(1) / iElement(1)
        sMeanSmall2 = sRankSum(2) / iElement(2)

        s1 = s1 & "MANN-WHITNEY U TEST" & vbNewLine
        s1 = s1 & "  = MANN-WHITNEY-WILCOXON (MWW) TEST" & vbNewLine
        s1 = s1 & "  = WILCOXON RANK-SUM TEST" & vbNewLine
        s1 = s1 & vbNewLine
        s1 = s1 & "  Ho: Two samples are drawn from the same population, OR" & vbNewLine
        s1 = s1 & "      Two populations are identically distributed." & vbNewLine
        If iWhichOpt = 2 Then
            iWhichHa = 1
            s1 = s1 & "  Ha: Two populations are distributed differently." & vbNewLine
        ElseIf sMeanSmall1 < sMeanSmall2 Then
            iWhichHa = 2
            s1 = s1 & "  Ha: Population 1 tends to have smaller values than population 2." & vbNewLine
        Else
            iWhichHa = 3
            s1 = s1 & "  Ha: Population 1 tends to have larger values than population 2." & vbNewLine
        End If
        s1 = s1 & "      (significance level = " & sSigLevel & ")" & vbNewLine
        s1 = s1 & vbNewLine
        s1 = s1 & vbNewLine

        sDocu = sDocu & s1
    End Sub

    Private Sub showRank()
        Dim s1 As String
        Dim lGreater As Long

        s1 = "  "
        s1 = s1 & "--------" & writeSymbol(iTotLength, "-") & "------------------" & writeSymbol(iTotLength, "-") & "----------" & vbNewLine & "  "
        s1 = s1 & "        " & writeStringRight(iTotLength, sGroupShort(1)) & "                   " & writeStringRight(iTotLength, sGroupShort(2)) & "         " & vbNewLine & "  "
        s1 = s1 & " -------" & writeSymbol(iTotLength, "-") & "--------    -------" & writeSymbol(iTotLength, "-") & "--------   " & vbNewLine & "  "
        s1 = s1 & " Subj " & writeStringRight(iTotLength, "Data") & "      Rank    Subj " & writeStringRight(iTotLength, "Data") & "      Rank   " & vbNewLine & "  "
        s1 = s1 & " -------" & writeSymbol(iTotLength, "-") & "--------    -------" & writeSymbol(iTotLength, "-") & "--------   " & vbNewLine & "  "
        ' One row per index up to the larger group. Where a group has run out, its columns are
        ' padded with spaces so the other group stays aligned.
        For lGreater = 1 To iBigger
            If lGreater > iElement(1) Then
                s1 = s1 & writeSymbol(5, " ") & " " & writeSymbol(iTotLength, " ") & writeSymbol(10, " ")
            Else
                s1 = s1 & writeIntegerRight(5, lGreater) & " " & writeDRight(iTotLength, dData(1, lGreater)) & writeSRight(10, sRank(1, lGreater))
            End If
            s1 = s1 & "  "
            If lGreater > iElement(2) Then
                s1 = s1 & writeSymbol(6, " ") & writeSymbol(iTotLength, " ") & writeSymbol(8, " ") & vbNewLine
            Else
                s1 = s1 & writeIntegerRight(6, lGreater) & " " & writeDRight(iTotLength, dData(2, lGreater)) & writeSRight(10, sRank(2, lGreater)) & vbNewLine
            End If
            s1 = s1 & "  "
        Next
        s1 = s1 & vbNewLine & "  "
        ' Footer shows the data sums and rank sums, then the medians taken from dQuartile(group,
        ' 2).
        s1 = s1 & "  Sum " & writeDRight(iTotLength, dSum(1)) & writeSRight(10, sRankSum(1)) & "         " _
        & writeDRight(iTotLength, dSum(2)) & writeSRight(10, sRankSum(2)) & vbNewLine & "  "
        s1 = s1 & "  Med " & writeDRight(iTotLength, dQuartile(1, 2)) & "                   " & writeDRight(iTotLength, dQuartile(2, 2)) & vbNewLine & "  "
        s1 = s1 & "--------" & writeSymbol(iTotLength, "-") & "------------------" & writeSymbol(iTotLength, "-") & "----------" & vbNewLine & "  "

        s1 = s1 & vbNewLine
        sDocu = sDocu & s1
    End Sub

    Private Sub calcUvalue()
        ' Uses U = n1*n2 + n(n+1)/2 - R for each group. Ranks 1, 2, 4 vs 3, 5 give U1 = 6 + 6 - 7
        ' = 5 and U2 = 6 + 3 - 8 = 1, so sU = 1; on a tie sU takes U2, which equals U1 anyway.
        sUvalue(1) = iElement(1) * iElement(2) + iElement(1) * (iElement(1) + 1) / 2 - sRankSum(1)
        sUvalue(2) = iElement(1) * iElement(2) + iElement(2) * (iElement(2) + 1) / 2 - sRankSum(2)

        If sUvalue(1) < sUvalue(2) Then
            sU = sUvalue(1)
        Else
            sU = sUvalue(2)
        End If
    End Sub

    Private Sub showUvalue()
        Dim s1 As String
        s1 = ""
        s1 = s1 & "    U1 = " & iElement(1) & " * " & iElement(2) & " + " _
        & iElement(1) & " * (" & iElement(1) & " + 1) / 2 - " & sRankSum(1) & " = " & sUvalue(1) & vbNewLine
        s1 = s1 & "    U2 = " & iElement(1) & " * " & iElement(2) & " + " _
        & iElement(2) & " * (" & iElement(2) & " + 1) / 2 - " & sRankSum(2) & " = " & sUvalue(2) & vbNewLine
        s1 = s1 & vbNewLine
        sDocu = sDocu & s1
    End Sub

    Private Sub calcUvalue2()
        Dim s1 As String = ""
        ' Overwrites sUvalue with the form R - n(n+1)/2. For the example ranks this gives U1 = 7 -
        ' 6 = 1 and U2 = 8 - 3 = 5, the earlier pair swapped. sU is not updated, and the tail
        ' labels and copyOldStuff read this swapped pair.
        sUvalue(1) = sRankSum(1) - (iElement(1) * (iElement(1) + 1)) / 2
        sUvalue(2) = sRankSum(2) - (iElement(2) * (iElement(2) + 1)) / 2
        s1 = s1 & "    or" & vbNewLine
        s1 = s1 & vbNewLine
        s1 = s1 & "    U1 = " & sRankSum(1) & " - " & iElement(1) & " * (" & iElement(1) & " + 1) / 2 = " & sUvalue(1) & vbNewLine
        s1 = s1 & "    U2 = " & sRankSum(2) & " - " & iElement(2) & " * (" & iElement(2) & " + 1) / 2 = " & sUvalue(2) & vbNewLine
        s1 = s1 & vbNewLine
        sDocu = sDocu & s1
    End Sub

    Private Sub sayUvalue()
        Dim s1 As String
        s1 = ""
        s1 = s1 & "    U  = " & sU & vbNewLine
        s1 = s1 & vbNewLine
        sDocu = sDocu & s1
    End Sub

    Private Sub sayConclusion()
        Dim s1 As String = ""
        Dim dV As Double
        Dim dSigLevel2 As Double

        Dim iN1 As Integer = iElement(1)
        Dim iN2 As Integer = iElement(2)
        Dim bUseZ As Boolean
        ' Int truncates a half-valued U from tied ranks, so 4.5 becomes 4, before the exact
        ' lookup.
        Dim lU As Long = Int(sU)

        ' The normal approximation is used only when both groups exceed 30; with sizes 31 and 30
        ' the exact U distribution is still used.
        If iN1 > 30 And iN2 > 30 Then
            bUseZ = True
            dProb = findLeftfromUwithNormal(iN1, iN2, sU)
        Else
            bUseZ = False
            ' dProb1 is computed for lU - 1, but only the lU result becomes dProb.
            dProb1 = findLeftfromU(iN1, iN2, lU - 1)
            dProb2 = findLeftfromU(iN1, iN2, lU)
            dProb = dProb2
        End If
        If iWhichOpt = 2 Then
            ' Two-tailed p doubles the one-sided value, so 0.03 becomes 0.06.
            dProb = 2 * dProb
            s1 = s1 & "    P(U1<=" & sU & " or U2<=" & sU & ") = " & writeDD(dProb)
        Else
            ' Labels the tail by whichever group has the smaller value in the swapped pair from
            ' calcUvalue2.
            If sUvalue(1) < sUvalue(2) Then
                s1 = s1 & "    P(U1<=" & sU & ") = " & writeDD(dProb)
            Else
                s1 = s1 & "    P(U2<=" & sU & ") = " & writeDD(dProb)
            End If
        End If
        If bUseZ = True Then
            s1 = s1 & "  (with normal approximation)" & vbNewLine
        Else
            s1 = s1 & "  (with U-distribution)" & vbNewLine
        End If
        s1 = s1 & vbNewLine

        If iWhichOpt = 2 Then
            ' The two-tailed critical value uses half the level, so 0.05 becomes 0.025 in the
            ' lower tail.
            dSigLevel2 = dSigLevel / 2
        Else
            dSigLevel2 = dSigLevel
        End If

        dV = findUfromLeft(iN1, iN2, dSigLevel2)
        s1 = s1 & "    Critical value = " & dV & vbNewLine
        s1 = s1 & vbNewLine

        sDocu = sDocu & s1
    End Sub

    Private Sub sayComments()
        Dim s1 As String
        s1 = ""
        ' Rejection needs a strictly smaller p, so a p equal to the level fails to reject. The
        ' wording follows the iWhichHa set in sayHypothesis.
        If dProb < sSigLevel Then
            s1 = s1 & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbNewLine
            If iWhichHa = 1 Then
                s1 = s1 & "    Two populations are distributed differently." & vbNewLine        '1=>2 populations are distributed differently
            ElseIf iWhichHa = 2 Then
                s1 = s1 & "    Population 1 tends to have smaller values than population 2." & vbNewLine        '2=>population 1 tends to have smaller values
            Else
                s1 = s1 & "    Population 1 tends to have larger values than population 2." & vbNewLine        '3=>population 1 tends to have larger values
            End If
        Else
            s1 = s1 & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbNewLine
            s1 = s1 & "    There is not enough evidence to support the alternative hypothesis." & vbNewLine
        End If
        s1 = s1 & vbNewLine
        s1 = s1 & vbNewLine
        sDocu = sDocu & s1
    End Sub

    Private Sub copyOldStuff()
        Dim ii, jj As Integer

        '-- Copy Old Data --
        '-------------------
        If iElement(1) > iElement(2) Then
            jj = iElement(1)
        Else
            jj = iElement(2)
        End If

        ReDim dDataOld(2, jj)
        ReDim sRankOld(2, jj)
        For ii = 1 To 2
            For jj = 1 To iElement(ii)
                dDataOld(ii, jj) = dData(ii, jj)
                sRankOld(ii, jj) = sRank(ii, jj)
            Next
            sRankSumOld(ii) = sRankSum(ii)
            sUvalueOld(ii) = sUvalue(ii)
        Next

        sSmallU = sU
        ' Complement of the observed minimum, for example 6 - 1 = 5 for groups of 3 and 2.
        sBigU = iElement(1) * iElement(2) - sSmallU

    End Sub

    Private Sub doBootstrapping()
        Dim dBoot() As Double
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim nn As Integer
        Dim iCount1 As Integer
        Dim iCount2 As Integer
        Dim iBootT1 As Integer
        Dim irand As Integer
        Dim s1 As String
        Dim iCombined As Integer

        s1 = ""

        iCombined = iElement(1) + iElement(2)
        ' dBoot is 1-based like the data arrays, with group 1 values first and then group 2,
        ' pooled as if both came from one population.
        ReDim dBoot(iCombined)
        '-- Create dBoot() from the group 1 & group 2 --
        ii = 0
        For nn = 1 To iElement(1)
            ii = ii + 1
            dBoot(ii) = dData(1, nn)
        Next
        For nn = 1 To iElement(2)
            ii = ii + 1
            dBoot(ii) = dData(2, nn)
        Next

        '-- Initialize --
        iCount1 = 0
        iCount2 = 0
        iBootT1 = iBootN
        ' Seeds Rnd from the system timer, so repeated runs give different counts.
        Randomize()
        For ii = 1 To iBootT1
            '-- Do bootstrapping --
            For jj = 1 To 2
                ' Each group is refilled to its original size by drawing with replacement from the
                ' pool. Int(iCombined * Rnd() + 1) lies in 1..iCombined because Rnd is below 1;
                ' with 5 * 0.99 + 1 it gives 5.
                For kk = 1 To iElement(jj)                  'note: iElement(1) could be different from iElement(2)
                    irand = Int(iCombined * Rnd() + 1)
                    dData(jj, kk) = dBoot(irand)
                Next
            Next
            'find sum & rank for this resampling
            makeRank(2, 1)
            findRankSum()
            'find U
            calcUvalue()

            'calculate probability into Count1 or Count2.
            If sUvalueOld(1) < sUvalueOld(2) Then
                If sUvalue(2) <= sSmallU Then iCount1 = iCount1 + 1
            Else
                If sUvalue(1) <= sSmallU Then iCount1 = iCount1 + 1
            End If
            If sU <= sSmallU Then iCount2 = iCount2 + 1

        Next

        '-- Calculate Probability --
        dPBoot1 = CDbl(iCount1) / CDbl(iBootT1)
        dPBoot2 = CDbl(iCount2) / CDbl(iBootT1)

        '-- Prepare Strings to display --
        s1 = s1 & "BOOTSTRAPPING" & vbNewLine & vbNewLine
        ' The observed smallest U is shown as the threshold each resample was compared against.
        s1 = s1 & "    Critical value = " & sSmallU & vbNewLine & vbNewLine
        s1 = s1 & "    Number of Simulations = " & iBootT1 & vbNewLine
        If iWhichOpt = 1 Then
            s1 = s1 & "    Number of Successes   = " & iCount1 & vbNewLine & vbNewLine
        Else
            s1 = s1 & "    Number of Successes   = " & iCount2 & vbNewLine & vbNewLine
        End If

        If iWhichOpt = 1 Then
            If sUvalueOld(1) < sUvalueOld(2) Then
                s1 = s1 & "    P(U1<=" & sSmallU & ") = " & iCount1 & " / " & iBootT1 & " = " & writeDD(dPBoot1) & vbNewLine
            Else
                s1 = s1 & "    P(U2<=" & sSmallU & ") = " & iCount1 & " / " & iBootT1 & " = " & writeDD(dPBoot1) & vbNewLine
            End If
        Else
            s1 = s1 & "    P(U1<=" & sSmallU & " or U2<=" & sSmallU & ") = " & iCount2 & " / " & iBootT1 & " = " & writeDD(dPBoot2) & vbNewLine
        End If
        s1 = s1 & vbNewLine

        '-- Write to sDocu --
        sDocu = sDocu & s1
    End Sub

    Private Sub prepareComments()
        ' Swaps in the bootstrap p-value for the chosen tail, so the following sayComments call
        ' judges with it.
        If iWhichOpt = 1 Then
            dProb = dPBoot1
        Else
            dProb = dPBoot2
        End If
    End Sub

End Class
