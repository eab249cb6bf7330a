''' <summary>
''' Runs a two-sample Wald-Wolfowitz runs test when OK is pressed and appends a text report to the
''' shared sDocu buffer. The two samples are merged into one 1-based array with a parallel array of
''' sample labels (1 or 2) and sorted by value. Within each block of equal values the labels are
''' then put in a fixed order. When values tie across samples, the labels inside tie blocks are
''' rearranged twice: once in iWhichSample to give the fewest runs and once in nWhichSample to give
''' the most. Runs are counted for both arrangements, then exact cumulative probabilities and normal
''' approximations produce P(min) and P(max), and each pair is judged against the chosen
''' significance level.
''' </summary>
Public Class dlgWaldWolfowitzRunsTest
    ''' <summary>
    ''' Sorted pooled values, 1-based; index 0 is allocated by ReDim but never filled.
    ''' </summary>
    Dim dCombinedData() As Double
    ''' <summary>
    ''' Sample label (1 or 2) for each entry of dCombinedData; after the tie handling it holds the
    ''' arrangement meant to give the fewest runs.
    ''' </summary>
    Dim iWhichSample() As Integer
    ''' <summary>
    ''' Labels rearranged for the most runs; without ties it is a plain copy of iWhichSample.
    ''' </summary>
    Dim nWhichSample() As Integer
    Dim bTie As Boolean
    ''' <summary>
    ''' Tie-group number for each sorted entry: 0 for a value that occurs once, otherwise 1, 2, ...
    ''' numbered from the smallest tied value upward.
    ''' </summary>
    Dim iTie() As Integer
    Dim kTotal As Integer
    Dim iN1 As Integer
    Dim iN2 As Integer
    ''' <summary>
    ''' Run counts for the minimum (iRun) and maximum (mRun) arrangements, set by showCombinedData;
    ''' showResult and both normal approximations read them, so showCombinedData must run before
    ''' them.
    ''' </summary>
    Dim iRun As Integer
    Dim mRun As Integer
    ''' <summary>
    ''' P(min) and P(max): showResult sets them from the exact cumulative table, then the two
    ''' normal-approximation routines overwrite them.
    ''' </summary>
    Dim dPmin As Double
    Dim dPmax As Double
    ''' <summary>
    ''' The Single copy is printed in the report text, the Double copy is used in the p-value
    ''' comparisons.
    ''' </summary>
    Dim sSigLevel As Single
    Dim dSigLevel As Double

    ''' <summary>
    ''' Emptying sDocu before closing discards the whole shared report buffer, so no text reaches
    ''' the output.
    ''' </summary>
    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Call activateOtherForms()
        sDocu = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens as an MDI child centred inside frmMain and offers three significance levels with 5%
    ''' preselected.
    ''' </summary>
    Private Sub dlgWaldWolfowitzRunsTest_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        With Me
            .MdiParent = frmMain
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
        '
        ' cboSigLevel 
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

    End Sub

    ''' <summary>
    ''' The order of calls matters: the level must be read before the hypothesis text prints it, the
    ''' data must be combined, sorted and tie-numbered before any rearranging, and showCombinedData
    ''' must count iRun and mRun before showResult and the normal approximations use them.
    ''' sayRejectOrNot2 runs twice, first on the exact P values and then on the normal-approximation
    ''' values that replace them. Every step appends to sDocu, which writeTheResults then handles.
    ''' </summary>
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Call activateOtherForms()
        '
        Call readSigLevel()
        '
        Call showTable2MeanMedianSDSkewKurtosis()
        Call drawDotPlotInBox(2)
        Call drawBoxWhiskersInBox(2)
        '
        Call showTitle()
        Call showHypothesis()
        '
        Call combineData()
        Call sortCombinedData()
        Call sortSampleNumber()
        '
        Call findTie()
        Call isTieExist()
        '
        If bTie = True Then
            Call rearrangeSampleNumberForMin()
            Call updateFirstTieForMin()
            Call rearrangeSampleNumberForMax()
        Else
            Call copySampleNumberForMax()
        End If
        '
        Call showCombinedData()
        Call addComments()
        Call showResult()
        '
        Call sayRejectOrNot2(dPmin, dPmax)
        '
        Call showNormalApproxMin()
        Call showNormalApproxMax()
        '
        Call sayRejectOrNot2(dPmin, dPmax)
        '
        Call writeTheResults()
        '
        Me.Close()
        frmDocu.richText.Focus()

    End Sub
    ''' <summary>
    ''' Stores the chosen level twice: as a Single for display and as a Double for comparisons.
    ''' </summary>
    Private Sub readSigLevel()
        '
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        dSigLevel = sSigLevel
        '
    End Sub
    ''' <summary>
    ''' Title and hypothesis blocks are appended before any computing, so they head this test's
    ''' section of sDocu.
    ''' </summary>
    Private Sub showTitle()
        '
        Dim sTitle As String = ""
        sTitle += "WALD-WOLFOWITZ RUNS TEST (two samples)" & vbCrLf
        sTitle += vbCrLf

        sDocu += sTitle
    
    End Sub
    ''' <summary>
    ''' Needs readSigLevel to have run, because it prints sSigLevel.
    ''' </summary>
    Private Sub showHypothesis()
        '
        Dim sHypothesis As String = ""
        sHypothesis += "  Hypotheses" & vbCrLf
        sHypothesis += vbCrLf
        sHypothesis += "    Ho: The two populations have the same distribution. " & vbCrLf
        sHypothesis += "    Ha: The two populations have different distributions. " & vbCrLf
        sHypothesis += "        (They differ in central tendency, variances, skewness, " & vbCrLf
        sHypothesis += "         or any other distribution pattern.)" & vbCrLf
        sHypothesis += vbCrLf
        sHypothesis += "        (Significance Level = " & sSigLevel & ")" & vbCrLf
        sHypothesis += vbCrLf
        sHypothesis += vbCrLf

        sDocu += sHypothesis

    End Sub

    ''' <summary>
    ''' Pools sample 1 into positions 1..N1 and sample 2 into N1+1..N1+N2, tagging each value with
    ''' its sample number; iElement and dData are read as the sizes and values of the two samples.
    ''' Example: N1 = 2, N2 = 3 gives kTotal = 5 with labels 1,1,2,2,2 before sorting.
    ''' </summary>
    Private Sub combineData()

        iN1 = iElement(1)
        iN2 = iElement(2)
        kTotal = iN1 + iN2

        ReDim dCombinedData(kTotal)
        ReDim iWhichSample(kTotal)

        For i As Integer = 1 To iN1
            dCombinedData(i) = dData(1, i)
            iWhichSample(i) = 1
        Next i

        For i As Integer = 1 To iN2
            Dim j As Integer = iN1 + i
            dCombinedData(j) = dData(2, i)
            iWhichSample(j) = 2
        Next i

    End Sub
    ''' <summary>
    ''' Exchange sort into ascending order that swaps each label together with its value, so every
    ''' value keeps its sample number. The sort is not stable, so labels of equal values come out in
    ''' no set order; sortSampleNumber fixes that next.
    ''' </summary>
    Private Sub sortCombinedData()
        '
        ' sort the combined data
        For j As Integer = 1 To kTotal - 1
            For k As Integer = j + 1 To kTotal
                If dCombinedData(j) > dCombinedData(k) Then
                    Dim d As Double = dCombinedData(j)
                    dCombinedData(j) = dCombinedData(k)
                    dCombinedData(k) = d
                    Dim i As Integer = iWhichSample(j)
                    iWhichSample(j) = iWhichSample(k)
                    iWhichSample(k) = i
                End If
            Next k
        Next j

    End Sub
    ''' <summary>
    ''' Scans for blocks of equal values: j marks where the current block starts, and when the value
    ''' rises at i, the block j..i-1 has its labels sorted so all 1s come before 2s. Example: values
    ''' 3,3,3 labelled 2,1,2 become 1,2,2. This gives the tie routines a known starting order within
    ''' every block.
    ''' </summary>
    Private Sub sortSampleNumber()
        '
        Dim j, k, m As Integer
        '
        j = 1
        For i As Integer = 2 To kTotal
            If dCombinedData(i - 1) < dCombinedData(i) Then
                k = i - 1
                If j < k Then
                    For l As Integer = j To k - 1
                        For n As Integer = l + 1 To k
                            If iWhichSample(l) > iWhichSample(n) Then
                                m = iWhichSample(l)
                                iWhichSample(l) = iWhichSample(n)
                                iWhichSample(n) = m
                            End If
                        Next n
                    Next l
                End If
                j = i
            End If
        Next i
        '
        k = kTotal
        ' The final block runs to kTotal and never sees a rise in value, so it is sorted here with
        ' the same inner loops.
        If j < k Then
            For l As Integer = j To k - 1
                For n As Integer = l + 1 To k
                    If iWhichSample(l) > iWhichSample(n) Then
                        m = iWhichSample(l)
                        iWhichSample(l) = iWhichSample(n)
                        iWhichSample(n) = m
                    End If
                Next n
            Next l
        End If
        '
    End Sub

    ''' <summary>
    ''' Numbers tie groups in sorted order. Example: values 1,2,2,3,4,4 give iTie 0,1,1,0,2,2. The
    ''' first and last entries are handled outside the loop because each has only one neighbour;
    ''' reading dCombinedData(2) needs at least two values.
    ''' </summary>
    Private Sub findTie()
        '
        ReDim iTie(kTotal)
        '
        Dim count As Integer
        '
        If dCombinedData(1) < dCombinedData(2) Then
            iTie(1) = 0
        Else
            iTie(1) = 1
        End If
        ' count holds the highest group number used so far, so a tie at the first entry makes the
        ' next group number 2.
        count = iTie(1)
        '
        For i As Integer = 2 To kTotal - 1
            '
            If dCombinedData(i - 1) = dCombinedData(i) Then
                iTie(i) = iTie(i - 1)
            Else
                ' A value unequal to its predecessor opens a new group only if the next value
                ' equals it; otherwise it is a single value and gets 0.
                If dCombinedData(i) = dCombinedData(i + 1) Then
                    count += 1
                    iTie(i) = count
                Else
                    iTie(i) = 0
                End If
            End If
            '
        Next i
        '
        If dCombinedData(kTotal - 1) = dCombinedData(kTotal) Then
            iTie(kTotal) = iTie(kTotal - 1)
        Else
            iTie(kTotal) = 0
        End If
        '
    End Sub
    ''' <summary>
    ''' bTie is true when any entry belongs to a tie group, and OK_Button_Click uses it to choose
    ''' whether the min/max rearrangements run.
    ''' </summary>
    Private Sub isTieExist()
        '
        bTie = False
        '
        For i As Integer = 1 To kTotal
            '
            If iTie(i) > 0 Then
                bTie = True
                Exit For
            End If
            '
        Next i
        '
    End Sub
    ''' <summary>
    ''' Reorders labels inside tie blocks so that a block continues the run beside it instead of
    ''' opening a new one, lowering the run count. Tied values cannot be told apart, so every label
    ''' order within a block fits the sorted values equally well.
    ''' </summary>
    Private Sub rearrangeSampleNumberForMin()
        '
        ' rearrange the sample numbers
        Dim itied As Integer = 0
        Dim itiee As Integer = 0
        '
        '
        Dim stackSample As New System.Collections.Stack
        Dim iSample As Integer
        '
        For i As Integer = 1 To kTotal - 1
            ' Forward pass: itied is set only at the first index of a tie group. Group numbers
            ' rise left to right, so iTie(i-1) < iTie(i) marks a start. itiee is then the group's
            ' last index, found by scanning back from the end.
            If i = 1 Then
                If iTie(1) > 0 Then
                    itied = 1
                Else
                    itied = 0
                End If
            Else
                If iTie(i - 1) < iTie(i) And iTie(i) > 0 Then
                    itied = i
                Else
                    itied = 0
                End If
            End If
            If itied > 0 Then
                For j As Integer = kTotal To itied Step -1
                    If iTie(i) = iTie(j) Then
                        itiee = j
                        GoTo NextStep
                    End If
                Next j
            End If
NextStep:
            ' 
            ' rearrange sample numbers after itiee from itied
            If itied = 1 Then
                ' A block at index 1 has no left neighbour and is left to updateFirstTieForMin.
                GoTo NextRun
            ElseIf itied > 1 Then
                ' If the label before the block already equals the block's first label, the block
                ' joins that run unchanged.
                If iWhichSample(itied - 1) = iWhichSample(itied) Then
                    GoTo NextRun
                Else
                    ' Pushing the block onto the stack and popping it back reverses it. The block
                    ' is sorted 1s before 2s, so reversing puts the 2s first. Example: previous
                    ' label 2 and block 1,1,2 become 2,1,1, so the block's 2 continues the run
                    ' before it and there is one run fewer. The stack is empty again after the
                    ' pops, so it can be reused.
                    For j As Integer = itied To itiee
                        stackSample.Push(iWhichSample(j))
                    Next j
                    For j As Integer = itied To itiee
                        iWhichSample(j) = stackSample.Pop
                    Next j
                End If
            End If
NextRun:
        Next i
        ' rearrange the sample numbers
        For i As Integer = kTotal To 2 Step -1
            ' Backward pass from the right end: itied is set at an index whose group is followed
            ' directly by a higher-numbered group, or at kTotal when the last entry is tied. itiee
            ' is then the first index of that group, found by scanning from the start.
            If i = kTotal Then
                If iTie(kTotal) > 0 Then
                    itied = kTotal
                Else
                    itied = 0
                End If
            Else
                If iTie(i) > 0 And iTie(i) < iTie(i + 1) Then
                    itied = i
                Else
                    itied = 0
                End If
            End If
            If itied > 0 Then
                For j As Integer = 1 To itied
                    If iTie(i) = iTie(j) Then
                        itiee = j
                        GoTo NextStep2
                    End If
                Next j
            End If
NextStep2:
            ' 
            ' rearrange sample numbers after itiee from itied
            If itied = kTotal Then
                GoTo NextRun2
            ElseIf itied > 1 Then
                If iWhichSample(itied + 1) = iWhichSample(itied) Then
                    GoTo NextRun2
                Else
                    For j As Integer = itied To itiee
                        stackSample.Push(iWhichSample(j))
                    Next j
                    For j As Integer = itied To itiee
                        iWhichSample(j) = stackSample.Pop
                    Next j
                End If
            End If
NextRun2:
        Next i
        '

    End Sub
    ''' <summary>
    ''' Handles a tie group that starts at index 1, which the forward pass skipped. itiee becomes
    ''' the group's last index. If its label differs from the label right after the group, the block
    ''' is reversed so that it ends with the label that follows. Example: values 5,5,6 labelled
    ''' 1,2,1 become 2,1,1, cutting the runs from 3 to 2.
    ''' </summary>
    Private Sub updateFirstTieForMin()
        '
        ' update the 1st tie for minimum
        Dim itij As Integer = 1
        Dim itiee As Object = 0
        Dim stackSample As New System.Collections.Stack
        '
        If iTie(1) = 0 Then
            GoTo NextRun
        End If
        '
        For i As Integer = 2 To kTotal - 1
            If iTie(i) <> iTie(i + 1) Then
                itiee = i
                Exit For
            End If
        Next i
        '
        If iWhichSample(itiee) = iWhichSample(itiee + 1) Then
            GoTo NextRun
        End If
        '
        For i As Integer = itij To itiee
            stackSample.Push(iWhichSample(i))
        Next i
        For i As Integer = itij To itiee
            iWhichSample(i) = stackSample.Pop()
        Next i
        '
NextRun:
    End Sub
    ''' <summary>
    ''' Builds nWhichSample for the most runs. It starts as a copy of the minimum-runs labels, then
    ''' each tie block is refilled with labels alternating as far as its counts of 1s and 2s allow.
    ''' The counts are taken from iWhichSample, so the number of each label in a block is kept and
    ''' only their order changes.
    ''' </summary>
    Private Sub rearrangeSampleNumberForMax()
        '
        Dim itied As Integer = 0
        Dim itiee As Integer
        Dim iSample1 As Integer = 0
        Dim iSample2 As Integer = 0
        Dim nRun As Integer = 0
        ' bSymbol False means the next label to place is 1, True means 2. It is not reset between
        ' blocks, so each branch sets it before filling, except the more-1s case at index 1. That
        ' case can only be the first block processed, while bSymbol still holds its initial False.
        Dim bSymbol As Boolean = Nothing
        ' rearrange the sample numbers
        ReDim nWhichSample(kTotal)
        For i As Integer = 1 To kTotal
            nWhichSample(i) = iWhichSample(i)
        Next i
        '
        If iTie(1) > 0 Then
            itied = 1
        End If
        ' itied is taken at each group start and itiee at each index whose next entry differs. A
        ' block is processed only once both are set with itied < itiee, and both are reset to 0
        ' afterwards.
        For i As Integer = 2 To kTotal - 1
            If iTie(i - 1) < iTie(i) Then
                itied = i
            End If
            If iTie(i) <> iTie(i + 1) Then
                itiee = i
            End If
            '
            If (i = kTotal - 1 And iTie(i + 1) > 0) Then
                ' A group that runs to the end has no differing next entry, so its last index is
                ' closed here.
                itiee = i + 1
            End If
            '
            If itied < itiee And itied <> 0 And itiee <> 0 Then
                For j As Integer = itied To itiee
                    If iWhichSample(j) = 1 Then
                        iSample1 += 1
                    Else
                        iSample2 += 1
                    End If
                Next j
                '
                If itied = 1 Then
                    ' A block at the start has no left neighbour, so it begins with the more
                    ' frequent label to fit in as many of the other as possible. Example: three 1s
                    ' and one 2 give 1,2,1,1 (three runs), where starting with 2 would give
                    ' 2,1,1,1 (two runs).
                    If iSample1 > iSample2 Then
                        For j As Integer = itied To itiee
                            ' While both labels remain, each step places the label bSymbol calls
                            ' for and flips it. Once one label is used up, the rest of the block
                            ' is filled with the other without counting down.
                            If iSample1 > 0 And bSymbol = False Then
                                nWhichSample(j) = 1
                                iSample1 -= 1
                                bSymbol = True
                            ElseIf iSample2 > 0 And bSymbol = True Then
                                nWhichSample(j) = 2
                                iSample2 -= 1
                                bSymbol = False
                            ElseIf iSample1 > 0 And iSample2 = 0 Then
                                nWhichSample(j) = 1
                            ElseIf iSample1 = 0 And iSample2 > 0 Then
                                nWhichSample(j) = 2
                            End If
                        Next j
                    ElseIf iSample1 < iSample2 Then
                        bSymbol = True
                        For j As Integer = itied To itiee
                            If iSample1 > 0 And bSymbol = False Then
                                nWhichSample(j) = 1
                                iSample1 -= 1
                                bSymbol = True
                            ElseIf iSample2 > 0 And bSymbol = True Then
                                nWhichSample(j) = 2
                                iSample2 -= 1
                                bSymbol = False
                            ElseIf iSample1 > 0 And iSample2 = 0 Then
                                nWhichSample(j) = 1
                            ElseIf iSample1 = 0 And iSample2 > 0 Then
                                nWhichSample(j) = 2
                            End If
                        Next j
                    Else
                        ' With equal counts, the alternation ends on the opposite of its first
                        ' label. Starting with the label found just after the block therefore
                        ' makes the block end on a different label, adding a boundary. Example:
                        ' two 1s and two 2s followed by a 1 give 1,2,1,2 then 1.
                        If iWhichSample(i + 1) = 1 Then
                            bSymbol = False
                            For j As Integer = itied To itiee
                                If bSymbol = False Then
                                    nWhichSample(j) = 1
                                    bSymbol = True
                                Else
                                    nWhichSample(j) = 2
                                    bSymbol = False
                                End If
                            Next j
                        Else
                            bSymbol = True
                            For j As Integer = itied To itiee
                                If bSymbol = False Then
                                    nWhichSample(j) = 1
                                    bSymbol = True
                                Else
                                    nWhichSample(j) = 2
                                    bSymbol = False
                                End If
                            Next j
                        End If
                    End If
                Else
                    ' Inside the data, the block starts with the label opposite the entry before
                    ' it in the most-runs order, which a tie block just before has already rewritten,
                    ' adding a run boundary.
                    If nWhichSample(itied - 1) = 2 Then
                        bSymbol = False
                        For j As Integer = itied To itiee
                            If iSample1 > 0 And bSymbol = False Then
                                nWhichSample(j) = 1
                                iSample1 -= 1
                                bSymbol = True
                            ElseIf iSample2 > 0 And bSymbol = True Then
                                nWhichSample(j) = 2
                                iSample2 -= 1
                                bSymbol = False
                            ElseIf iSample1 > 0 And iSample2 = 0 Then
                                nWhichSample(j) = 1
                            ElseIf iSample1 = 0 And iSample2 > 0 Then
                                nWhichSample(j) = 2
                            End If
                        Next j
                    Else
                        bSymbol = True
                        For j As Integer = itied To itiee
                            If iSample1 > 0 And bSymbol = False Then
                                nWhichSample(j) = 1
                                iSample1 -= 1
                                bSymbol = True
                            ElseIf iSample2 > 0 And bSymbol = True Then
                                nWhichSample(j) = 2
                                iSample2 -= 1
                                bSymbol = False
                            ElseIf iSample1 > 0 And iSample2 = 0 Then
                                nWhichSample(j) = 1
                            ElseIf iSample1 = 0 And iSample2 > 0 Then
                                nWhichSample(j) = 2
                            End If
                        Next j
                    End If
                End If
                ' go to the next run
                itied = 0
                itiee = 0
                iSample1 = 0
                iSample2 = 0
            End If
        Next i
        ' 

    End Sub
    ''' <summary>
    ''' Without ties, the values fully fix the label order, so the minimum and maximum arrangements
    ''' are the same.
    ''' </summary>
    Private Sub copySampleNumberForMax()
        '
        ReDim nWhichSample(kTotal)
        For i As Integer = 1 To kTotal
            nWhichSample(i) = iWhichSample(i)
        Next i

    End Sub
    ''' <summary>
    ''' Prints each sorted value with its two labellings and numbers each new run. Labels are only 1
    ''' or 2, so the product of two neighbours is 2 exactly when they differ (1×2). Products 1×1 = 1
    ''' and 2×2 = 4 continue the run. The final counts are left in iRun and mRun for later routines.
    ''' </summary>
    Private Sub showCombinedData()
        '
        Dim sCombinedData As String = ""
        sCombinedData += "  COMBINED DATA TABLE (sorted)" & vbCrLf
        sCombinedData += vbCrLf
        sCombinedData += "  --------------------------------------------------" & vbCrLf
        sCombinedData += "                      Minimum Runs     Maximum Runs " & vbCrLf
        sCombinedData += "                      ------------     ------------ " & vbCrLf
        sCombinedData += "    No        Data    Sample   Run     Sample   Run " & vbCrLf
        sCombinedData += "  --------------------------------------------------" & vbCrLf
        '
        iRun = 0
        mRun = 0
        For i As Integer = 1 To kTotal
            '
            sCombinedData += writeIntegerRight(6, i) & _
                             writeStringRight(12, dCombinedData(i))
            '
            If iWhichSample(i) = 1 Then
                sCombinedData += "     1    "
            Else
                sCombinedData += "         2"
            End If
            '
            If i = 1 Then
                iRun += 1
                sCombinedData += writeIntegerRight(6, iRun)
            ElseIf iWhichSample(i - 1) * iWhichSample(i) = 2 Then
                iRun += 1
                sCombinedData += writeIntegerRight(6, iRun)
            Else
                sCombinedData += "      "
            End If
            '
            sCombinedData += " "
            '
            If nWhichSample(i) = 1 Then
                sCombinedData += "     1    "
            Else
                sCombinedData += "         2"
            End If
            '
            If i = 1 Then
                mRun += 1
                sCombinedData += writeIntegerRight(6, mRun)
            ElseIf nWhichSample(i - 1) * nWhichSample(i) = 2 Then
                mRun += 1
                sCombinedData += writeIntegerRight(6, mRun)
            Else
                sCombinedData += "       "
            End If
            '
            sCombinedData += vbCrLf
        Next i

        sCombinedData += "  --------------------------------------------------" & vbCrLf
        ' The footer repeats N1, N2 and the run count under each arrangement's columns.
        sCombinedData += writeIntegerRight(24, iN1)
        sCombinedData += writeIntegerRight(4, iN2)
        sCombinedData += writeIntegerRight(6, iRun)
        sCombinedData += writeIntegerRight(7, iN1)
        sCombinedData += writeIntegerRight(4, iN2)
        sCombinedData += writeIntegerRight(6, mRun)
        sCombinedData += vbCrLf

        sDocu += sCombinedData

    End Sub
    ''' <summary>
    ''' Adds a caution only when fewer than five values are pooled.
    ''' </summary>
    Private Sub addComments()
        '
        If kTotal < 5 Then
            '
            Dim sComments As String = ""
            '
            sComments += "    When the total number of elements (" & kTotal & ") in " & _
                             "the combined data table is too small, " & _
                             "the test result is less reliable. If you have two " & _
                             "binomial data sets, you may try Two Sample Proportion " & _
                             "Test in Categorial Menu." & vbCrLf
            sComments += vbCrLf
            sComments += vbCrLf

            sDocu += sComments
            '
        End If
        '
    End Sub
    ''' <summary>
    ''' Lists, for each possible run count 1..kRun, the probability from findProbOfRuns and the
    ''' running total. The totals at the observed counts become P(min) and P(max). Both start at 0,
    ''' so a run count outside the table leaves 0.
    ''' </summary>
    Private Sub showResult()
        '
        Dim sResult As String = ""
        sResult += "                       Runs = " & writeIntegerRight(4, iRun)
        sResult += "      Runs = " & writeIntegerRight(4, mRun) & vbCrLf
        sResult += vbCrLf
        sResult += vbCrLf
        dPmin = 0
        dPmax = 0
        '
        Dim kRun As Integer
        ' kRun is the largest possible number of runs: the smaller sample can split the other into
        ' at most 2·min+1 blocks, capped by the total count. Example: N1 = 3, N2 = 5 gives 7; N1 =
        ' N2 = 4 gives min(9, 8) = 8.
        If 2 * Math.Min(iN1, iN2) + 1 < iN1 + iN2 Then
            kRun = 2 * Math.Min(iN1, iN2) + 1
        Else
            kRun = iN1 + iN2
        End If
        sResult += "    PROBABILITY TABLE (N1 = " & iN1 & _
                         ", N2 = " & iN2 & ")" & vbCrLf
        sResult += vbCrLf
        sResult += "      Run       Prob.        CP     " & vbCrLf
        sResult += "    --------------------------------" & vbCrLf
        Dim dTotalP As Double = 0.0
        Dim dProb As Double = 1.0
        Dim dp As Double
        For i As Integer = 1 To kRun
            dp = findProbOfRuns(iN1, iN2, i)
            dTotalP += dp
            sResult += writeIntegerRight(9, i) & _
                             writeDoubleRight(12, iDeciP, dp)
            sResult += writeDoubleRight(12, iDeciP, dTotalP)
            '
            If i = iRun And i = mRun Then
                ' When both arrangements give the same count, one row carries both markers;
                ' otherwise P(min) is marked only when its count is below mRun.
                dPmin = dTotalP
                dPmax = dTotalP
                sResult += " <-- P(min) = P(max)"
            ElseIf i = iRun And i < mRun Then
                dPmin = dTotalP
                sResult += " <-- P(min)"
            ElseIf i = mRun Then
                dPmax = dTotalP
                sResult += " <-- P(max)"
            Else
            End If
            '
            sResult += vbCrLf
        Next i
        sResult += "    --------------------------------" & vbCrLf
        sResult += vbCrLf
        sResult += "       Prob. = Probability of each run" & vbCrLf
        sResult += "       CP    = Cumulative probability" & vbCrLf
        sResult += vbCrLf

        sResult += "    P(min) = P(Run <= " & iRun & ") = " & _
                         writeDD(dPmin) & vbCrLf
        sResult += "    P(max) = P(Run <= " & mRun & ") = " & _
                         writeDD(dPmax) & vbCrLf
        sResult += vbCrLf

        sDocu += sResult

    End Sub
    ''' <summary>
    ''' Rejects only when both p-values are below the level, and fails to reject only when both are
    ''' above. Any other combination, including a p-value equal to the level, gets the undecided
    ''' message. OK_Button_Click calls this twice: first with the exact-table values, then with the
    ''' normal-approximation values that replace them.
    ''' </summary>
    Private Sub sayRejectOrNot2(ByVal dP1 As Double, _
                                ByVal dP2 As Double)
        '
        Dim sTestResult As String = ""
        If dP1 < dSigLevel And dP2 < dSigLevel Then
            sTestResult += "    Reject the null hypothesis " & _
                                 "at the " & sSigLevel & _
                                 " significance level." & vbCrLf
            sTestResult += "    The two populations have different distributions." & vbCrLf
        ElseIf dP1 > dSigLevel And dP2 > dSigLevel Then
            sTestResult += "    Fail to reject the null hypothesis " & _
                                 "at the " & sSigLevel & _
                                 " significance level." & vbCrLf
            sTestResult += "    There is not enough evidence to " & _
                                 "support the alternative hypothesis." & vbCrLf
        Else
            sTestResult += "    Since P(min) < " & sSigLevel & _
                                 " and P(max) > " & sSigLevel & "," & vbCrLf
            sTestResult += "    the experimenter should decide an " & _
                                 "appropriate conclusion." & vbCrLf
        End If
        sTestResult += vbCrLf
        sTestResult += vbCrLf
        '
        sDocu += sTestResult
        '
    End Sub
    ''' <summary>
    ''' Normal approximation for the minimum-runs count, using mean 2·N1·N2/N + 1 and variance
    ''' 2·N1·N2·(2·N1·N2 − N)/(N²·(N − 1)). Example: N1 = N2 = 5 gives Mu = 6, variance 2000/900 ≈
    ''' 2.222 and Sigma ≈ 1.491. With 4 runs, Z ≈ −1.342, and with the +0.5 continuity correction Z
    ''' ≈ −1.006.
    ''' </summary>
    Private Sub showNormalApproxMin()
        '
        Dim sNormalMin As String = ""
        Dim dP1, dP2, dJ, dN, dMu, dSigma, dZ, dZ2, dZb, dZb2 As Double
        '
        dN = iN1 + iN2
        dJ = iN1 * iN2
        dZb = iRun
        dMu = 2.0 * dJ / dN + 1
        dZb2 = 2.0 * dJ * (2.0 * dJ - dN) / (dN ^ 2 * (dN - 1.0))
        ' If either sample is empty, N1·N2 is 0 and Sigma is 0, so Z becomes infinite or NaN,
        ' since Double division by zero does not throw.
        dSigma = dZb2 ^ 0.5
        dZ = (dZb - dMu) / dSigma
        dP1 = findLeftFromZ(dZ)
        dZ2 = (dZb - dMu + 0.5) / dSigma
        dP2 = findLeftFromZ(dZ2)
        '
        If dP1 > 1.0 Then dP1 = 1.0
        ' dPmin now holds the uncorrected normal value, capped at 1.0, replacing the exact value
        ' for the second sayRejectOrNot2; the continuity-corrected dP2 is only printed.
        dPmin = dP1
        '
        sNormalMin += "  Normal Approximation " & vbCrLf
        sNormalMin += vbCrLf
        sNormalMin += "    With minimum possible runs" & vbCrLf
        sNormalMin += vbCrLf
        sNormalMin += "    N1    = " & _
                            writeIntegerLeft(12, iN1) & _
                            " (N1>10 is recommended.)" & vbCrLf
        sNormalMin += "    N2    = " & _
                            writeIntegerLeft(12, iN2) & _
                            " (N2>10 is recommended.)" & vbCrLf
        sNormalMin += "    Runs  = " & _
                            writeIntegerLeft(12, iRun) & _
                            " (# of minimum possible runs)" & vbCrLf
        sNormalMin += "    Mu    = " & _
                            writeDoubleLeft(12, iDeci, dMu) & _
                            " (expected mean of runs)" & vbCrLf
        sNormalMin += "    Sigma = " & _
                            writeDoubleLeft(12, iDeci, dSigma) & _
                            " (expected standard deviation of runs)" & vbCrLf
        sNormalMin += "    Z     = " & _
                            writeDoubleLeft(12, iDeci, dZ) & _
                            " (test statistic)" & vbCrLf
        sNormalMin += "    P(<Z) = " & _
                            writeDoubleLeft(12, iDeciP, dP1) & _
                            " (by normal approximation)" & vbCrLf
        sNormalMin += "    Z     = " & _
                            writeDoubleLeft(12, iDeci, dZ2) & _
                            " (with continuity correction)" & vbCrLf
        sNormalMin += "    P(<Z) = " & _
                            writeDoubleLeft(12, iDeciP, dP2) & _
                            " (with continuity correction)" & vbCrLf
        sNormalMin += vbCrLf
        sNormalMin += vbCrLf

        sDocu += sNormalMin
    End Sub

    ''' <summary>
    ''' Same computation as showNormalApproxMin but with the maximum-runs count, and its uncorrected
    ''' P replaces dPmax. It prints no "Normal Approximation" heading because its block follows
    ''' directly after the minimum block.
    ''' </summary>
    Private Sub showNormalApproxMax()

        Dim sNormalMax As String = ""
        Dim dP1, dP2, dJ, dN, dMu, dSigma, dZ, dZ2, dZb, dZb2 As Double
        '
        dN = iN1 + iN2
        dJ = iN1 * iN2
        dZb = mRun
        dMu = 2.0 * dJ / dN + 1
        dZb2 = 2.0 * dJ * (2.0 * dJ - dN) / (dN ^ 2 * (dN - 1.0))
        dSigma = dZb2 ^ 0.5
        dZ = (dZb - dMu) / dSigma
        dP1 = findLeftFromZ(dZ)
        dZ2 = (dZb - dMu + 0.5) / dSigma
        dP2 = findLeftFromZ(dZ2)
        '
        If dP1 > 1.0 Then dP1 = 1.0
        dPmax = dP1
        '
        sNormalMax += "    With maximum possible runs" & vbCrLf
        sNormalMax += vbCrLf
        sNormalMax += "    N1    = " & _
                            writeIntegerLeft(12, iN1) & _
                            " (N1>10 is recommended.)" & vbCrLf
        sNormalMax += "    N2    = " & _
                            writeIntegerLeft(12, iN2) & _
                            " (N2>10 is recommended.)" & vbCrLf
        sNormalMax += "    Runs  = " & _
                            writeIntegerLeft(12, mRun) & _
                            " (# of maximum possible runs)" & vbCrLf
        sNormalMax += "    Mu    = " & _
                            writeDoubleLeft(12, iDeci, dMu) & _
                            " (expected mean of runs)" & vbCrLf
        sNormalMax += "    Sigma = " & _
                            writeDoubleLeft(12, iDeci, dSigma) & _
                            " (expected standard deviation of runs)" & vbCrLf
        sNormalMax += "    Z     = " & _
                            writeDoubleLeft(12, iDeci, dZ) & _
                            " (test statistic)" & vbCrLf
        sNormalMax += "    P(<Z) = " & _
                            writeDoubleLeft(12, iDeciP, dP1) & _
                            " (by normal approximation)" & vbCrLf
        sNormalMax += "    Z     = " & _
                            writeDoubleLeft(12, iDeci, dZ2) & _
                            " (with continuity correction)" & vbCrLf
        sNormalMax += "    P(<Z) = " & _
                            writeDoubleLeft(12, iDeciP, dP2) & _
                            " (with continuity correction)" & vbCrLf
        sNormalMax += vbCrLf
        sNormalMax += vbCrLf

        sDocu += sNormalMax
    End Sub
End Class
