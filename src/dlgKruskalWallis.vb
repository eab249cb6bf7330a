''' <summary>
''' Runs a Kruskal-Wallis H test on the grouped data held in shared module state (group count, group
''' sizes, data and ranks) and appends a text report to sDocu. OK_Button_Click drives a fixed
''' sequence: it ranks the data and sums ranks per group, then computes H with the tie-corrected
''' formula and with the no-tie formula, and writes each with a chi-square p-value. dProb carries
''' the latest p-value into sayComments, which prints the decision. When the Monte Carlo box is
''' checked, the observed results are saved first and the data are resampled to get an empirical
''' p-value.
''' </summary>
Public Class dlgKruskalWallis

    Dim sSigLevel As Single
    Dim lTotalNumber As Long
    Dim DF As Integer

    Dim dCombinedData() As Double
    Dim dT As Double
    Dim dHnotie As Double
    ''' <summary>
    ''' Per-group rank totals, indexed from 1 to the group count; sized by countHowManyElement, so
    ''' that must run before calcRankSum.
    ''' </summary>
    Dim sRankSum() As Single
    Dim rankMean() As Double
    ''' <summary>
    ''' The p-value that sayComments tests. showHvalue, showHvalueNoTie and prepareComments each
    ''' overwrite it before their sayComments call.
    ''' </summary>
    Dim dProb As Double

    Dim rankTotMean As Double
    Dim dNum As Double
    Dim dDen As Double
    Dim dH As Double
    Dim nT As Integer
    Dim nX() As Integer

    Dim bMonteCarlo As Boolean
    Dim iMonteN As Integer
    Dim dDataOld(,) As Double
    Dim sRankOld(,) As Single
    ''' <summary>
    ''' The observed tie-corrected H, kept so each resampled H can be compared against it.
    ''' </summary>
    Dim dHOld As Double
    Dim sRankSumOld() As Single
    Dim dProbMonte As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Call activateOtherForms()
        ' Discards any report text accumulated so far.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgKruskalWallis_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Call activateOtherForms()
    End Sub

    Private Sub dlgKruskalWallis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        With Me
            .MdiParent = frmMain
            ' Centres the dialog within the main form's bounds.
            .Top = CInt((frmMain.Height - .Height) / 2)
            .Left = CInt((frmMain.Width - .Width) / 2)
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

        CheckBoxMonteCarlo.Checked = False
        ' The default simulation count, also used by checkMonteCarloSimulation when the text
        ' cannot be parsed.
        TextBoxMonteCarlo.Text = 20000
        TextBoxMonteCarlo.Enabled = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Call activateOtherForms()
        ' The order matters. setValues fills nX before calcRankSum divides by it, makeRank fills
        ' sRank before the sums, and findHvalueNoTie sets DF before showHvalue uses it for the
        ' chi-square lookup.
        Call setValues()
        Call drawDotPlotInBox(3)
        Call drawBoxWhiskersInBox(3)
        Call showDataTable1D()
        Call makeRank(3, 1)
        Call readSigLevel()
        Call checkMonteCarloSimulation()
        Call countHowManyElement()
        Call calcRankSum()
        Call findHvalue()
        Call findHvalueNoTie()
        Call writeTitle()
        Call writeRank()
        Call writeRankSum()
        Call showHvalue()
        ' Here dProb is the Method 1 p-value. After showHvalueNoTie it holds the Method 2 p-value,
        ' and after prepareComments it holds the Monte Carlo p-value.
        Call sayComments()
        Call showHvalueNoTie()
        Call sayComments()
        If bMonteCarlo = True Then
            ' The original ranks, sums and H are saved before doMonteCarloTest overwrites dData,
            ' sRank and dH.
            Call copyOldStuff()
            Call doMonteCarloTest()
            Call prepareComments()
            Call sayComments()
        End If
        Call writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub setValues()
        Dim i As Integer

        nT = 0
        ' nX mirrors iElement so the H formulas can use sample sizes, and nT is the total count N.
        ReDim nX(iGroupSu)
        For i = 1 To iGroupSu
            nT = nT + iElement(i)
            nX(i) = iElement(i)
        Next
    End Sub

    Private Sub readSigLevel()
        ' sSigLevel is later compared directly with p-values in sayComments, so the combo text is
        ' converted to a number here, with 0.05 passed as the second argument.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05!)
    End Sub

    Private Sub checkMonteCarloSimulation()
        ' A non-numeric count makes Int raise an error, which jumps to L0 and falls back to 20000.
        On Error GoTo L0
        If CheckBoxMonteCarlo.Checked = True Then
            bMonteCarlo = True
        Else
            bMonteCarlo = False
        End If
        If bMonteCarlo = True Then
            iMonteN = Int(TextBoxMonteCarlo.Text)
        End If
        ' Counts are clamped to the range 1 to 50000. The clamp also applies to a value left over
        ' from an earlier run when the box is unchecked.
        If iMonteN > 50000 Then iMonteN = 50000
        If iMonteN < 1 Then iMonteN = 1
        Exit Sub
L0:
        iMonteN = 20000
    End Sub

    Private Sub CheckBoxMonteCarlo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxMonteCarlo.CheckedChanged
        If CheckBoxMonteCarlo.Checked = True Then
            TextBoxMonteCarlo.Enabled = True
        Else
            TextBoxMonteCarlo.Enabled = False
        End If
    End Sub

    Private Sub countHowManyElement()
        Dim i As Integer

        ' Gives the same total as nT, held as a Long for the no-tie formula.
        lTotalNumber = 0
        For i = 1 To iGroupSu
            lTotalNumber = lTotalNumber + iElement(i)
        Next
        ReDim sRankSum(iGroupSu)
        ReDim rankMean(iGroupSu)
    End Sub

    Private Sub calcRankSum()
        Dim i, j As Integer

        For i = 1 To iGroupSu
            sRankSum(i) = 0
            For j = 1 To iElement(i)
                sRankSum(i) = sRankSum(i) + sRank(i, j)
            Next
            ' The mean rank per group is used by findHvalue. Example: ranks 1 and 2 give a sum of
            ' 3 and a mean of 1.5.
            rankMean(i) = sRankSum(i) / nX(i)
        Next
    End Sub

    Private Sub findHvalue()
        Dim i, j As Integer

        ' With no ties, the mean of all ranks 1..N is (N+1)/2. For N=4 this is 2.5.
        rankTotMean = (nT + 1) / 2

        dNum = 0
        For i = 1 To iGroupSu
            dNum = dNum + nX(i) * (rankMean(i) - rankTotMean) ^ 2
        Next
        dDen = 0
        For i = 1 To iGroupSu
            For j = 1 To iElement(i)
                dDen = dDen + (sRank(i, j) - rankTotMean) ^ 2
            Next
        Next

        ' H = (N-1)·Σ nᵢ(R̄ᵢ−R̄)² / Σ(rᵢⱼ−R̄)². The denominator uses the actual ranks, which
        ' adjusts for ties. Example: groups {1,2} and {3,4} give Nu = 2·1+2·1 = 4 and De =
        ' 2.25+0.25+0.25+2.25 = 5, so H = 3·4/5 = 2.4.
        dH = (nT - 1) * dNum / dDen
    End Sub

    Private Sub findHvalueNoTie()
        Dim i As Integer

        dT = 0
        For i = 1 To iGroupSu
            dT = dT + sRankSum(i) ^ 2 / iElement(i)
        Next
        ' H = 12/(N(N+1))·Σ Rᵢ²/nᵢ − 3(N+1). For the ranks {1,2},{3,4}, dT = 9/2+49/2 = 29 and H =
        ' 12/20·29 − 15 = 2.4, which matches findHvalue because there are no ties.
        dHnotie = 12 / lTotalNumber / (lTotalNumber + 1) * dT - 3 * (lTotalNumber + 1)

        ' Degrees of freedom are the number of groups minus one. findHvalueNoTie sets this value,
        ' and showHvalue reads it.
        DF = iGroupSu - 1
    End Sub
    
    Private Sub writeTitle()
        Dim s As String = ""

        s = s & "KRUSKAL-WALLIS H TEST" & vbCrLf
        s = s & vbCrLf
        s = s & "  Ho: Samples came from the same distribution." & vbCrLf
        s = s & "  Ha: Samples came from different distributions." & vbCrLf
        s = s & "      (significance level = " & sSigLevel & ")" & vbCrLf
        s = s & vbCrLf
        s = s & vbCrLf

        sDocu = sDocu & s
    End Sub

    Private Sub writeRank()
        Dim i, j As Integer
        Dim s As String = ""

        s = s & "  RANK TABLE" & vbCrLf
        s = s & vbCrLf
        s = s & "  ------"
        For i = 1 To iGroupSu
            s = s & writeSymbol(8, "-")
        Next
        s = s & vbCrLf
        s = s & "     No "
        For i = 1 To iGroupSu
            s = s & writeStringRight(8, sGroupName(i))
        Next
        s = s & vbCrLf
        s = s & "  ------"
        For i = 1 To iGroupSu
            s = s & writeSymbol(8, "-")
        Next
        s = s & vbCrLf

        ' The table has as many rows as the largest group. Columns of shorter groups are padded
        ' with blanks below their last rank.
        Dim iMaxElement As Integer = iElement(1)
        For i = 2 To iGroupSu
            If iElement(i) > iMaxElement Then iMaxElement = iElement(i)
        Next

        For i = 1 To iMaxElement
            s = s & writeIntegerRight(7, i) & " "
            For j = 1 To iGroupSu
                If i <= iElement(j) Then
                    s = s & writeStringRight(8, sRank(j, i).ToString)
                Else
                    s = s & writeSymbol(8, " ")
                End If
            Next
            s = s & vbCrLf
        Next

        s = s & "  ------"
        For i = 1 To iGroupSu
            s = s & writeSymbol(8, "-")
        Next
        s = s & vbCrLf

        sDocu = sDocu & s
    End Sub

    Private Sub writeRankSum()
        Dim i As Integer
        Dim s As String = ""

        s = s & "    Sum "
        For i = 1 To iGroupSu
            s = s & writeStringRight(8, sRankSum(i).ToString)
        Next
        s = s & vbCrLf

        Dim sMean As Single
        s = s & "   Mean "
        For i = 1 To iGroupSu
            ' Recomputed from the sums at Single precision for display only. The same values are
            ' held in rankMean.
            sMean = CSng(sRankSum(i) / iElement(i))
            s = s & writeSingleRight(8, 1, sMean)
        Next
        s = s & vbCrLf
        s = s & "  -------"
        For i = 1 To iGroupSu
            s = s & writeSymbol(8, "-")
        Next
        s = s & vbCrLf
        s = s & vbCrLf

        sDocu = sDocu & s
    End Sub

    Private Sub showHvalue()
        Dim i, j As Integer
        Dim s As String = ""

        s = s & "Test Statistic (H)" & vbCrLf
        s = s & vbCrLf
        s = s & "Method 1:" & vbCrLf
        s = s & vbCrLf

        s = s & "  Nu = " & vbCrLf
        For i = 1 To iGroupSu

            s = s & "    " & nX(i) & "(" & writeDD(rankMean(i)) & " - " & writeDD(rankTotMean) & ")^2 "
            If i < iGroupSu Then
                s = s & " +" & vbCrLf
            Else
                s = s & " = " & vbCrLf
            End If
        Next
        s = s & "    " & writeDD(dNum) & vbCrLf
        s = s & vbCrLf

        s = s & "  De = " & vbCrLf
        For i = 1 To iGroupSu
            For j = 1 To iElement(i)

                s = s & "    (" & writeDD(sRank(i, j)) & " - " & writeDD(rankTotMean) & ")^2"
                ' Every term ends with "+" except the last rank of the last group, which ends with
                ' "=" before the total.
                If i < iGroupSu Or j < iElement(i) Then
                    s = s & " +" & vbCrLf
                Else
                    s = s & " = " & vbCrLf
                End If
            Next
        Next
        s = s & "    " & writeDD(dDen) & vbCrLf
        s = s & vbCrLf

        s = s & "  H = (N - 1) * Nu / De" & vbCrLf
        s = s & "    = (" & nT & " - 1) * " & writeDD(dNum) & " / " & writeDD(dDen) & vbCrLf
        s = s & "    = " & writeDD(dH) & vbCrLf
        s = s & vbCrLf

        ' Right-tail chi-square probability of the tie-corrected H with DF degrees of freedom.
        dProb = findRightFromChi(dH, DF)
        Dim x As Double = sSigLevel
        ' The critical value is looked up at sSigLevel with the same DF, so the reader can compare
        ' it with H.
        s = s & "    Critical Value: Chi-Square(" & DF & ", " & sSigLevel & ") = " & writeDD(findChiFromP(x, DF)) & vbCrLf
        s = s & "    P(>H) = " & writeDD(dProb) & vbCrLf
        s = s & vbCrLf

        sDocu = sDocu & s
    End Sub

    Private Sub showHvalueNoTie()
        Dim s As String = ""
        Dim i As Integer

        s = s & "Method 2: (valid only when there is no tie in ranks)" & vbCrLf
        s = s & vbCrLf
        s = s & "    Sum of [n(i) * average rank(i) ^ 2] = " & vbCrLf
        For i = 1 To iGroupSu
            s = s & "        (" & iElement(i) & " * " & sRankSum(i) / iElement(i) & " ^ 2)"
            If i < iGroupSu Then
                s = s & " + " & vbCrLf
            Else
                s = s & vbCrLf
            End If
        Next
        s = s & "      = " & writeDD(dT) & vbCrLf
        s = s & vbCrLf
        s = s & "    DF = " & DF & vbCrLf
        dProb = findRightFromChi(dHnotie, DF)
        s = s & "    H  = 12 / ( " & lTotalNumber & " * (" & lTotalNumber & " + 1) ) * " & writeDD(dT) & " - 3 * (" & lTotalNumber & " + 1) = "
        s = s & writeDD(dHnotie) & vbCrLf
        s = s & vbCrLf
        Dim x As Double = sSigLevel
        s = s & "    Critical Value: Chi-Square(" & DF & ", " & sSigLevel & ") = " & writeDD(findChiFromP(x, DF)) & vbCrLf
        s = s & "    P(>H) = " & writeDD(dProb) & vbCrLf
        s = s & vbCrLf

        sDocu = sDocu & s
    End Sub

    Private Sub sayComments()
        ' A p-value strictly below the level rejects H0. A p-value equal to the level does not.
        If dProb < sSigLevel Then
            sDocu = sDocu & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sDocu = sDocu & "    Samples came from different distributions." & vbCrLf
        Else
            sDocu = sDocu & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sDocu = sDocu & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub copyOldStuff()
        Dim iMaxElement As Integer
        Dim i, j As Integer

        iMaxElement = iElement(1)
        For i = 2 To iGroupSu
            If iElement(i) > iMaxElement Then iMaxElement = iElement(i)
        Next
        ReDim sRankSumOld(iGroupSu)
        ' Sized to the largest group so every group's column fits.
        ReDim dDataOld(iGroupSu, iMaxElement)
        ReDim sRankOld(iGroupSu, iMaxElement)

        For i = 1 To iGroupSu
            For j = 1 To iElement(i)
                dDataOld(i, j) = dData(i, j)
                sRankOld(i, j) = sRank(i, j)
            Next
            sRankSumOld(i) = sRankSum(i)
        Next
        dHOld = dH
    End Sub

    Private Sub doMonteCarloTest()
        Dim s As String = ""
        Dim i, j, k As Integer
        Dim Nsim As Integer = iMonteN
        Dim n As Integer = iTotalElement
        Dim x() As Double

        ' The pool x is filled from index 1 with all observations, group by group.
        ReDim x(n)
        Dim counter As Integer
        counter = 0
        For i = 1 To iGroupSu
            For j = 1 To iElement(i)
                counter = counter + 1
                x(counter) = dData(i, j)
            Next
        Next

        Dim nSuccess As Integer
        nSuccess = 0
        Randomize()
        For i = 1 To Nsim
            For j = 1 To iGroupSu
                For k = 1 To iElement(j)
                    ' Draws an index from 1 to n with replacement. For n=10 and Rnd=0.95,
                    ' Int(10.5) gives 10. Each group keeps its size but is refilled from the
                    ' pooled data, which mimics all samples sharing one distribution.
                    counter = CInt(Int(n * Rnd() + 1!))
                    dData(j, k) = x(counter)
                Next
            Next
            ' Only the ranks, rank sums and tie-corrected H are recomputed for each resample. dH
            ' is overwritten every time, which is why the observed value was saved in dHOld.
            Call makeRank(3, 1)
            Call calcRankSum()
            Call findHvalue()
            If dH >= dHOld Then nSuccess = nSuccess + 1
        Next
        ' The empirical p-value is the share of resamples with H at least as large as the observed
        ' H. For example, 150 of 20000 gives 0.0075.
        dProbMonte = nSuccess / Nsim
        s = s & "BOOTSTRAPPING" & vbCrLf
        s = s & vbCrLf
        s = s & "    Test Statistic: H = " & writeDD(dHOld) & vbCrLf
        s = s & vbCrLf
        s = s & "    Number of Simulations = " & Nsim & vbCrLf
        s = s & "    Number of Successes   = " & nSuccess & vbCrLf
        s = s & vbCrLf
        s = s & "    P(H>=" & writeDD(dHOld) & ") = " & nSuccess & " / " & Nsim & " = " & writeDD(dProbMonte) & vbCrLf
        s = s & vbCrLf

        sDocu = sDocu & s
    End Sub

    Private Sub prepareComments()
        ' Routes the Monte Carlo p-value into dProb so that the following sayComments judges the
        ' resampling result.
        dProb = dProbMonte
    End Sub
End Class
