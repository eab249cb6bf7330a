''' <summary>
''' Runs a median test on grouped data and appends a plain-text report to sDocu, reading its inputs
''' from shared state (dData, iElement, iGroupSu, iTotalElement, dOverallMedian). OK_Button_Click
''' drives a fixed sequence: read the significance level, show the data and plots, find the overall
''' median, then build a groups-by-2 table of counts at or below and above that median. From that
''' table it computes expected counts, the chi-square statistic, a critical value and a p-value, and
''' states a decision. With exactly two groups it repeats the statistic with Yates' correction. The
''' class-level arrays, kDF, dChiSquare and dProb are written by earlier steps and read by later
''' ones, so the call order matters.
''' </summary>
Public Class dlgMoodsMedian

    ''' <summary>
    ''' Significance level as a fraction, used in the hypothesis text, the critical value lookup and
    ''' both decisions.
    ''' </summary>
    Dim sSigLevel As Single
    ''' <summary>
    ''' Column 1 holds counts at or below the overall median and column 2 counts above it; dCount
    ''' holds the matching expected counts. All arrays are used from index 1, so row and column 0
    ''' stay unused.
    ''' </summary>
    Dim kCount(,) As Integer, dCount(,) As Double, kColsum() As Integer, kRowSum() As Integer
    ''' <summary>
    ''' dChiSquare and dProb are overwritten by the Yates step, so after it they hold only the
    ''' corrected results.
    ''' </summary>
    Dim dChiSquare As Double, dCritVal As Double, dProb As Double
    Dim kDF As Integer

    Private Sub dlgMoodsMedian_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MdiParent = frmMain
        With Me
            ' Centers the dialog inside the main form; the Double quotient is converted implicitly
            ' when assigned to the integer position.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Order is required: the median must exist before counting, the arrays must be sized before
    ''' they are zeroed and filled, and kDF is set in showDF before showCriticalValue and showPvalue
    ''' read it.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        activateOtherForms()
        readSigLevel()

        showDataTable1DwithMedian()
        drawDotPlotInBox(3)
        drawBoxWhiskersInBox(3)

        findOverallMedian()
        showOverallMedian()
        showTitle()
        showHypothesis()
        sayArraySize()
        initializeCount()
        countLessGreater()
        findRowColSum()
        findExpectedValues()
        showMoodsTable()
        showDF()
        showCriticalValue()
        findChiSquare()
        showChiSquare()
        showPvalue()
        sayComment()

        ' Two groups give a 2x2 table with one degree of freedom, the only case where the
        ' continuity correction is added.
        If iGroupSu = 2 Then
            findChiSquareYates()
            showChiSquareYates()
            showPvalueYates()
            sayCommentYates()
        End If

        writeTheResults()
        Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readSigLevel()
        ' Converts the chosen text such as "5%" to a fraction, with 0.05 passed as the second
        ' argument.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05F)
    End Sub

    Private Sub showOverallMedian()
        Dim s As String = ""
        s = s & "  Overall median = " & writeDouble(iDeci, dOverallMedian) & vbCrLf
        s = s & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu & s
    End Sub

    Private Sub showTitle()
        sDocu = sDocu & "MEDIAN TEST (MOOD'S MEDIAN TEST, CHI-SQUARE MEDIAN TEST)" & vbCrLf & vbCrLf
    End Sub

    Private Sub showHypothesis()
        Dim s As String = ""
        s = s & "  Ho: All population medians are equal." & vbCrLf
        s = s & "  Ha: At least one population median is different." & vbCrLf
        ' Prints the Single directly, so 5% appears as 0.05.
        s = s & "      (significance level = " & sSigLevel & ")" & vbCrLf
        s = s & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu & s
    End Sub

    Private Sub sayArraySize()
        ' ReDim discards old contents and sizes each dimension from 0, giving rows 0..iGroupSu and
        ' columns 0..2.
        ReDim kCount(iGroupSu, 2), dCount(iGroupSu, 2)
        ReDim kRowSum(iGroupSu), kColsum(2)
    End Sub

    Private Sub initializeCount()
        Dim i As Integer
        For i = 1 To iGroupSu
            kCount(i, 1) = 0
            kCount(i, 2) = 0
            kRowSum(i) = 0
        Next
        For i = 1 To 2
            kColsum(i) = 0
        Next
    End Sub

    ''' <summary>
    ''' Values equal to the median fall in column 1, so the two column totals can differ. For
    ''' example, 7 values with median 4 and one value exactly 4 give 4 at or below and 3 above.
    ''' </summary>
    Private Sub countLessGreater()
        Dim i As Integer, j As Integer
        For i = 1 To iGroupSu
            For j = 1 To iElement(i)
                If dData(i, j) > dOverallMedian Then
                    kCount(i, 2) = kCount(i, 2) + 1
                Else
                    kCount(i, 1) = kCount(i, 1) + 1
                End If
            Next j
        Next i
    End Sub
    ''' <summary>
    ''' Adds onto the zeros set by initializeCount; running it twice without re-zeroing would double
    ''' every total.
    ''' </summary>
    Private Sub findRowColSum()
        Dim i As Integer
        For i = 1 To iGroupSu
            kColsum(1) = kColsum(1) + kCount(i, 1)
            kColsum(2) = kColsum(2) + kCount(i, 2)
            kRowSum(i) = kRowSum(i) + kCount(i, 1) + kCount(i, 2)
        Next i
    End Sub
    ''' <summary>
    ''' Expected count is row total times column total over the grand total. For example, a group of
    ''' 10 in a table of 20 with 6 above the median expects 10*6/20 = 3 above.
    ''' </summary>
    Private Sub findExpectedValues()
        Dim i As Integer, j As Integer
        For i = 1 To iGroupSu
            For j = 1 To 2
                dCount(i, j) = kRowSum(i) * kColsum(j) / CDbl(iTotalElement)
            Next j
        Next i
    End Sub

    Private Sub showMoodsTable()
        Dim s As String = "", i As Integer
        s = s & "   Group |      N<= (Expected)      N>  (Expected)       Sum  " & vbCrLf
        s = s & "  -------+--------------------------------------------------- " & vbCrLf
        For i = 1 To iGroupSu
            s = s & writeIntegerRight(6, i) & "   |"
            s = s & writeIntegerRight(8, kCount(i, 1)) & "  (" & writeDAR(8, dCount(i, 1)) & ")"
            s = s & writeIntegerRight(8, kCount(i, 2)) & "  (" & writeDAR(8, dCount(i, 2)) & ")"
            s = s & writeIntegerRight(10, kRowSum(i)) & "  " & vbCrLf
        Next i
        s = s & "  -------+--------------------------------------------------- " & vbCrLf
        s = s & "     Sum |"
        s = s & writeIntegerRight(8, kColsum(1)) & "            "
        s = s & writeIntegerRight(8, kColsum(2)) & "            "
        s = s & writeIntegerRight(10, iTotalElement) & vbCrLf & vbCrLf
        s = s & "     N<= : Number of data less than or equal to the overall median" & vbCrLf
        s = s & "     N>  : Number of data greater than the overall median" & vbCrLf & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu & s
    End Sub

    Private Sub showDF()
        Dim s As String = ""
        ' Degrees of freedom are (rows-1)(columns-1) with 2 columns, so 3 groups give 2.
        kDF = iGroupSu - 1
        s = s & "    DF = (" & iGroupSu & " - 1)(2 - 1) = " & kDF & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu & s
    End Sub

    Private Sub showCriticalValue()
        Dim s As String = "", dSig As Double
        dSig = sSigLevel
        ' The critical value is only reported; the decision in sayComment uses the p-value.
        dCritVal = findChiFromP(dSig, kDF)
        s = s & "    Critical value: Chi-Square(" & writeDD(dSig) & ", " & kDF & ") = " & writeDD(dCritVal) & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu & s
    End Sub

    Private Sub findChiSquare()
        Dim i As Integer, j As Integer
        dChiSquare = 0.0#
        For i = 1 To iGroupSu
            For j = 1 To 2
                ' Pearson sum of (observed-expected)^2/expected over all cells. If a column is
                ' empty, both observed and expected are 0, and the Double division gives NaN
                ' instead of raising an error.
                dChiSquare = dChiSquare + (kCount(i, j) - dCount(i, j)) ^ 2 / dCount(i, j)
            Next j
        Next i
    End Sub

    Private Sub showChiSquare()
        Dim s As String = ""
        Dim spaces As String, string1 As String = "    Chi-Square = "
        spaces = Space(string1.Length)
        ' The first row carries the "Chi-Square =" label and later rows are indented by its width.
        ' A trailing " + " joins every row except the last.
        For i As Integer = 1 To iGroupSu
            If i = 1 Then
                s = s & string1
            Else
                s = s & spaces
            End If
            s = s & "(" & kCount(i, 1) & " - " & writeDD(dCount(i, 1)) & ") ^ 2 / " & writeDD(dCount(i, 1)) & " + "
            s = s & "(" & kCount(i, 2) & " - " & writeDD(dCount(i, 2)) & ") ^ 2 / " & writeDD(dCount(i, 2))

            If i < iGroupSu Then
                s = s & " + " & vbCrLf
            Else
                s = s & vbCrLf
            End If

        Next i
        ' The padding lines the "=" up under the one in the label above.
        s = s & "               = " & writeDD(dChiSquare) & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu & s
    End Sub

    Private Sub showPvalue()
        Dim s As String = ""
        ' Right-tail probability of the statistic under chi-square with kDF degrees of freedom.
        dProb = findRightFromChi(dChiSquare, kDF)
        s = s & "    P(>Chi-Square) = " & writeDD(dProb) & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu & s
    End Sub

    Private Sub sayComment()
        Dim s As String = ""
        ' A strict less-than means a p-value exactly equal to the level does not reject.
        If dProb < sSigLevel Then
            s = s & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            s = s & "    At least one population median is different, or" & vbCrLf
            s = s & "    Samples did not come from the same distribution." & vbCrLf
        Else
            s = s & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            s = s & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        s = s & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu & s
    End Sub

    Private Sub findChiSquareYates()
        Dim i As Integer, j As Integer
        dChiSquare = 0.0#
        For i = 1 To iGroupSu
            For j = 1 To 2
                ' Subtracts 0.5 from each absolute deviation before squaring. For example,
                ' observed 7 and expected 5 give (2-0.5)^2/5 = 0.45 instead of 0.8.
                dChiSquare = dChiSquare + (Math.Abs(kCount(i, j) - dCount(i, j)) - 0.5) ^ 2 / dCount(i, j)
            Next j
        Next i
    End Sub

    Private Sub showChiSquareYates()
        Dim s As String = ""
        Dim spaces As String, string1 As String = "    Chi-Square = "
        spaces = Space(string1.Length)
        s = s & "  With Yates' Correction for Continuity" & vbCrLf & vbCrLf
        For i As Integer = 1 To iGroupSu
            If i = 1 Then
                s = s & string1
            Else
                s = s & spaces
            End If
            ' The bars mark the absolute value, matching Math.Abs in findChiSquareYates.
            s = s & "(|" & kCount(i, 1) & " - " & writeDD(dCount(i, 1)) & "| - 0.5) ^ 2 / " & writeDD(dCount(i, 1)) & " + "
            s = s & "(|" & kCount(i, 2) & " - " & writeDD(dCount(i, 2)) & "| - 0.5) ^ 2 / " & writeDD(dCount(i, 2))
            If i < iGroupSu Then
                s = s & " + " & vbCrLf
            Else
                s = s & vbCrLf
            End If

        Next i
        s = s & "               = " & writeDD(dChiSquare) & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu & s
    End Sub

    Private Sub showPvalueYates()
        Dim s As String = ""
        ' Reuses kDF from showDF, which is 1 here because this path runs only for two groups.
        dProb = findRightFromChi(dChiSquare, kDF)
        s = s & "    P(>Chi-Square) = " & writeDD(dProb) & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu & s
    End Sub

    Private Sub sayCommentYates()
        Dim s As String = ""
        ' Same wording and decision rule as sayComment, applied to the corrected p-value.
        If dProb < sSigLevel Then
            s = s & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            s = s & "    At least one population median is different, or" & vbCrLf
            s = s & "    Samples did not come from the same distribution." & vbCrLf
        Else
            s = s & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            s = s & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        s = s & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu & s
    End Sub
End Class
