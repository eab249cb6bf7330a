''' <summary>
''' Runs a Jonckheere-Terpstra trend test on grouped data held in shared arrays and appends the
''' report text to sDocu. On OK, the dialog reads the significance level, the median-order check box
''' and the direction, then draws plots. Unless the order check fails while the box is ticked, it
''' computes the test two ways. Method 1 builds an ordered contingency table of unique values by
''' group, takes S = P - Q and standardises it with a tie-corrected variance. Method 2 sums pairwise
''' Mann-Whitney counts into U and standardises it against U's null mean and variance. Results pass
''' between steps through fields, so the call order in OK_Button_Click must be kept.
''' </summary>
Public Class dlgJonckheere
    ''' <summary>
    ''' sSigLevel is the chosen level as a Single, used for printing; dSigLevel holds the same value
    ''' as a Double, used for critical values and p-value comparisons.
    ''' </summary>
    Dim sSigLevel As Single, dSigLevel As Double
    Dim bAsc As Boolean, bDesc As Boolean
    Dim bOrderIsOK As Boolean
    Dim bCheckBox As Boolean
    ''' <summary>
    ''' dCombineUnique is 1-based and ascending, and its element 0 is unused; iUniqueN counts the
    ''' filled entries.
    ''' </summary>
    Dim dCombineUnique() As Double, iUniqueN As Integer
    ''' <summary>
    ''' iCount(i, j) is how many values of group j equal the i-th unique value, so rows run from
    ''' smallest to largest value and columns follow group order.
    ''' </summary>
    Dim iCount(,) As Integer
    ''' <summary>
    ''' nS is P - Q from findPQS; dVarS is its variance from showNTiMi, which must run after findPQS
    ''' and showOrderedContingencyTable.
    ''' </summary>
    Dim nS As Integer, dVarS As Double
    ''' <summary>
    ''' iRowSum holds the tie counts Ti per unique value, iColSum the group sizes Mi, and
    ''' iGrandTotal the total count n.
    ''' </summary>
    Dim iRowSum() As Integer, iColSum() As Integer, iGrandTotal As Integer
    Dim dZ As Double, dP As Double
    ''' <summary>
    ''' dZ2 and dP2 are Method 2's z and p-value; sUxy is the summed U over all group pairs.
    ''' </summary>
    Dim dZ2 As Double, dP2 As Double, sUxy As Single

    Private Sub dlgJonckheere_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Centres the dialog inside the main window; the / gives a Double, which is converted when
        ' it is assigned to Top and Left.
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' Defaults are ascending order, order check on, and a 5% level.
        RadioAsc.Checked = True
        RadioDesc.Checked = False
        CheckBoxOrderdMedian.Checked = True

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()

        ' Empties the shared report buffer, so a cancelled dialog leaves no text behind.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgJonckheere_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Runs however the dialog closes; after Cancel or OK it runs a second time, because those
        ' handlers call it too.
        activateOtherForms()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' no need to make vsFile
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        activateOtherForms()

        readSigLevel()
        ' Both flags must be set before checkTheOrder, which reads bAsc and bCheckBox.
        readCheckBox()
        readAscOrDesc()
        drawDotPlotInBox(3)
        drawBoxWhiskersInBox(3)

        ' Because And does not short-circuit, checkTheOrder always runs. When it fails with the
        ' box ticked, it has already appended its explanation, so only writeTheResults runs below.
        ' With the box unticked, a bad order is ignored and the test proceeds.
        If checkTheOrder() = False And bCheckBox Then
            ' 순서 잘못. 검정 종료.
        Else
            showTitleHypothesis()
            sayMethod1()
            showDataTable1DwithMedian()
            ' Order matters here: the unique values feed countNumberOfData, whose counts feed the
            ' table, which also fills iColSum and iGrandTotal for showNTiMi.
            makeCombineSortData()
            countNumberOfData()
            showOrderedContingencyTable()
            findPQS()
            showNTiMi()
            sayTSandProb()
            sayRejectOrNot()
            sayMethod2()
            showDataTable1DwithMedian()
            ' Method 2 reads the raw dData directly and does not use the contingency table.
            findUxy()
            findZbyMethod2()
            sayRejectOrNot2()

            writeTheResults()

            Me.Close()
            frmDocu.richText.Focus()
            ' Leaves early so writeTheResults is not called a second time below.
            Exit Sub
        End If

        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readSigLevel()
        ' The second argument, 0.05, is passed to changePercent2Decimal alongside the typed text.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        dSigLevel = sSigLevel
    End Sub

    Private Sub readAscOrDesc()
        If RadioAsc.Checked = True Then
            bAsc = True
            bDesc = False
        Else
            bAsc = False
            bDesc = True
        End If
    End Sub

    Private Sub readCheckBox()
        If CheckBoxOrderdMedian.Checked = True Then
            bCheckBox = True
        Else
            bCheckBox = False
        End If
    End Sub

    ''' <summary>
    ''' Walks adjacent pairs of dQuartile(i, 2), the values printed as group medians. Ascending
    ''' order requires each median to be no larger than the next, so equal medians pass. Example:
    ''' medians 3, 5, 4 ascending fail at i = 2, since 5 &gt; 4. With one group the loop never runs
    ''' and the result is True.
    ''' </summary>
    Function checkTheOrder()
        Dim i As Integer, sTemp As String
        Dim bOrderIsOK As Boolean

        ' 순서 검사
        bOrderIsOK = True
        sTemp = ""
        For i = 1 To iGroupSu - 1
            If bAsc = True Then
                If dQuartile(i, 2) > dQuartile(i + 1, 2) Then
                    bOrderIsOK = False
                    Exit For
                End If
            Else
                If dQuartile(i, 2) < dQuartile(i + 1, 2) Then
                    bOrderIsOK = False
                    Exit For
                End If
            End If
        Next i
        ' The explanation is added only when the check box is ticked; otherwise the result is just
        ' returned.
        If bOrderIsOK = False And bCheckBox = True Then
            sTemp = sTemp & "JONCKHEERE-TERPSTRA TEST" & vbCrLf & vbCrLf
            sTemp = sTemp & "  Rearrange the groups in order before the test." & vbCrLf & vbCrLf

            For i = 1 To iGroupSu
                sTemp = sTemp & "    Median " & i & " = " & writeDD(dQuartile(i, 2)) & vbCrLf
            Next i
            sTemp = sTemp & vbCrLf
            If bAsc = True Then
                sTemp = sTemp & "  You selected the ascending order of medians." & vbCrLf
            Else
                sTemp = sTemp & "  You selected the descending order of medians." & vbCrLf
            End If
            sTemp = sTemp & vbCrLf
            sTemp = sTemp & vbCrLf

            sDocu = sDocu & sTemp
        End If

        checkTheOrder = bOrderIsOK
    End Function

    Private Sub showTitleHypothesis()
        Dim sTemp As String
        Dim i As Integer

        sTemp = ""
        sTemp = sTemp & "JONCKHEERE-TERPSTRA TEST (= JONCKHEERE TREND TEST)" & vbCrLf & vbCrLf
        sTemp = sTemp & "    Ho: Median 1"
        ' With three groups this yields "Ho: Median 1 = Median 2 = Median 3" and, for ascending,
        ' "Ha: Median 1 <= Median 2 <= Median 3".
        For i = 2 To iGroupSu
            sTemp = sTemp & " = Median " & i
        Next i
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & "    Ha: Median 1"
        If bAsc = True Then
            For i = 2 To iGroupSu
                sTemp = sTemp & " <= Median " & i
            Next i
        Else
            For i = 2 To iGroupSu
                sTemp = sTemp & " >= Median " & i
            Next i
        End If
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & "        (with at least one strict inequality)" & vbCrLf
        sTemp = sTemp & "        (Significance Level = " & sSigLevel & ")" & vbCrLf
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf

        sDocu = sDocu & sTemp
    End Sub

    Private Sub sayMethod1()
        Dim sTemp As String

        sTemp = ""
        sTemp = sTemp & "  -- Method 1 --" & vbCrLf & vbCrLf

        sDocu = sDocu & sTemp
    End Sub

    ''' <summary>
    ''' Requires at least one value, because dSortData(1) is read unconditionally. Arrays here are
    ''' 1-based. Example: data 2, 5, 2, 7 sort to 2, 2, 5, 7 and give the unique values 2, 5, 7 with
    ''' iUniqueN = 3.
    ''' </summary>
    Private Sub makeCombineSortData()
        Dim i As Integer, j As Integer, k As Integer
        Dim iTotal As Integer
        Dim dSortData() As Double, dTemp As Double
        Dim iCount As Integer

        ' 전체가 몇 개인가.
        iTotal = 0
        For i = 1 To iGroupSu
            iTotal = iTotal + iElement(i)
        Next i

        ' 담을 그릇. 자료를 모두 담은 후 정렬.
        ReDim dSortData(iTotal)
        k = 0
        For i = 1 To iGroupSu
            For j = 1 To iElement(i)
                k = k + 1
                dSortData(k) = dData(i, j)
            Next j
        Next i

        ' sort
        For i = 1 To iTotal - 1
            For j = i + 1 To iTotal
                If dSortData(i) > dSortData(j) Then
                    dTemp = dSortData(i)
                    dSortData(i) = dSortData(j)
                    dSortData(j) = dTemp
                End If
            Next j
        Next i

        ' how many unique are there?
        iCount = 1
        ' This first pass only sizes the array; a strict increase from the previous value marks a
        ' new unique value, which works only because the data is sorted.
        For i = 2 To iTotal
            If dSortData(i - 1) < dSortData(i) Then
                iCount = iCount + 1
            End If
        Next i

        'unique data를 담을 그릇.
        ReDim dCombineUnique(iCount)
        j = 1
        dCombineUnique(j) = dSortData(1)

        For i = 2 To iTotal
            ' Compares with the last stored unique value, so duplicates that follow it are
            ' skipped.
            If dCombineUnique(j) < dSortData(i) Then
                j = j + 1
                dCombineUnique(j) = dSortData(i)
            End If
        Next i
        iUniqueN = j
    End Sub

    Private Sub countNumberOfData()
        Dim i As Integer, j As Integer, k As Integer

        ' ReDim already yields zeros; the loop below resets them explicitly.
        ReDim iCount(iUniqueN, iGroupSu)
        ReDim iRowSum(iUniqueN)
        For i = 1 To iUniqueN
            iRowSum(i) = 0
            For j = 1 To iGroupSu
                iCount(i, j) = 0
            Next j
        Next i

        For i = 1 To iUniqueN
            For j = 1 To iGroupSu
                For k = 1 To iElement(j)
                    ' Exact Double equality is sufficient here, because every unique value was
                    ' copied from these same data. Example: groups {2, 5} and {2, 7} give row 2
                    ' counts (1, 1), so Ti = 2.
                    If (dCombineUnique(i) = dData(j, k)) Then
                        iCount(i, j) = iCount(i, j) + 1
                    End If
                Next k
            Next j
        Next i

        For i = 1 To iUniqueN
            For j = 1 To iGroupSu
                iRowSum(i) = iRowSum(i) + iCount(i, j)
            Next j
        Next i
    End Sub

    Private Sub showOrderedContingencyTable()
        Dim i As Integer, j As Integer
        Dim sTemp As String

        sTemp = ""

        ' Column and grand totals are computed here, not in countNumberOfData, so showNTiMi
        ' depends on this routine having run.
        ReDim iColSum(iGroupSu)
        For j = 1 To iGroupSu
            iColSum(j) = 0
            For i = 1 To iUniqueN
                iColSum(j) = iColSum(j) + iCount(i, j)
            Next i
        Next j

        iGrandTotal = 0
        For j = 1 To iGroupSu
            iGrandTotal = iGrandTotal + iColSum(j)
        Next j

        ' show table
        sTemp = sTemp & "  ORDERED CONTINGENCY TABLE" & vbCrLf & vbCrLf
        sTemp = sTemp & "      Data "
        For j = 1 To iGroupSu
            sTemp = sTemp & "  Group" & j
        Next j
        sTemp = sTemp & "      Ti " & vbCrLf
        sTemp = sTemp & "    -------+"
        For j = 1 To iGroupSu
            sTemp = sTemp & writeSymbol(8, "-")
        Next j
        sTemp = sTemp & "+--------" & vbCrLf

        For i = 1 To iUniqueN
            sTemp = sTemp & writeStringRight(10, dCombineUnique(i).ToString) & " |"
            For j = 1 To iGroupSu
                ' Zero counts print as blank cells of the same 8-character width, keeping columns
                ' aligned.
                If iCount(i, j) > 0 Then
                    sTemp = sTemp & writeIntegerRight(6, iCount(i, j)) & "  "
                Else
                    sTemp = sTemp & "        "
                End If
            Next j
            sTemp = sTemp & "|" & writeIntegerRight(6, iRowSum(i)) & vbCrLf
        Next i

        sTemp = sTemp & "    -------+"
        For j = 1 To iGroupSu
            sTemp = sTemp & writeSymbol(8, "-")
        Next j
        sTemp = sTemp & "+--------" & vbCrLf

        sTemp = sTemp & "        Mi "
        For j = 1 To iGroupSu
            sTemp = sTemp & writeIntegerRight(7, iColSum(j)) & " "
            If j = iGroupSu Then
                sTemp = sTemp & " "
            End If
        Next j
        sTemp = sTemp & writeIntegerRight(7, iGrandTotal) & " " & vbCrLf

        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf

        sDocu = sDocu & sTemp
    End Sub

    Private Sub findPQS()
        Dim i As Integer, j As Integer, k As Integer, l As Integer
        Dim sTemp As String
        Dim sP As Integer, sQ As Integer

        ' For every nonempty cell, P adds its count times the counts strictly below it (larger
        ' value) and to its right (later group). Cells in the same row or column are ties and
        ' enter neither P nor Q.
        sP = 0
        For i = 1 To iUniqueN - 1
            For j = 1 To iGroupSu - 1
                If iCount(i, j) > 0 Then
                    For k = i + 1 To iUniqueN
                        For l = j + 1 To iGroupSu
                            sP = sP + iCount(i, j) * iCount(k, l)
                        Next l
                    Next k
                End If
            Next j
        Next i

        ' Q mirrors P: each nonempty cell's count is multiplied by the counts below it (larger
        ' value) and to its left (earlier group).
        sQ = 0
        For i = 1 To iUniqueN - 1
            For j = 2 To iGroupSu
                If iCount(i, j) > 0 Then
                    For k = i + 1 To iUniqueN
                        For l = 1 To j - 1
                            sQ = sQ + iCount(i, j) * iCount(k, l)
                        Next l
                    Next k
                End If
            Next j
        Next i

        ' Example: groups {1, 2} and {3} give cells (1,1), (2,1) and (3,2), each 1. P = 1 + 1 = 2,
        ' and Q = 0 because no cell in group 2 has a larger value in group 1, so S = 2. A positive
        ' S means later groups tend to hold larger values.
        nS = sP - sQ
        ' show step
        sTemp = ""
        sTemp = sTemp & "    P = " & sP & vbCrLf
        sTemp = sTemp & "    Q = " & sQ & vbCrLf
        sTemp = sTemp & "    S = " & sP & " - " & sQ & " = " & nS & vbCrLf
        sTemp = sTemp & vbCrLf

        sDocu = sDocu & sTemp
    End Sub

    Private Sub showNTiMi()
        Dim i As Integer, j As Integer, sN As Integer, sN2 As Integer, sN3 As Integer
        Dim sTemp As String

        Dim sSumTi2 As Integer, sSumTi3 As Integer, sSumMi2 As Integer, sSumMi3 As Integer

        sTemp = ""
        sN = iGrandTotal
        ' ^ returns a Double that is converted to Integer on assignment. n ^ 3 fits in an Integer
        ' only up to n = 1290, and beyond that the conversion throws OverflowException.
        sN2 = sN ^ 2
        sN3 = sN ^ 3

        ' Tj, Tj square, Tj cubic
        sSumTi2 = 0
        sSumTi3 = 0
        For i = 1 To iUniqueN
            sSumTi2 = sSumTi2 + (iRowSum(i)) ^ 2
            sSumTi3 = sSumTi3 + (iRowSum(i)) ^ 3
        Next i
        sSumMi2 = 0
        sSumMi3 = 0
        For j = 1 To iGroupSu
            sSumMi2 = sSumMi2 + (iColSum(j)) ^ 2
            sSumMi3 = sSumMi3 + (iColSum(j)) ^ 3
        Next j

        ' 나타내기
        sTemp = sTemp & "    n = " & sN & vbCrLf
        sTemp = sTemp & "    n ^ 2 = " & sN2 & vbCrLf
        sTemp = sTemp & "    n ^ 3 = " & sN3 & vbCrLf & vbCrLf
        sTemp = sTemp & "    Sum(Ti ^ 2) = " & sSumTi2 & vbCrLf
        sTemp = sTemp & "    Sum(Ti ^ 3) = " & sSumTi3 & vbCrLf & vbCrLf
        sTemp = sTemp & "    Sum(Mi ^ 2) = " & sSumMi2 & vbCrLf
        sTemp = sTemp & "    Sum(Mi ^ 3) = " & sSumMi3 & vbCrLf & vbCrLf

        ' varX
        dVarS = (2 * (sN3 - sSumTi3 - sSumMi3) + 3 * (sN2 - sSumTi2 - sSumMi2) + 5 * sN) / 18
        ' Each tie term is an Integer sum. Their product and the divisor 9*n*(n-1)*(n-2) are
        ' formed in Double. With
        ' n below 3 the divisor is zero, and / gives Infinity or NaN instead of an error.
        dVarS = dVarS + (CDbl(sSumTi3 - 3 * sSumTi2 + 2 * sN) * (sSumMi3 - 3 * sSumMi2 + 2 * sN)) / (9.0 * sN * (sN - 1) * (sN - 2))
        ' With no ties every Ti is 1, so Sum(Ti ^ 2) = n and this term is zero. The previous term
        ' is also zero then, since n - 3n + 2n = 0, leaving only the first term.
        dVarS = dVarS + (CDbl(sSumTi2 - sN) * (sSumMi2 - sN)) / (2 * sN * (sN - 1))

        sTemp = sTemp & "    Var(S) = " & vbCrLf

        sTemp = sTemp & "     (2(" & sN3 & " - " & sSumTi3 & " - " & sSumMi3 & ") + 3(" & sN2 & " - " & sSumTi2 & " - " & sSumMi2 & ") "
        sTemp = sTemp & "+ 5(" & sN & ")) / 18 +" & vbCrLf
        sTemp = sTemp & "     (" & sSumTi3 & " - 3(" & sSumTi2 & ") + 2(" & sN & "))(" & sSumMi3 & " - 3(" & sSumMi2 & ") + 2(" & sN & ")) / "
        sTemp = sTemp & "9(" & sN & ")(" & sN & " - 1)(" & sN & " - 2) + " & vbCrLf
        sTemp = sTemp & "     (" & sSumTi2 & " - " & sN & ")(" & sSumMi2 & " - " & sN & ") / 2(" & sN & ")(" & sN & " - 1)" & vbCrLf
        sTemp = sTemp & "     = " & writeDD(dVarS) & vbCrLf & vbCrLf

        sDocu = sDocu & sTemp
    End Sub

    Private Sub sayTSandProb()
        Dim sTemp As String
        Dim dTemp As Double

        sTemp = ""

        dTemp = findZfromRight(dSigLevel)
        sTemp = sTemp & "    Critical Value: Z(" & sSigLevel & ") = " & writeDD(dTemp) & vbCrLf

        ' ^ binds tighter than /, so S is divided by the square root of Var(S). A zero variance
        ' gives Infinity or NaN rather than an error.
        dZ = nS / dVarS ^ 0.5
        dP = findRightFromZ(dZ)
        ' findRightFromZ's result is flipped for descending order, so the p-value refers to the
        ' lower tail, matching the "P(<Z)" label.
        If bDesc = True Then
            dP = 1 - dP
        End If

        sTemp = sTemp & "    Test Statistic: Z = " & nS & " / (" & writeDD(dVarS) & " ^ 0.5) = " & writeDD(dZ) & vbCrLf
        If bAsc = True Then
            sTemp = sTemp & "    P(>Z) = "
        Else
            sTemp = sTemp & "    P(<Z) = "
        End If
        sTemp = sTemp & writeDD(dP) & vbCrLf & vbCrLf

        sDocu = sDocu & sTemp
    End Sub

    Private Sub sayRejectOrNot()
        Dim sTemp As String
        Dim i As Integer

        sTemp = ""
        ' The decision compares the p-value with the level and rejects only when p is strictly
        ' smaller; the printed critical value plays no part in it.
        If dP < dSigLevel Then
            sTemp = sTemp & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sTemp = sTemp & "    Median 1"
            If bAsc = True Then
                For i = 2 To iGroupSu
                    sTemp = sTemp & " <= Median " & i
                Next i
            Else
                For i = 2 To iGroupSu
                    sTemp = sTemp & " >= Median " & i
                Next i
            End If
            sTemp = sTemp & " (with at least one strict inequality)" & vbCrLf
            sTemp = sTemp & vbCrLf
        Else
            sTemp = sTemp & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sTemp = sTemp & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf

        sDocu = sDocu & sTemp
    End Sub

    Private Sub sayMethod2()
        Dim sTemp As String

        sTemp = ""
        sTemp = sTemp & "  -- Method 2 --" & vbCrLf & vbCrLf

        sDocu = sDocu & sTemp
    End Sub

    Private Sub findUxy()
        Dim sTemp As String
        Dim i As Integer, j As Integer, iElementSum As Integer
        Dim k As Integer, l As Integer, iWork As Integer, j1 As Integer
        Dim sUx() As Single, sUy As Single, iCount As Integer

        sTemp = ""

        ' iElementSum is the number of group pairs, g(g - 1) / 2, so four groups give six U
        ' values.
        iElementSum = 0
        For i = 1 To iGroupSu - 1
            iElementSum = iElementSum + i
        Next i
        ReDim sUx(iElementSum)

        ' iCount indexes sUx by pair in the order (1,2), (1,3) ... (1,g), (2,3) and so on.
        iCount = 1
        sUy = 0
        For j = 1 To iGroupSu - 1
            iWork = iElement(j)
            For k = j + 1 To iGroupSu
                l = iElement(k)
                sTemp = sTemp & "    U" & j & "," & k & " = "
                For i = 1 To iWork
                    For j1 = 1 To l
                        ' Each value of group j scores 1 for every larger value in group k and 0.5
                        ' for every equal one. Example: groups {1, 3} and {2, 3} give 2 + 0.5 =
                        ' 2.5 for U1,2.
                        If dData(j, i) < dData(k, j1) Then
                            sUy = sUy + 1
                        Else
                            If dData(j, i) = dData(k, j1) Then
                                sUy = sUy + 0.5
                            End If
                        End If
                    Next j1
                    sTemp = sTemp & sUy
                    ' sUx starts at zero from ReDim, and sUy is reset after each element, so each
                    ' pair's total is built from per-element counts.
                    sUx(iCount) = sUx(iCount) + sUy
                    sUy = 0
                    If i < iWork Then
                        sTemp = sTemp & " + "
                    Else
                        sTemp = sTemp & " = "
                    End If
                Next i
                sTemp = sTemp & sUx(iCount) & vbCrLf
                iCount = iCount + 1
            Next k
        Next j
        sUxy = 0
        For i = 1 To iElementSum
            sUxy = sUxy + sUx(i)
        Next i
        sTemp = sTemp & vbCrLf
        ' Requires at least two groups; otherwise sUx has only index 0.
        sTemp = sTemp & "    U = " & sUx(1)
        For i = 2 To iElementSum
            sTemp = sTemp & " + " & sUx(i)
        Next i
        sTemp = sTemp & " = " & sUxy & vbCrLf
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf

        sDocu = sDocu & sTemp
    End Sub

    Private Sub findZbyMethod2()
        Dim i As Integer
        Dim sTemp As String, sEu As Double, sVarUxy As Double, dTemp As Double

        ' E(U) = (N^2 - sum ni^2) / 4, using iTotalElement as N. Example: two groups of 2 give (16
        ' - 8) / 4 = 2.
        sEu = iTotalElement ^ 2
        For i = 1 To iGroupSu
            sEu = sEu - iElement(i) ^ 2
        Next i
        sEu = sEu / 4
        ' Var(U) = (N^2(2N + 3) - sum ni^2(2ni + 3)) / 72 has no tie terms, unlike Var(S), so Z
        ' can differ from Method 1 when values repeat. Example: two groups of 2 give (176 - 56) /
        ' 72, about 1.667.
        sVarUxy = iTotalElement ^ 2 * (2 * iTotalElement + 3)
        For i = 1 To iGroupSu
            sVarUxy = sVarUxy - iElement(i) ^ 2 * (2 * iElement(i) + 3)
        Next i
        sVarUxy = sVarUxy / 72

        dZ2 = (sUxy - sEu) / sVarUxy ^ 0.5
        dP2 = findRightFromZ(dZ2)
        ' Flipped for descending order, as in Method 1, so the same lower-tail label applies.
        If bDesc = True Then
            dP2 = 1 - dP2
        End If

        ' show step
        sTemp = ""

        dTemp = findZfromRight(dSigLevel)
        sTemp = sTemp & "    Critical Value: Z(" & sSigLevel & ") = " & writeDD(dTemp) & vbCrLf & vbCrLf

        sTemp = sTemp & "    E(U) = " & writeDD(sEu) & vbCrLf
        sTemp = sTemp & "    Var(U) = " & writeDD(sVarUxy) & vbCrLf
        sTemp = sTemp & "    Test Statistic: Z = (" & sUxy & " - " & writeDD(sEu) & ") / " & writeDD(sVarUxy) & " ^ 0.5 = "
        sTemp = sTemp & writeDD(dZ2) & vbCrLf
        If bAsc = True Then
            sTemp = sTemp & "    P(>Z) = "
        Else
            sTemp = sTemp & "    P(<Z) = "
        End If
        sTemp = sTemp & writeDD(dP2) & vbCrLf
        sTemp = sTemp & vbCrLf

        sDocu = sDocu & sTemp
    End Sub

    Private Sub sayRejectOrNot2()
        Dim sTemp As String
        Dim i As Integer

        sTemp = ""
        ' Applies the same strict p < level rule as Method 1, but to Method 2's p-value, so the
        ' two methods may reach different conclusions.
        If dP2 < dSigLevel Then
            sTemp = sTemp & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sTemp = sTemp & "    Median 1"
            If bAsc = True Then
                For i = 2 To iGroupSu
                    sTemp = sTemp & " <= Median " & i
                Next i
            Else
                For i = 2 To iGroupSu
                    sTemp = sTemp & " >= Median " & i
                Next i
            End If
            sTemp = sTemp & " (with at least one strict inequality)" & vbCrLf
            sTemp = sTemp & vbCrLf
        Else
            sTemp = sTemp & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sTemp = sTemp & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf

        sDocu = sDocu & sTemp
    End Sub
End Class
