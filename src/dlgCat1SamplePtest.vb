''' <summary>
''' Runs a one-sample proportion test on a category chosen from the first data column and appends a
''' plain-text report to sDocu. On load it fills the category list and counts matches; the text-box
''' handlers keep iFreq and the shared iLess in step while the user edits. OK runs a fixed chain:
''' findInitialValues and readSigLevel fix the inputs, writeTitle runs first, then one
''' normal-approximation test sets dProb for addComments and sayCI. When iLess is at most 10000,
''' exact tail sums, a two-sided sum, a table and a verdict follow. Each step appends to sDocu, so
''' the call order is the order of the report sections.
''' </summary>
Public Class dlgCat1SamplePtest

    Private sCat As String = "" ' save categorical name
    Private iFreq As Integer = 0 ' sample frequency
    Private dP As Double = 0.0 ' hypothesized proportion
    ''' <summary>
    ''' Taken straight from cboThreeChoice.SelectedIndex, so it follows the order the items are
    ''' added in Load.
    ''' </summary>
    Private iWhichAlternate As Integer = 0 ' 0 : not equal to, 1 : greater than, 2 : less than
    ' sig level and confidence level
    Private sSigLevel, sPercent As Single
    Private dPercent As Double
    ' probability, cumulative probability, p for left end and right end
    Private dProb As Double
    ''' <summary>
    ''' Tail sums filled by findBothEnds. Both include the observed count, so together they exceed
    ''' the full total by that count's term.
    ''' </summary>
    Private dPbiL As Double
    Private dPbiR As Double

    ''' <summary>
    ''' The findPfromNPX value at the observed count, used as the cut-off for the two-sided sum and
    ''' the table marks.
    ''' </summary>
    Private dPfreq As Double
    ' p value for two sided test
    Private dPtwo As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgBinomTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer = 1

        ' Centres the dialog inside frmMain by halving the size difference on each axis.
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        RadioFreq.Checked = True

        With cboCat
            ' get items from 1 step later
            For i = 1 To iHowManySame(1)
                .Items.Add(sSameData(1, i))
            Next i
            .Items.Add("other")

            ' Setting Text raises cboCat_TextChanged, so the counts and labels are already filled
            ' before the explicit findFrequency call below.
            .Text = sSameData(1, 1)
        End With
       
        ' ## selection choise
        With cboThreeChoice
            .Items.Add("is not equal to")
            .Items.Add("is greater than")
            .Items.Add("is less than")
            .Text = "is not equal to"
        End With

        ' ## sig level
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

        ' 0.5 is the default hypothesized proportion, and findInitialValues also falls back to it.
        TextBoxRatio.Text = wDD(0.5)

        lblCat.Text = cboCat.Text
        lblCat2.Text = cboCat.Text

        findFrequency()

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK

        ' ----- input ----------------------

        ' ## find initial values
        findInitialValues()

        ' ## read sig level
        readSigLevel()

        ' ## write title
        writeTitle()

        ' Any index other than 1 or 2 takes the two-sided branch.
        If iWhichAlternate = 1 Then
            testGreaterThan()
        ElseIf iWhichAlternate = 2 Then
            testLessThan()
        Else
            testNotEqualTo()
        End If
        ' ## add comments
        addComments()

        ' say confidence interval
        sayCI()

        ' Above 10000 trials the exact binomial section is left out, and the report keeps only the
        ' normal approximation and the interval.
        If iLess > 10000 Then
        Else
            ' ## find both ends
            findBothEnds()

            ' ## find p value for two tailed
            findPforTwoTailed()

            ' ## make prob table
            makeProbTable()

            ' ## say comments
            sayComments()

        End If

        ' ## write the results
        writeTheResults()

        Me.Close()

    End Sub

    Private Sub readSigLevel()


        ' A choice that cannot be parsed is passed 0.05 as the fallback, which
        ' changePercent2Decimal receives as its second argument.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        sPercent = 100 - sSigLevel * 100
        dPercent = sPercent

    End Sub

    Private Sub findFrequency()

        Dim i As Integer
        Dim sTemp As String

        ' Compared after trimming, and the match must be exact, so case or inner spaces must agree
        ' with sData.
        sTemp = Trim(cboCat.Text)
        iFreq = 0

        For i = 1 To iElement(1)
            If sTemp = sData(1, i) Then
                iFreq = iFreq + 1
            End If
        Next i

        ' Each assignment raises its TextChanged handler. Writing txtProp makes
        ' txtProp_TextChanged rebuild iFreq from the shown proportion times iLess, so iFreq then
        ' depends on how wDD rounds.
        txtFreq.Text = iFreq
        ' Integer "/" gives a Double here, so iLess of zero shows a non-finite value rather than
        ' throwing.
        txtProp.Text = wDD(iFreq / iLess)
        txtTotal.Text = iLess

        lblP.Text = "Proportion = " & wDD(iFreq / iLess)
        lblF.Text = "Frequency = " & iFreq

    End Sub

    Private Sub TextBoxRatio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxRatio.TextChanged

        lblRatio.Text = TextBoxRatio.Text

    End Sub
    Private Sub findInitialValues()

        Dim i As Integer = 1
        Dim bError As Boolean = False

        Try
            ' Implicit String-to-Integer conversion throws on non-numeric text, which sends
            ' control to the Catch that restores the count from the data.
            iLess = txtTotal.Text
            If RadioFreq.Checked Then
                iFreq = txtFreq.Text
            Else
                ' In proportion mode the count is the proportion times the total, rounded on
                ' assignment to Integer; for example, 0.35 with 20 gives 7.
                iFreq = Val(numCP(txtProp.Text)) * iLess
            End If

            ' A frequency above the total is replaced by the first stored count and the full
            ' element count, not clipped.
            If iFreq > iLess Then
                iFreq = iSameData(1, 1)
                iLess = iElement(1)
            End If
        Catch e As Exception
            iLess = iElement(1)
            findFrequency()
        End Try

        sCat = cboCat.Text

        dP = Val(numCP(TextBoxRatio.Text))
        ' Any value outside the open interval 0 to 1 is replaced by 0.5, which keeps the standard
        ' error below positive.
        If Not IsNumeric(dP) Or dP <= 0 Or dP >= 1 Then
            dP = 0.5
        End If

        iWhichAlternate = cboThreeChoice.SelectedIndex

    End Sub

    Private Sub writeTitle()

        Dim sTemp As String = ""

        sTemp += "ONE SAMPLE PROPORTION TEST" & vbCrLf
        sTemp += vbCrLf

        sTemp += "    Observed Proportion = Freq / Total N = " & iFreq & " / " & iLess
        sTemp += " = " & writeDD(iFreq / iLess) & vbCrLf
        sTemp += vbCrLf
        ' dP is printed unformatted, while the observed proportion goes through writeDD.
        sTemp += "    Ho: The population proportion of '" & sCat & "' is equal to " & dP & vbCrLf
        sTemp += "    Ha: The population proportion of '" & sCat & "' " & cboThreeChoice.Text & _
         " " & dP & vbCrLf
        sTemp += vbCrLf
        sTemp += vbCrLf

        sDocu += sTemp

    End Sub

    Private Sub testGreaterThan()

        Dim sTemp As String = ""
        Dim i2Less, i, j As Integer
        Dim dSum, dSumTemp, dPtemp As Double
        Dim dSigLevelZ, dDistanceZ, dZ As Double

        i2Less = iLess
        dSigLevelZ = sSigLevel

        dSum = 0
        dSumTemp = 0

        j = 0
        ' Only dDistanceZ and its tail area reach dProb and the report.
        For j = iFreq To i2Less
            dSum += findPfromNPX(iLess, dP, j)
        Next j

        ' find Z
        dDistanceZ = (iFreq / iLess - dP) / (dP * (1 - dP) / iLess) ^ 0.5
        dSumTemp = findRightFromZ(dDistanceZ)

        sTemp += "Using Normal Approximation" & vbCrLf & vbCrLf
        sTemp += "    Critical Value: Z(" & sSigLevel & ") = " & writeDD(findZfromRight(dSigLevelZ)) & vbCrLf
        sTemp += "    Z = " & showHowToFindZ(iFreq) & " = " & writeDD(dDistanceZ) & vbCrLf
        sTemp += "    P(Z > " & writeDD(dDistanceZ) & ") = " & writeDD(dSumTemp) & vbCrLf

        sTemp += vbCrLf

        dProb = dSumTemp
        sDocu += sTemp

    End Sub

    Private Sub testLessThan()

        Dim sTemp As String = ""
        Dim i2Less, i, j As Integer
        Dim dSum, dPtemp As Double
        Dim dSigLevelZ, dDistanceZ As Double
        Dim dZ As Double

        i2Less = iLess
        dSigLevelZ = sSigLevel

        dSum = 0
        j = 0

        ' Only dDistanceZ reaches dProb and the report.
        For j = 0 To iFreq
            dSum += findPfromNPX(iLess, dP, j)
        Next j

        ' find Z
        dDistanceZ = (iFreq / iLess - dP) / (dP * (1 - dP) / iLess) ^ 0.5
        dZ = findLeftFromZ(dDistanceZ)

        sTemp += "Using Normal Approximation" & vbCrLf & vbCrLf
        sTemp += "    Critical Value: Z(" & sSigLevel & ") = " & writeDD(findZfromLeft(dSigLevelZ)) & vbCrLf
        sTemp += "    Z = " & showHowToFindZ(iFreq) & " = " & writeDD(dDistanceZ) & vbCrLf
        sTemp += "    P(Z < " & writeDD(dDistanceZ) & ") = " & writeDD(dZ) & vbCrLf

        sTemp += vbCrLf

        dProb = dZ
        sDocu += sTemp

    End Sub

    Private Sub testNotEqualTo()

        Dim sTemp As String = ""
        Dim i, j As Integer
        Dim i2Less As Integer
        Dim dSum, dSumTemp, dSumTotal As Double
        Dim dPtemp As Double
        Dim dSigLevelZ, dDistanceZL, dDistanceZR As Double
        Dim dZl, dZr As Double
        Dim iL, iR As Integer

        i2Less = iLess
        dSigLevelZ = sSigLevel

        dSum = 0

        dSumTotal = 0
        dDistanceZL = 0
        dDistanceZR = 0
        dZl = 0
        dZr = 0
        j = 0

        ' Reflects the observed count about the expected count dP times n so that both tails are
        ' summed. For 14 of 20 at dP 0.5: 14 is not below 10, so iL = 6 and iR = 14. A non-whole
        ' mirror is rounded on assignment to Integer.
        If iFreq < dP * i2Less Then
            iL = iFreq
            iR = 2 * dP * i2Less - iFreq
        Else
            iL = 2 * dP * i2Less - iFreq
            iR = iFreq
        End If

        'find Z
        dZl = (iL / i2Less - dP) / (dP * (1 - dP) / i2Less) ^ 0.5
        dZr = (iR / i2Less - dP) / (dP * (1 - dP) / i2Less) ^ 0.5
        ' Two-sided p is the left area below Z_LEFT plus the right area above Z_RIGHT, and dProb
        ' takes that sum.
        dSumTotal = findLeftFromZ(dZl)
        dSumTotal += findRightFromZ(dZr)

        sTemp += "Using Normal Approximation" & vbCrLf & vbCrLf
        ' Both critical values use half of the significance level, one from each tail.
        sTemp += "    Critical Value: Z(" & writeDD(sSigLevel / 2) & ") = " & writeDD(findZfromLeft(sSigLevel / 2))
        sTemp += ", Z(" & writeDD(sSigLevel / 2) & ") = " & writeDD(findZfromRight(sSigLevel / 2)) & vbCrLf
        sTemp += "    Z_LEFT = " & showHowToFindZ(iL) & " = " & writeDD(dZl) & vbCrLf
        sTemp += "    Z_RIGHT = " & showHowToFindZ(iR) & " = " & writeDD(dZr) & vbCrLf
        sTemp += "    P(Z < " & writeDD(dZl) & " or Z > " & writeDD(dZr) & ") = " & writeDD(dSumTotal) & vbCrLf
        sTemp += vbCrLf

        dProb = dSumTotal
        sDocu += sTemp

    End Sub

    Private Sub addComments()

        Dim sTemp As String = ""

        ' Compares the normal-approximation p-value with the chosen level. The message prints the
        ' text box contents rather than dP, so a value reset to 0.5 is not shown here.
        If dProb < sSigLevel Then
            sTemp += "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            If (iWhichAlternate = 1) Then
                sTemp += "    The proportion is greater than " & TextBoxRatio.Text
            ElseIf (iWhichAlternate = 2) Then
                sTemp += "    The proportion is less than " & TextBoxRatio.Text
            Else
                sTemp += "    The proportion is not equal to " & TextBoxRatio.Text
            End If
            sTemp += "." & vbCrLf
        Else
            sTemp += "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sTemp += "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If

        sTemp += vbCrLf
        sTemp += vbCrLf

        sDocu += sTemp

    End Sub

    Private Sub sayCI()

        Dim sTemp As String = ""
        ' This local dP shadows the field: here it is the observed proportion, as confidence
        ' intervals use it for the standard error.
        Dim dZ, dP, dMOE, dSE, dLeft, dRight, dSigLevel2 As Double

        dP = iFreq / iLess
        dSigLevel2 = sSigLevel / 2
        dZ = findZfromRight(dSigLevel2)
        ' For 14 of 20 at 5%: dSE = sqrt(0.7 * 0.3 / 20) = 0.1025, so with the z value from
        ' findZfromRight at 0.025 the interval comes out near (0.499, 0.901).
        dSE = (dP * (1 - dP) / iLess) ^ 0.5
        ' Despite its name, dMOE holds the confidence percent, 95 for a 0.05 level, and labels the
        ' heading.
        dMOE = 100 * (1 - sSigLevel)

        sTemp += "  " & writeDD(dMOE) & "% Confidence Interval of Population Proportion" & vbCrLf & vbCrLf
        sTemp += "    " & writeDD(dP) & " +- (" & writeDD(dZ) & ")(" & writeDD(dSE) & ") = " & vbCrLf
        sTemp += "    " & writeDD(dP) & " +- " & writeDD(dZ * dSE) & " = " & vbCrLf
        dLeft = dP - dZ * dSE
        dRight = dP + dZ * dSE

        ' if less than 0 then set to 0, over 1 then set to 1
        If dLeft < 0 Then
            dLeft = 0
        End If
        If dRight > 1 Then
            dRight = 1
        End If

        sTemp += "    (" & writeDD(dLeft) & ", " & writeDD(dRight) & ")" & vbCrLf
        sTemp += vbCrLf
        sTemp += vbCrLf
        sDocu += sTemp

    End Sub

    Private Sub findBothEnds()

        Dim i, j As Integer

        dPbiL = 0
        dPbiR = 0

        ' compute Al
        For j = 0 To iFreq
            dPbiL += findPfromNPX(iLess, dP, j)
        Next j

        ' compute Ar
        For j = iFreq To iLess
            dPbiR += findPfromNPX(iLess, dP, j)
        Next j


    End Sub

    Private Sub findPforTwoTailed()

        Dim dPi As Double
        Dim j As Integer

        ' Every outcome no more likely than the observed count is added, the observed count
        ' included. The small margin keeps an equally likely outcome, such as the mirror count
        ' when dP is 0.5, whose probability differs only by rounding. The * and ** marks in the
        ' table follow the same rule.
        dPfreq = findPfromNPX(iLess, dP, iFreq)

        ' find p value two tailed
        dPtwo = 0

        ' Visits every count from 0 to n once, so the sum runs over the whole support.
        For j = 0 To iLess
            dPi = findPfromNPX(iLess, dP, j)
            If dPi <= dPfreq * (1 + 0.0000001) Then
                dPtwo += dPi
            End If
        Next j

    End Sub

    Private Sub makeProbTable()

        Dim sTemp As String = ""
        Dim i As Integer

        ' A local dProb, so the field holding the normal-approximation p-value is left as it was
        ' while the table is built.
        Dim dProb As Double = 0
        Dim dSum As Double = 0

        ' Recomputed the same way as in findPforTwoTailed, so the marks agree with dPtwo even if
        ' that step is skipped.
        dPfreq = findPfromNPX(iLess, dP, iFreq)

        sTemp += "Using Binomial Distribution" & vbCrLf
        sTemp += vbCrLf

        ' The table is written only for fewer than 100 trials, though the p-values are still
        ' computed up to 10000.
        If iLess < 100 Then
            sTemp += "                   Prob        C.Prob" & vbCrLf
            sTemp += "  -----------------------------------" & vbCrLf
            For i = 0 To iLess

                dProb = findPfromNPX(iLess, dP, i)
                dSum += dProb
                sTemp += "  P(freq = " & writeIntegerRight(2, i) & ") = " & writeD4R(6, dProb)
                ' ** marks the observed count. * marks outcomes no more likely than it, so the
                ' marked rows sum to the two-sided exact p-value.
                If i = iFreq Then
                    sTemp += "  **"
                ElseIf dProb <= dPfreq * (1 + 0.0000001) Then
                    sTemp += "  * "
                Else
                    sTemp += "    "
                End If
                ' The last column is the running total, so its final row equals the Sum line.
                sTemp += writeD4R(10, dSum) & vbCrLf
            Next i
            sTemp += "  -----------------------------------" & vbCrLf
            sTemp += "           Sum = " & writeD4R(6, dSum) & vbCrLf
            sTemp += vbCrLf
        End If

        sDocu += sTemp

    End Sub

    Private Sub sayComments()

        Dim sTemp As String = ""

        ' Each alternative reports its own exact value: right tail, left tail or the two-sided
        ' sum.
        If (iWhichAlternate = 1) Then
            sTemp += "  p-value = " & wDD(dPbiR) & "  (sum of all * and ** in the second half)" & vbCrLf
            If dPbiR < sSigLevel Then
                sTemp += "  --> Reject the null hypothesis." & vbCrLf
                sTemp += "  --> True proportion is greater than " & wDD(dP) & vbCrLf
            Else
                sTemp += "  --> Cannot reject the null hypothesis" & vbCrLf
                sTemp += vbCrLf
            End If
        ElseIf (iWhichAlternate = 2) Then
            sTemp += "  p-value = " & wDD(dPbiL) & "  (sum of all * and ** in the first half)" & vbCrLf
            If dPbiL < sSigLevel Then
                sTemp += "  --> Reject the null hypothesis." & vbCrLf
                sTemp += "  --> True proportion is less than " & wDD(dP) & vbCrLf
            Else
                sTemp += "  --> Cannot reject the null hypothesis" & vbCrLf
                sTemp += vbCrLf
            End If
        Else
            sTemp += "  p-value = " & wDD(dPtwo) & "  (sum of all * and **)" & vbCrLf
            If dPtwo < sSigLevel Then
                sTemp += "  --> Reject the null hypothesis." & vbCrLf
                sTemp += "  --> True proportion is not equal to " & wDD(dP) & vbCrLf
            Else
                sTemp += "  --> Cannot reject the null hypothesis" & vbCrLf
                sTemp += vbCrLf
            End If
        End If

        sTemp += vbCrLf
        sTemp += vbCrLf

        sDocu += sTemp

    End Sub

    Private Sub txtFreq_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFreq.TextChanged


        Try
            ' Non-numeric text throws on conversion and the handler returns early, leaving iFreq
            ' and the label unchanged.
            iFreq = txtFreq.Text
            lblP.Text = "Proportion = " & wDD(iFreq / iLess)
        Catch e1 As Exception
            Exit Sub
        End Try
    End Sub

    Private Sub txtProp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProp.TextChanged

        Try
            ' Rebuilds the count from the proportion on each edit, including the edits made by
            ' findFrequency and txtTotal_TextChanged.
            iFreq = Val(numCP(txtProp.Text)) * iLess
            lblF.Text = "Frequency = " & iFreq
        Catch e1 As Exception
            Exit Sub
        End Try

    End Sub

    Private Sub txtTotal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTotal.TextChanged

        Try
            ' Changing iLess here changes the shared total that every later calculation and report
            ' line reads.
            iLess = txtTotal.Text
            lblP.Text = "Proportion = " & wDD(iFreq / iLess)
            ' Writing txtProp raises txtProp_TextChanged, which rebuilds iFreq from this rounded
            ' proportion and the new total.
            txtProp.Text = wDD(iFreq / iLess)
        Catch e1 As Exception
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Builds the displayed Z formula for a given count, using the same terms as the calculation:
    ''' the count over iLess, dP, and iLess under the square root.
    ''' </summary>
    Function showHowToFindZ(ByVal iTemp As Integer) As String

        Dim sTemp As String = ""

        sTemp += "("
        sTemp += writeDD(iTemp / iLess).ToString & " - "
        sTemp += writeDD(dP).ToString & ") / ("
        sTemp += writeDD(dP).ToString & " * (1 - "
        sTemp += writeDD(dP).ToString & ") / "
        sTemp += iLess.ToString & ") ^ 0.5"

        Return sTemp

    End Function

    Private Sub cboCat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCat.TextChanged

        ' Recounts the new category at once, which also overwrites any frequency, proportion or
        ' total the user typed.
        findFrequency()

        lblCat.Text = cboCat.Text
        lblCat2.Text = cboCat.Text

    End Sub

    Private Sub RadioFreq_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioFreq.CheckedChanged

        ' The two radio handlers each set both boxes, so only the box for the chosen input mode
        ' can be edited, whichever event fires first.
        If RadioFreq.Checked Then
            txtFreq.Enabled = True
            txtProp.Enabled = False
        Else
            txtFreq.Enabled = False
            txtProp.Enabled = True
        End If
    End Sub

    Private Sub RadioProp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioProp.CheckedChanged

        If RadioProp.Checked Then
            txtFreq.Enabled = False
            txtProp.Enabled = True
        Else
            txtFreq.Enabled = True
            txtProp.Enabled = False
        End If
    End Sub
End Class
