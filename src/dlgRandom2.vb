''' <summary>
''' Runs a two-sample runs test for random allocation and appends a plain-text report to the shared
''' sDocu buffer. On OK, the samples in dData are merged into dCombinedData, with a parallel
''' iWhichSample array holding each value's sample label. Values present in both samples are
''' dropped, and the merged list is sorted by value. The labels then give the sample counts iN1 and
''' iN2 and the run count iRun, which are printed in a table and fed into a probability table built
''' from findProbOfRuns. The smaller tail probability is compared with the chosen significance level
''' to phrase the decision, and because every step shares state through class fields, the steps must
''' run in the order OK_Button_Click calls them.
''' </summary>
Public Class dlgRandom2

    ''' <summary>
    ''' Both arrays are 1-based and parallel: entry i holds a merged value and the sample (1 or 2)
    ''' it came from. Index 0 is unused, and only the first kTotal entries are filled.
    ''' </summary>
    Dim dCombinedData() As Double
    Dim iWhichSample() As Integer
    Dim kTotal, iN1, iN2, iRun As Integer
    ''' <summary>
    ''' The level is kept as Single for display and copied to Double for comparison. Widening a
    ''' Single keeps its rounded binary value, so dSigLevel may differ slightly from the decimal the
    ''' user chose.
    ''' </summary>
    Dim sSigLevel As Single
    Dim dSigLevel As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Call activateOtherForms()
        ' Clearing sDocu discards any report text accumulated for this dialog.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgRandom2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain
        With Me
            ' Centers the dialog inside the main MDI window.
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

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Call activateOtherForms()
        ' Order matters: the level must be read before showHypothesis prints it, merging must
        ' precede both sorts, and the counts must exist before the table and the result are
        ' written.
        Call readSigLevel()
        Call showTitle()
        Call showHypothesis()
        Call combineData()
        Call sortCombinedData()
        Call sortSampleNumber()
        Call countN1N2()
        Call countRuns()
        Call showCombinedData()
        Call addComments()
        Call showResult()
        Call writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readSigLevel()
        ' The combo text, such as "5%", is turned into a fraction, and 0.05 is passed to
        ' changePercent2Decimal as the default.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        dSigLevel = sSigLevel
    End Sub

    Private Sub showTitle()
        Dim Docustr As String = ""
        Docustr += "RANDOMNESS TEST OF TWO SAMPLES (RUNS TEST)" + vbCrLf
        Docustr += vbCrLf
        sDocu += Docustr
    End Sub

    Private Sub showHypothesis()
        Dim Docustr As String = ""
        Docustr += "  Hypotheses" + vbCrLf + vbCrLf
        Docustr += "    Ho: Data are randomly allocated into two samples." + vbCrLf
        Docustr += "    Ha: Data are not randomly allocated into two samples." + vbCrLf
        Docustr += "        (Significance Level = " & sSigLevel & ")" + vbCrLf
        Docustr += vbCrLf
        sDocu += Docustr
    End Sub

    ''' <summary>
    ''' Merges the two samples, dropping every value found in both. A sample-1 value is excluded if
    ''' it equals any sample-2 value, and the second loop excludes the same values from sample 2, so
    ''' ties within one sample survive but ties across samples vanish. Example: sample 1 {1, 3, 5}
    ''' and sample 2 {2, 3} give {1, 5, 2} with labels {1, 1, 2}, kTotal = 3, and 3 listed as
    ''' removed.
    ''' </summary>
    Private Sub combineData()
        Dim bDuplicate As Boolean
        Dim i, j As Integer
        Dim n1 As Integer = iElement(1)
        Dim n2 As Integer = iElement(2)
        Dim total As Integer = n1 + n2
        ReDim dCombinedData(total), iWhichSample(total)

        Dim iDuplicate As Integer = 0
        Dim dDuplicate(total) As Double

        kTotal = 0
        For i = 1 To n1
            For j = 1 To n2
                If dData(1, i) = dData(2, j) Then
                    bDuplicate = True
                    iDuplicate += 1
                    ' Each matching sample-1 element is listed separately, so a value repeated in
                    ' sample 1 is listed and counted once per repetition.
                    dDuplicate(iDuplicate) = dData(1, i)
                    Exit For
                End If
            Next
            If bDuplicate = False Then
                kTotal += 1
                dCombinedData(kTotal) = dData(1, i)
                iWhichSample(kTotal) = 1
            End If
            ' The flag must be reset for every element; otherwise one match would suppress all
            ' later elements.
            bDuplicate = False
        Next

        For j = 1 To n2
            For i = 1 To n1
                If dData(2, j) = dData(1, i) Then
                    bDuplicate = True
                    Exit For
                End If
            Next
            If bDuplicate = False Then
                kTotal += 1
                dCombinedData(kTotal) = dData(2, j)
                iWhichSample(kTotal) = 2
            End If
            bDuplicate = False
        Next

        Dim Docustr As String = ""
        If (iDuplicate > 0) Then
            If (iDuplicate = 1) Then
                Docustr += "    The following 1 element is removed in combined table because it appears in both groups." + vbCrLf
            Else
                Docustr += "    The following " & iDuplicate & " elements are removed in combined table because they appear in both groups." + vbCrLf
            End If
            For i = 1 To iDuplicate
                Docustr += "      " & dDuplicate(i) & vbCrLf
            Next
            Docustr += vbCrLf
        End If
        sDocu += Docustr
    End Sub

    ''' <summary>
    ''' Exchange sort into ascending order by value. Each swap moves the label along with its value,
    ''' so the pairs stay aligned.
    ''' </summary>
    Private Sub sortCombinedData()
        Dim j, i As Integer
        Dim temp As Double
        Dim itemp As Integer
        For i = 1 To kTotal - 1
            For j = i + 1 To kTotal
                If dCombinedData(i) > dCombinedData(j) Then
                    temp = dCombinedData(i)
                    dCombinedData(i) = dCombinedData(j)
                    dCombinedData(j) = temp
                    itemp = iWhichSample(i)
                    iWhichSample(i) = iWhichSample(j)
                    iWhichSample(j) = itemp
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Walks the sorted values, with i marking the start of the current block of equal values. When
    ''' the value rises at j, the labels in block i..j-1 are sorted so that sample 1 precedes sample
    ''' 2. The last block has no following rise, so it is handled after the loop. This relies on
    ''' dCombinedData already being in ascending order.
    ''' </summary>
    Private Sub sortSampleNumber()
        Dim j, i, k, m, n As Integer
        Dim itemp As Integer
        i = 1
        For j = 2 To kTotal
            If dCombinedData(j - 1) < dCombinedData(j) Then
                k = j - 1
                If i < k Then
                    For m = i To k - 1
                        For n = m + 1 To k
                            If iWhichSample(m) > iWhichSample(n) Then
                                itemp = iWhichSample(m)
                                iWhichSample(m) = iWhichSample(n)
                                iWhichSample(n) = itemp
                            End If
                        Next
                    Next
                End If
                i = j
            End If
        Next

        k = kTotal
        If (i < k) Then
            For m = i To k - 1
                For n = m + 1 To k
                    If iWhichSample(m) > iWhichSample(n) Then
                        itemp = iWhichSample(m)
                        iWhichSample(m) = iWhichSample(n)
                        iWhichSample(n) = itemp
                    End If
                Next
            Next
        End If
    End Sub

    Private Sub countN1N2()
        Dim i As Integer
        iN1 = 0 : iN2 = 0
        For i = 1 To kTotal
            If iWhichSample(i) = 1 Then iN1 += 1 Else iN2 += 1
        Next
    End Sub

    ''' <summary>
    ''' A run is a maximal stretch of equal labels, so the count is one plus the number of label
    ''' changes; for example, labels 1,1,2,1,2 give 4 runs. With kTotal of 0 the count still stays
    ''' 1.
    ''' </summary>
    Private Sub countRuns()
        Dim i As Integer
        iRun = 1
        For i = 2 To kTotal
            If (iWhichSample(i - 1) <> iWhichSample(i)) Then iRun += 1
        Next
    End Sub

    Private Sub showCombinedData()
        Dim i, k As Integer
        Dim Docustr As String = ""
        Docustr += "  COMBINED DATA TABLE (SORTED)" + vbCrLf
        Docustr += vbCrLf
        Docustr += "    No        Data    Sample  Sample    Run " + vbCrLf
        Docustr += "  ------------------------------------------" + vbCrLf
        k = 0
        For i = 1 To kTotal
            Docustr += writeIntegerRight(6, i) + writeStringRight(12, dCombinedData(i))
            If (iWhichSample(i) = 1) Then
                Docustr += "       1          "
            Else
                Docustr += "               2  "
            End If
            ' The Run column shows a number only where a new run starts. Adjacent labels multiply
            ' to 2 only for a 1-2 or 2-1 pair (1*1 = 1, 2*2 = 4), so k ends equal to iRun.
            If (i = 1) Then
                k += 1
                Docustr += writeIntegerRight(7, k)
            Else
                If ((iWhichSample(i - 1) * iWhichSample(i)) = 2) Then
                    k += 1
                    Docustr += writeIntegerRight(7, k)
                Else
                    Docustr += "       "
                End If
            End If

            Docustr += vbCrLf
        Next
        Docustr += "  ------------------------------------------" + vbCrLf
        ' Footer under the Sample and Run columns: the two sample sizes and the run count.
        Docustr += writeIntegerRight(26, iN1)
        Docustr += writeIntegerRight(8, iN2)
        Docustr += writeIntegerRight(9, iRun) + vbCrLf
        Docustr += vbCrLf
        sDocu += Docustr
    End Sub

    Private Sub addComments()
        ' Only adds a warning; the test still runs on small tables.
        If (kTotal < 5) Then
            Dim Docustr As String = ""
            Docustr += "    When the total number of elements (" & kTotal & ") in the combined data table is too small, "
            Docustr += "the test result is less reliable! If you have two binomial data sets, "
            Docustr += "you may try Two Sample Proportion Test in Categorial Menu." + vbCrLf
            Docustr += vbCrLf
            Docustr += vbCrLf
            sDocu += Docustr
        End If
    End Sub

    Private Sub showResult()
        Dim Docustr As String = ""
        Dim k, nRunMax As Integer
        Dim PleftTotal, dRunEqual, PftTotal, PbtTotal, Prob As Double
        Docustr += "    N1  = " & writeIntegerLeft(6, iN1) & "(# of unique elements from sample 1)" + vbCrLf
        Docustr += "    N2  = " & writeIntegerLeft(6, iN2) & "(# of unique elements from sample 2)" + vbCrLf
        Docustr += "    Run = " & writeIntegerLeft(6, iRun) & "(# of runs)" + vbCrLf
        Docustr += vbCrLf
        Docustr += vbCrLf
        PleftTotal = 0 : dRunEqual = 0
        ' The number of runs cannot exceed 2*min(N1, N2) + 1 or the total size. For N1 = 3 and N2
        ' = 5 this gives min(7, 8) = 7 rows.
        If ((2 * Math.Min(iN1, iN2) + 1) < (iN1 + iN2)) Then nRunMax = 2 * Math.Min(iN1, iN2) + 1 Else nRunMax = iN1 + iN2
        Docustr = Docustr & "  PROBABILITY TABLE (N1 = " & iN1 & ", N2 = " & iN2 & ")" + vbCrLf
        Docustr += vbCrLf
        Docustr += "      Run       Prob.       FCP         BCP     " + vbCrLf
        Docustr += "    --------------------------------------------" + vbCrLf
        PftTotal = 0 : PbtTotal = 1
        For k = 1 To nRunMax
            ' FCP accumulates up to and including k. BCP is printed before Prob is subtracted, so
            ' it is the sum from k to nRunMax when the probabilities total 1.
            Prob = findProbOfRuns(iN1, iN2, k)
            PftTotal = PftTotal + Prob
            Docustr += writeIntegerRight(9, k) + writeDoubleRight(12, iDeciP, Prob)
            Docustr += writeDoubleRight(12, iDeciP, PftTotal) + writeDoubleRight(12, iDeciP, PbtTotal)
            If (k = iRun) Then
                Docustr += " **" + vbCrLf
            Else
                Docustr += vbCrLf
            End If
            PbtTotal = PbtTotal - Prob
            ' The observed run count goes into both tails: PleftTotal gathers k <= iRun, and
            ' dRunEqual, despite its name, gathers k >= iRun.
            If (k < iRun) Then
                PleftTotal = PleftTotal + Prob
            Else
                If (k > iRun) Then
                    dRunEqual = dRunEqual + Prob
                Else
                    PleftTotal = PleftTotal + Prob
                    dRunEqual = dRunEqual + Prob
                End If
            End If
        Next
        Docustr += "    --------------------------------------------" + vbCrLf
        Docustr += vbCrLf
        Docustr += "       Prob. = Probability of each run" + vbCrLf
        Docustr += "       FCP   = Forward cumulative probability" + vbCrLf
        Docustr += "       BCP   = Backward cumulative probability" + vbCrLf
        Docustr += vbCrLf
        Docustr = Docustr & "    P(Run<=" & iRun & ") = " & writeDD(PleftTotal) & vbCrLf
        Docustr = Docustr & "    P(Run>=" & iRun & ") = " & writeDD(dRunEqual) & vbCrLf
        Docustr += vbCrLf
        Docustr += sayRejectOrNot2(PleftTotal, dRunEqual)
        sDocu += Docustr
    End Sub

    ''' <summary>
    ''' Uses the smaller of the two one-sided tail probabilities as the p-value and compares it
    ''' directly with dSigLevel, so readSigLevel must have run first. Example: tails of 0.03 and
    ''' 0.99 at the 5% level give p = 0.03 and a rejection.
    ''' </summary>
    Public Function sayRejectOrNot2(ByVal dPleft As Double, ByVal dPright As Double) As String
        Dim pValue As Double
        Dim str As String = ""
        If (dPleft < dPright) Then
            pValue = dPleft
        Else
            pValue = dPright
        End If

        If (pValue < dSigLevel) Then
            str += "    Reject the null hypothesis at the " & sSigLevel & " significance level." + vbCrLf
            str += "    The data are not randomly allocated into two samples." + vbCrLf
        Else
            str += "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." + vbCrLf
            str += "    There is not enough evidence to support the alternative hypothesis." + vbCrLf
        End If
        str += vbCrLf
        str += vbCrLf
        Return str
    End Function

End Class
