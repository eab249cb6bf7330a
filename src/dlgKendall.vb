''' <summary>
''' Computes Kendall's coefficient of concordance W from the shared rank matrix sRank, whose first
''' index is the ranker and second the subject, and appends a plain-text report to the shared sDocu
''' string. OK_Button_Click drives a fixed sequence: rank totals and squared deviations per subject,
''' then a per-ranker sorted copy for counting ties, then W, which feeds both a chi-squared and an F
''' significance test. The steps pass results to each other only through class fields, so the call
''' order matters. Totals must be zeroed before they are accumulated, ties counted before W is
''' found, and W found before either test. A second route to W, from the squared rank totals, is
''' printed alongside for comparison.
''' </summary>
Public Class dlgKendall

    ''' <summary>
    ''' iGroup is the number of rankers and iEle the number of subjects, both copied from shared
    ''' counts in makeReDim; most calculations index sRank(ranker, subject) with them.
    ''' </summary>
    Dim iGroup As Integer
    Dim iEle As Integer
    ''' <summary>
    ''' Chosen significance level as a fraction; dSigLevel holds the same value as a Double for the
    ''' p-value comparisons.
    ''' </summary>
    Dim sSigLevel As Single
    Dim sRankSum As Single
    Dim sAverageRank As Single
    Dim sSSDiffHap As Single
    Dim sW As Single
    ''' <summary>
    ''' Per-subject rank totals and their squared deviations from the mean total, indexed 1 to iEle
    ''' with slot 0 unused.
    ''' </summary>
    Dim sTotalRank() As Single
    Dim sSSDiff() As Single
    ''' <summary>
    ''' Sum over rankers of t^3 - t for every run of t tied ranks; it stays zero when no ranker
    ''' gives a tie.
    ''' </summary>
    Dim dTie As Double
    Dim dNum, dDen, dW As Double
    Dim dNum2, dDen2, dW2 As Double
    ''' <summary>
    ''' Copy of sRank with each ranker's row sorted ascending, so equal ranks sit next to each other
    ''' for tie counting.
    ''' </summary>
    Dim rankS(,) As Double
    Dim dSigLevel As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Call activateOtherForms()
        ' Unlike OK, Cancel appends nothing to sDocu and instead resets it to empty before
        ' closing.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgKendall_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Runs on every way the dialog goes away, including the window's close box, so other forms
        ' are reactivated even when neither button is used.
        Call activateOtherForms()
    End Sub

    Private Sub dlgKendall_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .MdiParent = frmMain
            ' Centres the dialog in the main window; the halved differences are Doubles, rounded
            ' when stored in Top and Left.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' Only three levels are offered, with 5% preselected; readSigLevel converts the chosen
        ' text later.
        With Me.cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Call activateOtherForms()

        ' Each step reads fields set by earlier ones, so this order must hold: initializeVariables
        ' before findTotalRanks, findTotalRanks before findSumOfSquareDiff, makeSortedRank before
        ' findTieCorrection, which must come before findW and showRankTable, and findW before both
        ' tests.
        Call readSigLevel()
        Call makeReDim()
        Call makeRank(3, 2)
        Call showSubjectRank()
        Call initializeVariables()
        Call findTotalRanks()
        Call findSumOfSquareDiff()
        Call makeSortedRank()
        Call findTieCorrection()
        Call findW()
        Call writeTitle()
        Call writeRank()
        Call writeWvalue()
        Call writetitle2()
        Call showRankTable()
        Call testForW()
        Call findPfromChi()
        Call findPfromF()
        Call writeTheResults()
        Me.Close()

        ' Focus moves to the document window's text box once the dialog has closed.
        frmDocu.richText.Focus()
    End Sub

    Private Sub readSigLevel()
        ' The combo text goes through changePercent2Decimal with 0.05 as its second argument; the
        ' Single is kept for printing and the Double copy for comparing p-values.
        sSigLevel = changePercent2Decimal(Me.cboSigLevel.Text, 0.05)
        dSigLevel = sSigLevel
    End Sub

    Private Sub makeReDim()
        iGroup = iGroupSu
        ' The first entry of iElement becomes the subject count for every ranker; arrays sized
        ' iEle have indices 0 to iEle, and only 1 to iEle are used.
        iEle = iElement(1)
        ReDim sTotalRank(iEle)
        ReDim sSSDiff(iEle)
    End Sub

    Private Sub showSubjectRank()
        Dim i, j, h As Integer
        Dim iMaxLeng, iRank As Integer
        Dim sTemp As String
        Dim chTable(,) As String

        ' Rank k is drawn in column 2k - 1, leaving a blank column between ranks, so rank iLess
        ' lands in the last column 2 * iLess - 1.
        iMaxLeng = 2 * iLess - 1
        ReDim chTable(iLess, iMaxLeng)
        sTemp = ""

        For i = 1 To iLess
            For j = 1 To iMaxLeng
                chTable(i, j) = " "
            Next
        Next

        ' For each subject h, every ranker's rank puts a star in that subject's row. Rankers
        ' giving the same rank share one star, and a fractional rank is converted to Integer
        ' before its column is found. Example: ranks 1, 1, 3 for a subject give stars in columns 1
        ' and 5.
        For h = 1 To iLess
            For j = 1 To iGroupSu
                iRank = sRank(j, h)
                chTable(h, 2 * iRank - 1) = "*"
            Next
        Next

        sTemp = sTemp & "RANK DISTRIBUTION" & vbCrLf & vbCrLf
        sTemp = sTemp & "             Rank" & vbCrLf
        sTemp = sTemp & "             "
        For j = 1 To iLess
            sTemp = sTemp & writeIntegerLeft(2, j)
        Next
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & "   --------+-"
        For i = 1 To iMaxLeng
            sTemp = sTemp & "-"
        Next
        sTemp = sTemp & "-+" & vbCrLf

        For h = 1 To iLess
            sTemp = sTemp & "    Subj" & writeIntegerRight(2, h) & " | "
            For i = 1 To iMaxLeng
                sTemp = sTemp & chTable(h, i)
            Next
            sTemp = sTemp & " | " & vbCrLf
        Next

        sTemp = sTemp & "   --------+-"
        For i = 1 To iMaxLeng
            sTemp = sTemp & "-"
        Next
        sTemp = sTemp & "-+" & vbCrLf

        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf
        sDocu = sDocu & sTemp
    End Sub

    Private Sub initializeVariables()
        Dim i As Integer
        ' Reset on every run because findTotalRanks and findSumOfSquareDiff add into these fields
        ' rather than assigning them.
        For i = 1 To iEle
            sTotalRank(i) = 0
            sSSDiff(i) = 0
        Next
        sRankSum = 0
        sAverageRank = 0
        sSSDiffHap = 0
        sW = 0
    End Sub

    Private Sub findTotalRanks()
        Dim i, j As Integer
        For j = 1 To iGroup
            For i = 1 To iEle
                sTotalRank(i) = sTotalRank(i) + sRank(j, i)
                sRankSum = sRankSum + sRank(j, i)
            Next i
        Next j
        ' Example: 3 rankers each ranking 4 subjects 1 to 4 without ties give sRankSum = 3 * 10 =
        ' 30 and sAverageRank = 30 / 4 = 7.5.
        sAverageRank = sRankSum / iEle
    End Sub

    Private Sub findSumOfSquareDiff()
        Dim i As Integer
        For i = 1 To iEle
            ' Example: totals 3, 6, 9, 12 with mean 7.5 give squares 20.25, 2.25, 2.25, 20.25, so
            ' sSSDiffHap = 45.
            sSSDiff(i) = (sAverageRank - sTotalRank(i)) ^ 2
            sSSDiffHap = sSSDiffHap + sSSDiff(i)
        Next
    End Sub

    Private Sub makeSortedRank()
        Dim i, j, h As Integer
        Dim dTemp As Double

        ReDim rankS(iGroup, iEle)

        For i = 1 To iGroup
            For j = 1 To iEle
                rankS(i, j) = sRank(i, j)
            Next j
        Next i

        ' Exchange sort per ranker: each position j is swapped with any later smaller value,
        ' leaving the row ascending. sRank itself is untouched, so the printed tables keep the
        ' original order.
        For i = 1 To iGroup
            For j = 1 To iEle - 1
                For h = j + 1 To iEle
                    If rankS(i, j) > rankS(i, h) Then
                        dTemp = rankS(i, j)
                        rankS(i, j) = rankS(i, h)
                        rankS(i, h) = dTemp
                    End If
                Next h
            Next j
        Next i
    End Sub


    Private Sub findTieCorrection()
        Dim i, j As Integer
        Dim iCount, iSum As Integer
        Dim dTemp As Double

        dTie = 0
        ' Scans each sorted row for runs of equal neighbours and adds t^3 - t when a run of length
        ' t > 1 ends; the check after the inner loop closes a run that reaches the last subject.
        ' Example: sorted row 1, 2.5, 2.5, 4 has one run of 2, contributing 8 - 2 = 6.
        For i = 1 To iGroup
            iCount = 1
            iSum = 0
            For j = 1 To iEle - 1
                If rankS(i, j) = rankS(i, j + 1) Then
                    iCount = iCount + 1
                Else
                    ' iCount is an Integer, so > 1.5 means a run of at least two equal ranks.
                    If iCount > 1.5 Then
                        iSum = iSum + iCount ^ 3 - iCount
                        iCount = 1
                    End If
                End If
            Next j
            If iCount > 1.5 Then
                iSum = iSum + iCount ^ 3 - iCount
            End If
            dTemp = iSum
            dTie = dTie + dTemp
        Next i

    End Sub


    Private Sub writeTitle()
        Dim i As Integer
        Dim sTemp As String

        sTemp = ""
        sTemp = sTemp & "KENDALL COEFFICIENT OF CONCORDANCE" & vbCrLf & vbCrLf
        sTemp = sTemp & "  "
        ' Rule widths grow with iGroup so they span one rank column per ranker plus the Sum and SS
        ' columns.
        For i = 1 To iGroup
            sTemp = sTemp & "--------"
        Next
        sTemp = sTemp & writeSymbol(20, "-") & vbCrLf
        sTemp = sTemp & "          Rank" & vbCrLf
        sTemp = sTemp & "         "
        For i = 1 To iGroup
            sTemp = sTemp & "------"
        Next
        sTemp = sTemp & writeSymbol(20, " ") & vbCrLf
        sTemp = sTemp & "       "
        For i = 1 To iGroup
            sTemp = sTemp & writeStringRight(4, "R") & writeIntegerLeft(2, i)
        Next
        sTemp = sTemp & writeStringRight(9, "Sum") & writeStringRight(10, "SS") & vbCrLf
        sTemp = sTemp & "  "
        For i = 1 To iGroup
            sTemp = sTemp & "--------"
        Next
        sTemp = sTemp & "-------------------" & vbCrLf
        sDocu = sDocu & sTemp
    End Sub

    Private Sub writeRank()
        Dim i, j As Integer
        Dim sTemp As String

        sTemp = ""
        ' One line per subject, listing each ranker's rank of it, then its total and squared
        ' deviation.
        For i = 1 To iEle
            sTemp = sTemp & "   S" & writeIntegerLeft(2, i)
            For j = 1 To iGroup
                sTemp = sTemp & writeStringRight(6, sRank(j, i).ToString)
            Next
            sTemp = sTemp & writeStringRight(10, sTotalRank(i).ToString)
            sTemp = sTemp & writeStringRight(10, sSSDiff(i).ToString)
            sTemp = sTemp & vbCrLf
        Next
        sTemp = sTemp & "  "
        For i = 1 To iGroup
            sTemp = sTemp & "--------"
        Next
        sTemp = sTemp & "-------------------" & vbCrLf
        ' Padding of six characters per ranker lines up the sum and mean under the Sum column.
        sTemp = sTemp & "  Sum " & writeSymbol(iGroup * 6, " ")
        sTemp = sTemp & writeStringRight(10, sRankSum.ToString)
        sTemp = sTemp & writeSingleRight(10, 2, sSSDiffHap)
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & "  Mean" & writeSymbol(iGroup * 6, " ")
        sTemp = sTemp & writeSingleRight(10, 1, sAverageRank)
        sTemp = sTemp & writeSymbol(10, " ")
        sTemp = sTemp & vbCrLf & vbCrLf

        sDocu = sDocu & sTemp
    End Sub

    Private Sub findW()
        ' W = 12S / (m^2(n^3 - n) - mT), with m rankers, n subjects, S the summed squared
        ' deviations and T the tie sum. Example: m = 3, n = 4, S = 45, T = 0 gives 540 / 540 = 1,
        ' which is perfect agreement.
        sW = 12.0 * (sSSDiffHap) / ((iGroup ^ 2) * ((iEle ^ 3) - iEle) - iGroup * dTie)
    End Sub

    Private Sub writeWvalue()
        ' Prints the formula with the actual values substituted, followed by the result.
        sDocu = sDocu & "    W = 12 * " & sSSDiffHap & " / [" & iGroup & " ^ 2 * (" & _
        iEle & " ^ 3 - " & iEle & ") - " & iGroup & " * " & writeDD(dTie) & "]" & vbCrLf & _
        "      = " & writeDD(sW) & vbCrLf
        sDocu = sDocu & vbCrLf & vbCrLf
    End Sub

    Private Sub writetitle2()
        Dim sTemp As String
        sTemp = ""
        sTemp = sTemp & "KENDALL COEFFICIENT OF CONCORDANCE (Method 2)" & vbCrLf & vbCrLf
        sDocu = sDocu & sTemp
    End Sub

    Private Sub showRankTable()
        Dim i, j As Integer
        Dim sTemp As String
        Dim dRank() As Double
        Dim dPartSum, dFullSum As Double

        sTemp = ""

        sTemp = sTemp & "            Subject" & vbCrLf
        sTemp = sTemp & "          +"
        For i = 1 To iLess
            sTemp = sTemp & "------"
        Next
        sTemp = sTemp & "-" & vbCrLf
        sTemp = sTemp & "  Rankers | "
        For i = 1 To iLess
            sTemp = sTemp & "   S" & writeIntegerLeft(2, i)
        Next
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & "  --------+"
        For i = 1 To iLess
            sTemp = sTemp & "------"
        Next
        sTemp = sTemp & "-" & vbCrLf
        ' This table and the totals below use iLess subjects and iGroupSu rankers directly, not
        ' iEle and iGroup.
        For i = 1 To iGroupSu
            sTemp = sTemp & "     R" & writeIntegerLeft(2, i) & "  |"
            For j = 1 To iLess
                sTemp = sTemp & writeStringRight(6, sRank(i, j).ToString)
            Next
            sTemp = sTemp & vbCrLf
        Next
        sTemp = sTemp & "  --------+"
        For i = 1 To iLess
            sTemp = sTemp & "------"
        Next
        sTemp = sTemp & "-" & vbCrLf

        ReDim dRank(iLess)
        dFullSum = 0
        ' Ti is subject j's rank total over all rankers; dFullSum collects the Ti^2 values.
        For j = 1 To iLess
            dRank(j) = 0
            For i = 1 To iGroupSu
                dRank(j) = dRank(j) + sRank(i, j)
            Next
            dFullSum = dFullSum + dRank(j) ^ 2
        Next
        sTemp = sTemp & "     Ti   |"
        For i = 1 To iLess
            sTemp = sTemp & writeStringRight(6, dRank(i).ToString)
        Next
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & "    Sum(Ti^2) = " & dRank(1) & " ^ 2 + ... + " & dRank(iLess) & " ^ 2 = " & writeDD(dFullSum) & vbCrLf & vbCrLf

        ' Alternative form W = (12 * Sum(Ti^2) - 3m^2 n(n + 1)^2) / (m^2(n^3 - n) - mT), reusing
        ' dTie from findTieCorrection. Example: totals 3, 6, 9, 12 give Sum(Ti^2) = 270, so (3240
        ' - 2700) / 540 = 1, matching findW. The result is only printed; the tests use sW.
        dPartSum = (12 * dFullSum) - ((3 * iGroupSu ^ 2) * iLess * (iLess + 1) ^ 2)
        dPartSum = dPartSum / (((iGroupSu ^ 2) * ((iLess ^ 3) - iLess)) - (iGroupSu * dTie))
        sTemp = sTemp & "    W = [12 * " & dFullSum & " - 3 * " & iGroupSu & " ^ 2 * " & iLess & "(" & iLess & " + 1) ^ 2]" & _
               " / [" & iGroupSu & " ^ 2 * (" & iLess & " ^ 3 - " & iLess & ") - " & iGroupSu & " * " & writeDD(dTie) & "]" & vbCrLf & _
               "      = " & writeDD(dPartSum) & vbCrLf
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf

        sDocu = sDocu & sTemp

    End Sub

    Private Sub testForW()
        Dim sTemp As String
        sTemp = ""
        ' Writes only the hypotheses; findPfromChi and findPfromF append the actual tests.
        sTemp = sTemp & "TEST OF SIGNIFICANCE FOR W" & vbCrLf
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & "    Ho: There is no agreement among the rankers." & vbCrLf
        sTemp = sTemp & "    Ha: There is significant agreement among the rankers." & vbCrLf
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf

        sDocu = sDocu & sTemp
    End Sub

    Private Sub findPfromChi()
        Dim df As Integer
        Dim dChi As Double
        Dim sTemp As String
        Dim dChiValue, dLeftP As Double

        df = iEle - 1
        sTemp = ""

        ' Chi-squared statistic m(n - 1)W on n - 1 degrees of freedom; for m = 3, n = 4, W = 1 it
        ' is 9 on 3 df.
        dChi = (iGroup * (iEle - 1)) * sW
        dChiValue = findChiFromP(dSigLevel, df)
        dLeftP = findRightFromChi(dChi, df)

        sTemp = sTemp & "  Milton Friedman's Chi-Squared Test" & vbCrLf & vbCrLf
        sTemp = sTemp & "    ChiSq = " & iGroup & " * (" & _
                iEle & " - 1) * " & writeDD(sW) & " = " & writeDD(dChi) & _
                vbCrLf
        sTemp = sTemp & "    Critical value: ChiSq(" & sSigLevel & ", " & _
                df & ") = " & writeDD(dChiValue) & vbCrLf
        sTemp = sTemp & "    P(>ChiSq) = " & writeDD(dLeftP) & vbCrLf & vbCrLf
        ' The decision compares the right-tail probability with the level, not the statistic with
        ' the printed critical value.
        If dLeftP < dSigLevel Then
            sTemp = sTemp & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sTemp = sTemp & "    There is significant agreement among rankers." & vbCrLf
        Else
            sTemp = sTemp & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sTemp = sTemp & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If

        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf
        sDocu = sDocu & sTemp

    End Sub


    Private Sub findPfromF()
        Dim dF As Double
        Dim iSubject As Integer
        Dim iCombine As Integer
        Dim sTemp As String

        ' Int(2 / iGroup) is 1 for two rankers and 0 for three or more, so the first degrees of
        ' freedom are n - 2 for two rankers and n - 1 otherwise; the second is that times m - 1.
        ' Example: m = 3, n = 4 gives 3 and 6.
        iSubject = iEle - 1 - Int(2 / iGroup)
        iCombine = iSubject * (iGroup - 1)
        Dim fF, fLeft As Double
        sTemp = ""

        ' F = (m - 1)W / (1 - W); at W = 1 the divisor is zero and floating-point division yields
        ' infinity rather than raising an error.
        dF = (iGroup - 1) * sW / (1 - sW)

        fF = findFfromRight(dSigLevel, iSubject, iCombine)
        fLeft = findRightFromF(dF, iSubject, iCombine)
        sTemp = sTemp & "  Using F distribution" & vbCrLf & vbCrLf
        sTemp = sTemp & "    F = (" & iGroup & " - 1) * " & _
                writeDD(sW) & " / (1 - " & writeDD(sW) & ") = " & writeDD(dF) & vbCrLf
        sTemp = sTemp & "    Critical Value: F(" & iSubject & ", " & iCombine & _
                ", " & sSigLevel & ") = " & writeDD(fF) & vbCrLf
        sTemp = sTemp & "    P(>F) = " & writeDD(fLeft) & vbCrLf & vbCrLf
        ' As in the chi-squared test, rejection rests on the right-tail probability falling below
        ' the level.
        If fLeft < dSigLevel Then
            sTemp = sTemp & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sTemp = sTemp & "    There is significant agreement among rankers." & vbCrLf
        Else
            sTemp = sTemp & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sTemp = sTemp & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If

        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf
        sDocu = sDocu & sTemp
    End Sub

End Class
