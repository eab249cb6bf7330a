''' <summary>
''' Runs the sign test for two paired samples, groups 1 and 2 of equal length. D = X1 - X2 for
''' each pair. n (lEle) is the number of pairs with D not zero. TS (lPositive) is the count of
''' positive D, compared against Binomial(n, 0.5).
''' </summary>
Public Class dlgSignTestPaired

    ''' <summary>
    ''' For 0 &lt;= i &lt;= n: dProbability(i) = P(X = i), dProbSumG(i) = P(X &gt;= i), dProbSumL(i)
    ''' = P(X &lt;= i), and dProbSumN(i) is the smaller of the two tails.
    ''' </summary>
    Dim dProbability() As Double, dProbSumN() As Double
    Dim dProbSumG() As Double, dProbSumL() As Double
    ''' <summary>
    ''' Holds the level picked in cboSigLevel until a critical-value routine replaces it with the
    ''' exact binomial tail probability of the rejection region it chose; sayRejectOrNot reports
    ''' that replaced value.
    ''' </summary>
    Dim dSigLevel As Double
    ''' <summary>
    ''' Padded with spaces on both sides because it is placed directly between "Median 1" and
    ''' "Median 2" in the hypothesis and conclusion text.
    ''' </summary>
    Dim cAlt As String
    ''' <summary>
    ''' Both counters are reset in Load and then changed only by countPositiveDifferences, so every
    ''' later routine reads n and TS from here.
    ''' </summary>
    Dim lEle As Long, lPositive As Long
    ''' <summary>
    ''' iWhichAlt is 1 for not equal, 2 for greater and 3 for less. The test rejects when TS &lt;=
    ''' iCriticalValueLeft or TS &gt;= iCriticalValueRight, and a one-sided test pushes its unused
    ''' cutoff out of the range 0..n.
    ''' </summary>
    Dim iWhichAlt As Integer, iCriticalValueLeft As Integer, iCriticalValueRight As Integer

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Call activateOtherForms()
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgSignTestPaired_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        Call activateOtherForms()

    End Sub

    Private Sub dlgSignTestPaired_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Makes the dialog a child of the main window and centres it on that window's current
        ' size.
        Me.MdiParent = frmMain
        With Me
            .Top = CInt((frmMain.Height - .Height) / 2)
            .Left = CInt((frmMain.Width - .Width) / 2)
        End With

        ' show medians
        lblMedian1.Text = wDD(dQuartile(1, 2))
        lblMedian2.Text = wDD(dQuartile(2, 2))

        ' countPositiveDifferences only adds to lPositive and subtracts from lEle, so both must
        ' be reset here before OK runs it.
        lPositive = 0
        ' Starts n at the full number of pairs; tied pairs are subtracted later.
        lEle = iElement(1)

        ' make the cboWhich combo box
        With cboWhich
            .Items.Add("is not equal to")
            .Items.Add("is greater than")
            .Items.Add("is less than")
            ' Setting Text selects the default; readWhichAlt compares against these exact strings,
            ' so the entries must stay in step with it.
            .Text = "is not equal to"
        End With
        ' make the cboSigLevel combo box
        With cboSigLevel
            .Items.Add("About 10%")
            .Items.Add("About 5%")
            .Items.Add("About 1%")
            ' findSigLevel matches these exact strings, and any other text falls back to 5%.
            .Text = "About 5%"
        End With
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Call activateOtherForms()

        ' show data table with means and medians
        Call showTable2MeanMedian()

        ' read which alt
        Call readWhichAlt()

        ' count positive differences
        Call countPositiveDifferences()

        ' get probability of all list
        Call findEachProb()

        ' get default significant level
        Call findSigLevel()

        ' state hypothesis
        Call sayHypothesis()

        ' show distribution of the differences
        Call showDistribution()

        If iWhichAlt = 2 Then ' label gt is selected
            Call findCriticalsWhenGT()
            Call makeGTresult()
        ElseIf iWhichAlt = 3 Then ' label lt is selected
            Call findCriticalsWhenLT()
            Call makeLTresult()
        Else ' label ne is selected
            Call findCriticalsWhenNE()
            Call makeNEresult()
        End If

        ' display test statistic and probability
        Call sayTSandProb()

        ' say reject or not
        Call sayRejectOrNot()

        ' display the result
        Call writeTheResults()

        ' The report has been appended to sDocu piece by piece in the order of the calls above.
        Me.Close()
        frmDocu.richText.Focus()

    End Sub

    Private Sub readWhichAlt()

        If cboWhich.Text = "is greater than" Then
            iWhichAlt = 2
            cAlt = " is greater than "
        ElseIf cboWhich.Text = "is less than" Then
            iWhichAlt = 3
            cAlt = " is less than "
        Else
            ' Any text other than the two one-sided choices counts as the two-sided test.
            iWhichAlt = 1
            cAlt = " is not equal to "
        End If

    End Sub

    Private Sub countPositiveDifferences()
        Dim i As Long

        ' Uses the length of group 1 for both groups, so group 2 must have at least as many
        ' values.
        For i = 1 To iElement(1)
            If dData(1, i) > dData(2, i) Then
                lPositive += 1
            ElseIf dData(1, i) = dData(2, i) Then
                ' A zero difference carries no sign, so it is removed from n.
                lEle -= 1
            End If
        Next i

        ' dProbSumG gets one extra slot so that P(X >= n + 1) = 0 can seed the downward sum.
        ReDim dProbability(lEle), dProbSumG(lEle + 1), dProbSumN(lEle + 1), dProbSumL(lEle + 1)
    End Sub

    ''' <summary>
    ''' Fills the binomial tables for n = lEle and p = 0.5. Example for n = 4: P(X = i) is 1/16,
    ''' 4/16, 6/16, 4/16 and 1/16, so dProbSumG from 4 down to 0 is 1/16, 5/16, 11/16, 15/16 and 1.
    ''' </summary>
    Private Sub findEachProb()
        Dim i As Long

        dProbSumN(0) = 0
        ' Seeds the downward running sum, so that dProbSumG(lEle) = P(X = lEle).
        dProbSumG(lEle + 1) = 0

        ' ge prob
        For i = lEle To 0 Step -1
            dProbability(i) = findPfromNPX(lEle, 0.5, i)
            dProbSumG(i) = dProbSumG(i + 1) + dProbability(i)
        Next i

        ' le prob
        For i = 0 To lEle
            ' With p = 0.5 the distribution is symmetric, so P(X <= i) = P(X >= n - i). For n = 4,
            ' dProbSumL(0) = dProbSumG(4) = 1/16.
            dProbSumL(i) = dProbSumG(lEle - i)
        Next i

        ' ne prob
        For i = 0 To lEle
            If dProbSumL(i) < dProbSumG(i) Then
                dProbSumN(i) = dProbSumL(i)
            Else
                dProbSumN(i) = dProbSumG(i)
            End If
        Next i

    End Sub

    Private Sub findSigLevel()

        If cboSigLevel.Text = "About 10%" Then
            ' This is only a target. The discrete binomial cannot hit it exactly, so a critical
            ' routine later replaces it.
            dSigLevel = 0.1
        ElseIf cboSigLevel.Text = "About 1%" Then
            dSigLevel = 0.01
        Else
            dSigLevel = 0.05
        End If

    End Sub

    ''' <summary>
    ''' Rejection region is X &gt;= iCriticalValueRight, at whichever neighbouring tail lies closer
    ''' to the requested level.
    ''' </summary>
    Private Sub findCriticalsWhenGT()
        Dim i As Long

        iCriticalValueLeft = -1
        ' Walks down from the top tail until the tail first exceeds the level. dProbSumG(0) = 1,
        ' so the loop always stops. Example for n = 10 at 5%: G(9) = 11/1024 ≈ 0.0107 and G(8) =
        ' 56/1024 ≈ 0.0547. The over-shoot is 0.0047 and the under-shoot is 0.0393, so the routine
        ' keeps i = 8 and sets the level to 0.0547.
        For i = lEle To 0 Step -1
            If dProbSumG(i) > dSigLevel Then
                If i < lEle Then
                    If dProbSumG(i) - dSigLevel > dSigLevel - dProbSumG(i + 1) Then
                        dSigLevel = dProbSumG(i + 1)
                        iCriticalValueRight = i + 1
                    Else
                        dSigLevel = dProbSumG(i)
                        iCriticalValueRight = i
                    End If
                Else
                    ' When even P(X = n) exceeds the level, the cutoff n + 1 leaves no rejection
                    ' region, and the level is kept as it was.
                    iCriticalValueRight = i + 1
                End If
                Exit Sub
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Rejection region is X &lt;= iCriticalValueLeft, chosen the same way by walking up through
    ''' the lower tails. For n = 10 at 5% this gives cutoff 2 with level 0.0547. iCriticalValueRight
    ''' = n + 1 turns off the upper side.
    ''' </summary>
    Private Sub findCriticalsWhenLT()
        Dim i As Long

        iCriticalValueRight = lEle + 1
        For i = 0 To lEle
            If dProbSumL(i) > dSigLevel Then
                If i > 0 Then
                    If dProbSumL(i) - dSigLevel > dSigLevel - dProbSumL(i - 1) Then
                        dSigLevel = dProbSumL(i - 1)
                        iCriticalValueLeft = i - 1
                    Else
                        dSigLevel = dProbSumL(i)
                        iCriticalValueLeft = i
                    End If
                Else
                    ' A cutoff of -1 means even P(X = 0) exceeds the level, so no value of TS is
                    ' rejected.
                    iCriticalValueLeft = i - 1
                End If
                Exit Sub
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Half the level goes to each tail. The lower cutoff is chosen as in the one-sided case, and
    ''' the upper cutoff mirrors it by symmetry.
    ''' </summary>
    Private Sub findCriticalsWhenNE()
        Dim i As Long, dTempSigLevel As Double
        Dim bGreater As Boolean

        dTempSigLevel = dSigLevel / 2
        ' Example for n = 10 at 5%, where each tail gets 0.025. L(2) ≈ 0.0547 is the first tail
        ' above it. The over-shoot is 0.0297 and the under-shoot is 0.0143, so the left cutoff is
        ' 1, the level becomes 2 × 0.0107 ≈ 0.0215 and the right cutoff is 10 - 1 = 9.
        For i = 0 To lEle
            If dProbSumL(i) > dTempSigLevel Then
                If i > 0 And i < lEle Then
                    bGreater = dProbSumL(i) - dTempSigLevel > dTempSigLevel - dProbSumL(i - 1)
                    If bGreater = True Then
                        dTempSigLevel = dProbSumL(i - 1)
                        iCriticalValueLeft = i - 1
                    Else
                        dTempSigLevel = dProbSumL(i)
                        iCriticalValueLeft = i
                    End If
                Else
                    If i = 0 Then
                        iCriticalValueLeft = i - 1
                    End If
                    If i = lEle Then
                        iCriticalValueLeft = i + 1
                    End If
                End If
                Exit For
            End If
        Next i
        dSigLevel = 2 * dTempSigLevel
        ' By symmetry, the upper rejection region X >= n - L matches the lower region X <= L.
        iCriticalValueRight = lEle - iCriticalValueLeft

    End Sub

    Private Sub sayHypothesis()
        Dim sTemp As String

        sTemp = ""
        sTemp &= "SIGN TEST FOR THE PAIRED SAMPLES 1 AND 2" & vbCrLf
        sTemp &= vbCrLf
        sTemp &= "  Ho: Median 1 = Median 2" & vbCrLf
        sTemp &= "  Ha: Median 1" & cAlt & "Median 2" & vbCrLf
        ' Shows the wording the user picked, not the adjusted level that sayRejectOrNot prints.
        sTemp &= "      (significance level = " & cboSigLevel.Text & ")" & vbCrLf
        sTemp &= vbCrLf
        sTemp &= vbCrLf

        sDocu &= sTemp

    End Sub

    Private Sub showDistribution()
        Dim i As Integer, iNumGreaterThan As Integer, iEqual As Integer, iNumLessThan As Integer
        Dim sTemp As String

        sTemp = ""
        iNumGreaterThan = 0
        iEqual = 0
        iNumLessThan = 0
        ' Recounts the signs over all pairs, so the total row is the full number of pairs, ties
        ' included, while n excludes the ties.
        For i = 1 To iElement(1)
            If dData(1, i) > dData(2, i) Then
                iNumGreaterThan += 1
            ElseIf dData(1, i) = dData(2, i) Then
                iEqual += 1
            Else
                iNumLessThan += 1
            End If
        Next i

        sTemp &= "  DISTRIBUTION OF DIFFERENCES D = X1 - X2" & vbCrLf & vbCrLf
        sTemp &= "     D           | Frequency   " & vbCrLf
        sTemp &= "    -------------+-------------" & vbCrLf
        sTemp &= "     D < 0       |" & writeIntegerRight(8, iNumLessThan) & vbCrLf
        sTemp &= "     D = 0       |" & writeIntegerRight(8, iEqual) & vbCrLf
        sTemp &= "     D > 0       |" & writeIntegerRight(8, iNumGreaterThan) & vbCrLf
        sTemp &= "    -------------+-------------" & vbCrLf
        sTemp &= "                 |" & writeIntegerRight(8, iElement(1)) & vbCrLf
        sTemp &= vbCrLf & vbCrLf

        sDocu &= sTemp

    End Sub

    ''' <summary>
    ''' Draws 2n + 1 rows. Even rows are the values i/2 = 0..n, and odd rows fall between two
    ''' values. With left cutoff L and right cutoff R, the dashed boundaries sit on rows 2L + 1 and
    ''' 2R - 1. Example: n = 10, L = 1 and R = 9 draw dashes at rows 3 and 17, and mark values 0, 1,
    ''' 9 and 10 as Reject Ho.
    ''' </summary>
    Private Sub makeNEresult()
        Dim sTemp As String
        Dim i As Integer, iTestWithZeroFirstLeft As Integer, iTestWithZeroFirstRight As Integer
        Dim iTestTemp As Integer, iTestEnd As Integer


        sTemp = ""
        iTestWithZeroFirstLeft = 2 * iCriticalValueLeft + 1
        iTestWithZeroFirstRight = 2 * iCriticalValueRight - 1
        iTestTemp = 2 * lPositive
        iTestEnd = 2 * lEle
        For i = 0 To iTestEnd
            If Int(i / 2) = i / 2 Then
                sTemp &= "   " & writeIntegerRight(5, CInt(i / 2)) & "|"
                If i < iTestWithZeroFirstLeft Or i > iTestWithZeroFirstRight Then
                    sTemp &= " Reject Ho "
                Else
                    sTemp &= "           "
                End If
                ' The arrow is placed on the even row 2 × TS, which is the row of value TS.
                If i = iTestTemp Then
                    sTemp &= "  <-- TS = " & lPositive & vbCrLf
                Else
                    sTemp &= vbCrLf
                End If
            Else
                sTemp &= "        |"
                If i = iTestWithZeroFirstLeft Or i = iTestWithZeroFirstRight Then
                    sTemp &= "-----------" & vbCrLf
                ElseIf i < iTestWithZeroFirstLeft Or i > iTestWithZeroFirstRight Then
                    sTemp &= " Reject Ho " & vbCrLf
                Else
                    sTemp &= vbCrLf
                End If
            End If
        Next i

        sTemp &= vbCrLf

        sDocu &= sTemp

    End Sub

    Private Sub makeGTresult()
        Dim sTemp As String
        Dim i As Integer, iTestWithZeroFirstRight As Integer
        Dim iTestTemp As Integer, iTestEnd As Integer


        sTemp = ""
        ' Values at or above R fall on even rows above 2R - 1, so they are marked for rejection.
        ' When R = n + 1, the boundary lies past the last row and nothing is marked.
        iTestWithZeroFirstRight = 2 * iCriticalValueRight - 1
        iTestTemp = 2 * lPositive
        iTestEnd = 2 * lEle
        For i = 0 To iTestEnd
            If Int(i / 2) = i / 2 Then
                sTemp &= "   " & writeIntegerRight(5, CInt(i / 2)) & "|"
                If i > iTestWithZeroFirstRight Then
                    sTemp &= " Reject Ho "
                Else
                    sTemp &= "           "
                End If
                If i = iTestTemp Then
                    sTemp &= "  <-- TS = " & lPositive & vbCrLf
                Else
                    sTemp &= vbCrLf
                End If
            Else
                sTemp &= "        |"
                If i = iTestWithZeroFirstRight Then
                    sTemp &= "-----------" & vbCrLf
                ElseIf i > iTestWithZeroFirstRight Then
                    sTemp &= " Reject Ho " & vbCrLf
                Else
                    sTemp &= vbCrLf
                End If
            End If
        Next i

        sTemp &= vbCrLf

        sDocu &= sTemp
    End Sub

    Private Sub makeLTresult()
        Dim sTemp As String
        Dim i As Integer, iTestWithZeroFirstLeft As Integer
        Dim iTestTemp As Integer, iTestEnd As Integer


        sTemp = ""
        ' Values at or below L fall on even rows below 2L + 1. When L = -1, the boundary is row -1
        ' and nothing is marked.
        iTestWithZeroFirstLeft = 2 * iCriticalValueLeft + 1
        iTestTemp = 2 * lPositive
        iTestEnd = 2 * lEle
        For i = 0 To iTestEnd
            If Int(i / 2) = i / 2 Then
                sTemp &= "   " & writeIntegerRight(5, CInt(i / 2)) & "|"
                If i < iTestWithZeroFirstLeft Then
                    sTemp &= " Reject Ho "
                Else
                    sTemp &= "           "
                End If
                If i = iTestTemp Then
                    sTemp &= "  <-- TS = " & lPositive & vbCrLf
                Else
                    sTemp &= vbCrLf
                End If
            Else
                sTemp &= "        |"
                If i = iTestWithZeroFirstLeft Then
                    sTemp &= "-----------" & vbCrLf
                ElseIf i < iTestWithZeroFirstLeft Then
                    sTemp &= " Reject Ho " & vbCrLf
                Else
                    sTemp &= vbCrLf
                End If
            End If
        Next i

        sTemp &= vbCrLf

        sDocu &= sTemp

    End Sub

    Private Sub sayTSandProb()
        Dim sTemp As String, dTemp As Double
        Dim iTemp2 As Integer, iTemp1 As Integer


        sTemp = ""
        ' iTemp1 and iTemp2 are the smaller and larger of the two sign counts, used to label both
        ' tails of the two-sided probability.
        If lPositive < lEle - lPositive Then
            iTemp1 = CInt(lPositive)
            iTemp2 = CInt(lEle - lPositive)
        Else
            iTemp1 = CInt(lEle - lPositive)
            iTemp2 = CInt(lPositive)
        End If

        sTemp &= "  n  = " & lEle & " (pairs with D not 0)" & vbCrLf
        sTemp &= "  TS = " & lPositive & " (pairs with D > 0)" & vbCrLf
        If iWhichAlt = 2 Then
            sTemp &= "  P(>=" & lPositive & ") = " & writeDD(dProbSumG(lPositive)) & vbCrLf
        ElseIf iWhichAlt = 3 Then
            sTemp &= "  P(<=" & lPositive & ") = " & writeDD(dProbSumL(lPositive)) & vbCrLf
        Else
            ' The two-sided p-value doubles the smaller tail at TS and is capped at 1, because the
            ' middle value is counted in both tails. Example for n = 10, TS = 5: P(<= 5) =
            ' 638/1024, and doubling gives about 1.25, which is shown as 1. For TS = 2, the result
            ' is 2 × 0.0547 ≈ 0.109.
            dTemp = 2 * dProbSumN(lPositive)
            If dTemp > 1 Then
                dTemp = 1
            End If
            sTemp &= "  P(<=" & iTemp1 & ", >=" & iTemp2 & ") = " & writeDD(dTemp) & vbCrLf
        End If
        sTemp &= vbCrLf

        sDocu &= sTemp

    End Sub

    Private Sub sayRejectOrNot()
        Dim sTemp As String

        sTemp = ""
        ' One test covers all three alternatives, because each one-sided routine sets its unused
        ' cutoff where TS cannot reach it: -1 on the left for greater, and n + 1 on the right for
        ' less.
        If lPositive <= iCriticalValueLeft Or lPositive >= iCriticalValueRight Then
            sTemp &= "  Reject the null hypothesis at the " & writeDD(dSigLevel) & " significance level." & vbCrLf
            sTemp &= "  Median 1" & cAlt & "Median 2." & vbCrLf
        Else
            sTemp &= "  Fail to reject the null hypothesis at the " & writeDD(dSigLevel) & " significance level." & vbCrLf
            sTemp &= "  There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sTemp &= vbCrLf

        sDocu &= sTemp
    End Sub

End Class
