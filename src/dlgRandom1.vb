''' <summary>
''' Runs several randomness tests on each data sequence and appends their text reports to the shared
''' sDocu string. On OK, for every group from 1 to iGroupSu it writes a title, a dot plot of the
''' data and the hypotheses, and then counts the distinct values. It then runs a runs test about the
''' median (only when there is more than one distinct value), a runs test about the mean, and a runs
''' up and down test (only when there are more than five distinct values). makeCenterMedian or
''' makeCenterMean leaves its center in the field dCenter, and the runs test that follows reads it;
''' each test resets and overwrites the shared counts iN1, iN2, iRun and the flags in bNewRun. The
''' reject or fail decisions use the significance level read from the combo box before any report
''' text is built, and Cancel empties sDocu instead.
''' </summary>
Public Class dlgRandom1

    ''' <summary>
    ''' Number of distinct values in the current group, set by countDifferentData; it decides which
    ''' tests run and how the center is chosen.
    ''' </summary>
    Dim iHowManyDiffData As Integer
    ''' <summary>
    ''' Split point for the current center-based runs test. Values below it count toward iN1 and
    ''' values above it toward iN2; values exactly equal to it are in neither count and neither
    ''' start nor break a run.
    ''' </summary>
    Dim dCenter As Double
    ''' <summary>
    ''' Indexed 1 to the group size; True where an observation opens a new run about dCenter, so the
    ''' report pass can number the runs without repeating the run logic.
    ''' </summary>
    Dim bNewRun() As Boolean
    ''' <summary>
    ''' iN1 and iN2 hold below and above counts in the center-based tests, and up and down step
    ''' counts in makeRunsUpRunsDown; each test resets them before use.
    ''' </summary>
    Dim iN1 As Integer
    Dim iN2 As Integer
    ''' <summary>
    ''' Number of runs found by the most recent test; the report text and the exact tail sums read
    ''' it.
    ''' </summary>
    Dim iRun As Integer
    Dim sSigLevel As Single ' significance level as fraction
    ''' <summary>
    ''' Double copy of the level, used for comparisons with p-values, while the Single is the value
    ''' printed in the messages.
    ''' </summary>
    Dim dSigLevel As Double

    ''' <summary>
    ''' Empties the shared sDocu buffer before closing, so none of the report text built so far is
    ''' passed on.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        sDocu = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' Docks the dialog as an MDI child and centers it using frmMain's width and height; the three
    ''' levels are offered with 5% preselected, and readSigLevel later parses whatever text the box
    ''' holds.
    ''' </summary>
    Private Sub dlgRandom1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = frmMain
        With Me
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
        Dim iGr As Integer

        ' Order matters below: readSigLevel must run before sayHypothesis prints the level,
        ' countDifferentData must precede the center and test calls because they read
        ' iHowManyDiffData, and each makeCenter call must come directly before its runs test,
        ' which reads dCenter.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()
        readSigLevel()
        For iGr = 1 To iGroupSu
            makeTitle(iGr)
            showDistribution(iGr)
            sayHypothesis()
            countDifferentData(iGr)
            ' The median test needs at least two distinct values to split the data; the mean test
            ' runs regardless.
            If iHowManyDiffData > 1 Then
                makeCenterMedian(iGr)
                makeRunsTestMedian(iGr)
            End If
            makeCenterMean(iGr)
            makeRunsTestMean(iGr)
            ' The up and down test runs only when the group has more than five distinct values.
            If iHowManyDiffData > 5 Then
                makeRunsUpRunsDown(iGr)
            End If
        Next iGr
        ' writeTheResults is called once, after every group's text has been appended to sDocu, and
        ' then focus moves to frmDocu's rich text box.
        Call writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readSigLevel()
        ' Converts the combo text, such as "5%", with 0.05 as the second argument, which matches
        ' the preselected choice.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        dSigLevel = sSigLevel
    End Sub

    Private Sub makeTitle(ByVal iGr As Integer)
        sDocu = sDocu & "RANDOMNESS TEST FOR SEQUENCE " & CStr(iGr) & vbCrLf
        sDocu = sDocu & vbCrLf ' 1 line ?
    End Sub

    ''' <summary>
    ''' Draws a text dot plot with one row per observation in data order, placing a star in one of
    ''' 25 columns (0 to 24) according to where the value lies between the group's minimum and
    ''' maximum.
    ''' </summary>
    Private Sub showDistribution(ByVal iGr As Integer)
        Dim s As String
        Dim iElem As Object
        Dim iYmax As Integer
        Dim dInter As Double
        Dim iLine As Integer
        Dim iCol As Integer
        Dim sSpace(,) As String
        Dim iPlace As Integer
        s = ""
        iElem = iElement(iGr)
        iYmax = 24
        ' Rows are 1 to iElem and columns are 0 to iYmax; row 0 of the array is left unused.
        ReDim sSpace(iElem, iYmax)
        For iLine = 1 To iElem
            For iCol = 0 To iYmax
                sSpace(iLine, iCol) = " "
            Next iCol
        Next iLine
        dInter = dMax(iGr) - dMin(iGr)
        For iLine = 1 To iElem
            If dInter = 0 Then ' in case all data are the same.
                ' Column 12 is the middle of the 0 to 24 span, so identical data plot down the
                ' center.
                sSpace(iLine, 12) = "*"
            Else
                ' Scales the value to 0..24, for example min 10, max 20 and value 15 give 0.5 * 24
                ' = 12; CInt rounds to the nearest column, so the min lands in column 0 and the
                ' max in column 24.
                iPlace = CInt((dData(iGr, iLine) - dMin(iGr)) / dInter * iYmax)
                sSpace(iLine, iPlace) = "*"
            End If
        Next iLine

        s = s & "  DISTRIBUTION OF DATA" & vbCrLf
        s = s & vbCrLf
        s = s & "    No   Min                     Max " & vbCrLf
        ' Inside the border, the '+' marks sit over columns 0, 6, 12, 18 and 24, that is, the
        ' minimum, the quarter points and the maximum of the range.
        s = s & "        +-+-----+-----+-----+-----+-+" & vbCrLf
        For iLine = 1 To iElem
            s = s & writeIntegerRight(6, iLine) & "  | "
            For iCol = 0 To iYmax
                s = s & sSpace(iLine, iCol)
            Next iCol
            s = s & " |" & vbCrLf
        Next iLine
        s = s & "        +-+-----+-----+-----+-----+-+" & vbCrLf
        '           1234567 1234567890123 12345678901234 
        s = s & "          " & writeStringLeft(12, dMin(iGr).ToString()) _
                             & writeStringRight(13, dMax(iGr).ToString()) & vbCrLf
        s = s & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu & s
    End Sub

    ''' <summary>
    ''' Prints the level as a fraction, for example 0.05, so it must run after readSigLevel.
    ''' </summary>
    Private Sub sayHypothesis()
        Dim s As String
        s = ""
        s = s & "  Hypotheses" & vbCrLf & vbCrLf
        s = s & "    Ho: The observations in the sample are randomly generated." & vbCrLf
        s = s & "    Ha: The observations in the sample are not randomly generated." & vbCrLf
        s = s & "        (Significance Level = " & CStr(sSigLevel) & ")" & vbCrLf
        s = s & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu & s
    End Sub

    ''' <summary>
    ''' Counts distinct values by counting strict increases between neighbors in dDataSorted, which
    ''' must be in ascending order; for example, 2, 2, 3, 5, 5 gives 1 + 2 = 3, and a group with one
    ''' element gives 1.
    ''' </summary>
    Private Sub countDifferentData(ByVal iGr As Integer)
        Dim iI As Integer
        Dim iElem As Integer
        iElem = iElement(iGr)
        iHowManyDiffData = 1
        For iI = 1 To iElem - 1
            If dDataSorted(iGr, iI) < dDataSorted(iGr, iI + 1) Then
                iHowManyDiffData = iHowManyDiffData + 1
            End If
        Next iI
    End Sub

    ''' <summary>
    ''' With exactly two distinct values the median would equal one of them, which would put that
    ''' whole group on the center and leave it uncounted; the midpoint of min and max splits the two
    ''' values instead (0 and 1 give 0.5).
    ''' </summary>
    Private Sub makeCenterMedian(ByVal iGr As Integer)
        If iHowManyDiffData > 2 Then
            dCenter = dQuartile(iGr, 2) ' median
        Else
            dCenter = (dMin(iGr) + dMax(iGr)) / 2
        End If
    End Sub

    ''' <summary>
    ''' Wald–Wolfowitz runs test about dCenter. A first pass counts values below and above the
    ''' center and marks where each run starts, the counts feed a normal approximation, a second
    ''' pass writes the per-row table, and exact tail probabilities are then summed with
    ''' findProbOfRuns.
    ''' </summary>
    Private Sub makeRunsTestMedian(ByVal iGr As Integer)
        Dim s As String
        Dim iElem As Integer
        Dim iB As Integer
        Dim bNewRunNeed As Boolean
        Dim bRunStart As Boolean
        Dim bNewRunStart As Boolean
        Dim dMuR As Double
        Dim dSigmaR As Double
        Dim dz As Double
        Dim dPtwo As Double
        Dim ss As String
        Dim N As Integer
        Dim dprInt As Double
        Dim dProbLeft As Double
        Dim dProbRight As Double

        s = ""
        iElem = iElement(iGr)
        ReDim bNewRun(iElem)
        iN1 = 0
        iN2 = 0
        For iB = 1 To iElem 'count above, below and same
            If dData(iGr, iB) < dCenter Then
                iN1 = iN1 + 1
            ElseIf dData(iGr, iB) > dCenter Then
                iN2 = iN2 + 1
            Else
            End If
        Next iB
        ' bRunStart turns True at the first value not on the center. After that, bNewRunStart is
        ' True while the current run is above the center (so a value below opens a new run) and
        ' False while it is below.
        iRun = 0
        bRunStart = False
        bNewRunNeed = False
        bNewRunStart = False
        For iB = 1 To iElem 'count runs
            If dData(iGr, iB) = dCenter Then
                bNewRunNeed = False
                bNewRun(iB) = False
            Else
                ' For the first off-center value, bNewRunStart is set to the opposite of its side,
                ' so the test just below always opens run 1 on it.
                If bRunStart = False Then
                    bRunStart = True
                    If dData(iGr, iB) > dCenter Then
                        bNewRunStart = False
                    Else
                        bNewRunStart = True
                    End If
                End If
                ' Example with center 3: data 1, 5, 3, 6, 2 give runs {1}, {5, 6} and {2}, so iRun
                ' is 3; the value 3 is skipped and does not split 5 from 6.
                If dData(iGr, iB) > dCenter And bNewRunStart = False Then
                    bNewRunNeed = True
                    bNewRun(iB) = True
                    bNewRunStart = True
                    iRun = iRun + 1
                ElseIf dData(iGr, iB) < dCenter And bNewRunStart = True Then
                    bNewRunNeed = True
                    bNewRun(iB) = True
                    bNewRunStart = False
                    iRun = iRun + 1
                Else
                End If
            End If
        Next iB

        ' The mean is 2·n1·n2/n + 1 and the variance is 2·n1·n2·(2·n1·n2 − n)/(n²·(n − 1)) with n
        ' = n1 + n2; for example, n1 = 10 and n2 = 12 give Mu ≈ 11.909, variance ≈ 5.148 and Sigma
        ' ≈ 2.269.
        dMuR = (CDbl(2 * iN1) / CDbl(iN1 + iN2)) * iN2 + 1
        dSigmaR = (CDbl(2 * iN1) / CDbl(iN1 + iN2)) * iN2 / (iN1 + iN2) * (2 * iN1 * iN2 - (iN1 + iN2)) / (iN1 + iN2 - 1)
        dSigmaR = dSigmaR ^ 0.5
        dz = (iRun - dMuR) / dSigmaR
        ' Two-sided p-value: double the value findRightFromZ gives for |z|; continuing the
        ' example, 8 runs give z ≈ −1.72.
        dPtwo = 2 * findRightFromZ(Math.Abs(dz))

        s = s & "  RUNS TEST (WITH MEDIAN)" & vbCrLf
        s = s & vbCrLf
        s = s & "     NO   BELOW   ABOVE     RUN " & vbCrLf
        s = s & "    ----------------------------" & vbCrLf
        N = 1
        ' The second pass only formats output; it renumbers runs from the bNewRun flags, so iRun
        ' ends at the same count as the first pass.
        iRun = 0
        bRunStart = False
        bNewRunNeed = False
        bNewRunStart = False
        For iB = 1 To iElem
            ss = dData(iGr, iB).ToString()
            If dData(iGr, iB) < dCenter Then
                s = s & writeIntegerRight(7, iB) & writeStringRight(8, ss) & "        "
            ElseIf dData(iGr, iB) > dCenter Then
                s = s & writeIntegerRight(7, iB) & "        " & writeStringRight(8, ss)
            Else
                ' Observations equal to the center show only their index in parentheses, with no
                ' value, and they get no run number.
                ss = "(" & iB.ToString() & ")"
                s = s & writeStringRight(8, ss) & "                "
            End If
            'Again!
            If dData(iGr, iB) = dCenter Then
                bNewRunNeed = False
                s = s & "       " & vbCrLf
            ElseIf bNewRun(iB) = True Then
                iRun = iRun + 1
                s = s & writeIntegerRight(8, iRun) & vbCrLf
            Else
                s = s & "        " & vbCrLf
            End If
        Next iB
        s = s & "    ----------------------------" & vbCrLf
        s = s & "    COUNT" & writeIntegerRight(6, iN1) _
                & writeIntegerRight(8, iN2) _
                & writeIntegerRight(8, iRun) & vbCrLf
        s = s & vbCrLf
        s = s & "    BELOW   = " & writeIntegerLeft(12, iN1)
        ' Fewer than 10 on a side gets a size warning instead of the label.
        If iN1 < 10 Then
            s = s & "(BELOW >= 10 is recommended.)" & vbCrLf
        ElseIf iHowManyDiffData = 2 Then
            s = s & "(# of element " & CStr(dMin(iGr)) & ")" & vbCrLf
        Else
            s = s & "(# of elements less than the median " _
                  & writeDouble(iDeci, dQuartile(iGr, 2)) & ")" & vbCrLf
        End If
        s = s & "    ABOVE   = " & writeIntegerLeft(12, iN2)
        If iN2 < 10 Then
            s = s & "(ABOVE >= 10 is recommended.)" & vbCrLf
        ElseIf iHowManyDiffData = 2 Then
            s = s & "(# of element " & CStr(dMax(iGr)) & ")" & vbCrLf
        Else
            s = s & "(# of elements greater than the median " _
                  & writeDouble(iDeci, dQuartile(iGr, 2)) & ")" & vbCrLf
        End If
        s = s & "    RUN     = " & writeIntegerLeft(12, iRun) & "(# of runs)" & vbCrLf
        s = s & "    Mu      = " & writeDoubleLeft(12, iDeci, dMuR) & "(expected mean) " & vbCrLf
        s = s & "    Sigma   = " & writeDoubleLeft(12, iDeci, dSigmaR) & "(expected standard deviation)" & vbCrLf
        s = s & "    Z       = " & writeDoubleLeft(12, iDeci, dz) & "(test statistic)" & vbCrLf
        s = s & "    P > |Z| = " & writeDoubleLeft(12, iDeciP, dPtwo) & "(p-value by normal approximation)" & vbCrLf
        s = s & vbCrLf
        s = s & sayRejectOrNot(dPtwo)

        'Probabilities
        dProbLeft = 0
        dProbRight = 0
        ' The most runs possible is 2·min(n1, n2) + 1, capped at n1 + n2; for example, n1 = 3 and
        ' n2 = 5 allow at most 7 runs.
        If 2 * Math.Min(iN1, iN2) + 1 < iN1 + iN2 Then
            iB = 2 * Math.Min(iN1, iN2) + 1
        Else
            iB = iN1 + iN2
        End If
        For N = 1 To iB
            dprInt = findProbOfRuns(iN1, iN2, N)
            ' The observed run count is added to both tails, so the left sum is P(R ≤ r) and the
            ' right sum is P(R ≥ r), and together they exceed 1 by P(R = r).
            If N < iRun Then
                dProbLeft = dProbLeft + dprInt
            ElseIf N > iRun Then
                dProbRight = dProbRight + dprInt
            Else
                dProbLeft = dProbLeft + dprInt
                dProbRight = dProbRight + dprInt
            End If
        Next N
        s = s & "  Probabilities obtained from binomial distribution" & vbCrLf
        s = s & "    P(RUN<=" & CStr(iRun) & ") = " & writeDouble(iDeciP, dProbLeft) & vbCrLf
        s = s & "    P(RUN>=" & CStr(iRun) & ") = " & writeDouble(iDeciP, dProbRight) & vbCrLf
        s = s & vbCrLf
        ' The exact-tail decision is reported separately from the normal-approximation decision
        ' above and can differ from it.
        s = s & sayRejectOrNot2(dProbLeft, dProbRight)

        sDocu = sDocu & s
    End Sub

    ''' <summary>
    ''' Uses the mean when there are more than two distinct values; otherwise it uses the midpoint
    ''' of min and max, for the same reason as makeCenterMedian.
    ''' </summary>
    Private Sub makeCenterMean(ByVal iGr As Integer)
        If iHowManyDiffData > 2 Then
            dCenter = dMean(iGr)
        Else
            dCenter = (dMin(iGr) + dMax(iGr)) / 2
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps as makeRunsTestMedian, with dCenter taken from makeCenterMean; only
    ''' the heading, the letter case of the labels and the reference value in the below and above
    ''' notes differ.
    ''' </summary>
    Private Sub makeRunsTestMean(ByVal iGr As Integer)
        Dim s As String
        Dim iElem As Integer
        Dim iB As Integer
        Dim bNewRunNeed As Boolean
        Dim bRunStart As Boolean
        Dim bNewRunStart As Boolean
        Dim dMuR As Double
        Dim dSigmaR As Double
        Dim dz As Double
        Dim dPtwo As Double
        Dim ss As String
        Dim N As Integer
        Dim dprInt As Double
        Dim dProbLeft As Double
        Dim dProbRight As Double

        s = ""
        iElem = iElement(iGr)
        ReDim bNewRun(iElem)
        iN1 = 0
        iN2 = 0
        For iB = 1 To iElem 'count above, below and same
            If dData(iGr, iB) < dCenter Then
                iN1 = iN1 + 1
            ElseIf dData(iGr, iB) > dCenter Then
                iN2 = iN2 + 1
            Else
            End If
        Next iB
        iRun = 0
        bRunStart = False
        bNewRunNeed = False
        bNewRunStart = False
        For iB = 1 To iElem 'count runs
            If dData(iGr, iB) = dCenter Then
                bNewRunNeed = False
                bNewRun(iB) = False
            Else
                If bRunStart = False Then
                    bRunStart = True
                    If dData(iGr, iB) > dCenter Then
                        bNewRunStart = False
                    Else
                        bNewRunStart = True
                    End If
                End If
                If dData(iGr, iB) > dCenter And bNewRunStart = False Then
                    bNewRunNeed = True
                    bNewRun(iB) = True
                    bNewRunStart = True
                    iRun = iRun + 1
                ElseIf dData(iGr, iB) < dCenter And bNewRunStart = True Then
                    bNewRunNeed = True
                    bNewRun(iB) = True
                    bNewRunStart = False
                    iRun = iRun + 1
                Else
                End If
            End If
        Next iB

        dMuR = (CDbl(2 * iN1) / CDbl(iN1 + iN2)) * iN2 + 1
        dSigmaR = (CDbl(2 * iN1) / CDbl(iN1 + iN2)) * iN2 / (iN1 + iN2) * (2 * iN1 * iN2 - (iN1 + iN2)) / (iN1 + iN2 - 1)
        dSigmaR = dSigmaR ^ 0.5
        dz = (iRun - dMuR) / dSigmaR
        dPtwo = 2 * findRightFromZ(Math.Abs(dz))

        s = s & "  RUNS TEST (WITH MEAN)" & vbCrLf
        s = s & vbCrLf
        s = s & "     No   Below   Above     Run " & vbCrLf
        s = s & "    ----------------------------" & vbCrLf
        N = 1
        iRun = 0
        bRunStart = False
        bNewRunNeed = False
        bNewRunStart = False
        For iB = 1 To iElem
            ss = dData(iGr, iB).ToString()
            If dData(iGr, iB) < dCenter Then
                s = s & writeIntegerRight(7, iB) & writeStringRight(8, ss) & "        "
            ElseIf dData(iGr, iB) > dCenter Then
                s = s & writeIntegerRight(7, iB) & "        " & writeStringRight(8, ss)
            Else
                ss = "(" & iB.ToString() & ")"
                s = s & writeStringRight(8, ss) & "                "
            End If
            'Again!
            If dData(iGr, iB) = dCenter Then
                bNewRunNeed = False
                s = s & "       " & vbCrLf
            ElseIf bNewRun(iB) = True Then
                iRun = iRun + 1
                s = s & writeIntegerRight(8, iRun) & vbCrLf
            Else
                s = s & "        " & vbCrLf
            End If
        Next iB
        s = s & "    ----------------------------" & vbCrLf
        s = s & "    Count" & writeIntegerRight(6, iN1) _
                & writeIntegerRight(8, iN2) _
                & writeIntegerRight(8, iRun) & vbCrLf
        s = s & vbCrLf
        s = s & "    Below   = " & writeIntegerLeft(12, iN1)
        If iN1 < 10 Then
            s = s & "(Below >= 10 is recommended.)" & vbCrLf
        ElseIf iHowManyDiffData = 2 Then
            s = s & "(# of element " & CStr(dMin(iGr)) & ")" & vbCrLf
        Else
            ' With more than two distinct values the center is the mean, so the label reports
            ' dMean.
            s = s & "(# of elements less than the mean " & writeDouble(iDeci, dMean(iGr)) & ")" & vbCrLf
        End If
        s = s & "    Above   = " & writeIntegerLeft(12, iN2)
        If iN2 < 10 Then
            s = s & "(Above >= 10 is recommended.)" & vbCrLf
        ElseIf iHowManyDiffData = 2 Then
            s = s & "(# of element " & CStr(dMax(iGr)) & ")" & vbCrLf
        Else
            s = s & "(# of elements greater than the mean " & writeDouble(iDeci, dMean(iGr)) & ")" & vbCrLf
        End If
        s = s & "    Run     = " & writeIntegerLeft(12, iRun) & "(# of runs)" & vbCrLf
        s = s & "    Mu      = " & writeDoubleLeft(12, iDeci, dMuR) & "(expected mean) " & vbCrLf
        s = s & "    Sigma   = " & writeDoubleLeft(12, iDeci, dSigmaR) & "(expected standard deviation)" & vbCrLf
        s = s & "    Z       = " & writeDoubleLeft(12, iDeci, dz) & "(test statistic)" & vbCrLf
        s = s & "    P > |Z| = " & writeDoubleLeft(12, iDeciP, dPtwo) & "(p-value by normal approximation)" & vbCrLf
        s = s & vbCrLf
        s = s & sayRejectOrNot(dPtwo)

        'Probabilities
        dProbLeft = 0
        dProbRight = 0
        If 2 * Math.Min(iN1, iN2) + 1 < iN1 + iN2 Then
            iB = 2 * Math.Min(iN1, iN2) + 1
        Else
            iB = iN1 + iN2
        End If
        For N = 1 To iB
            dprInt = findProbOfRuns(iN1, iN2, N)
            If N < iRun Then
                dProbLeft = dProbLeft + dprInt
            ElseIf N > iRun Then
                dProbRight = dProbRight + dprInt
            Else
                dProbLeft = dProbLeft + dprInt
                dProbRight = dProbRight + dprInt
            End If
        Next N
        s = s & "    Probabilities obtained from binomial distribution" & vbCrLf
        s = s & "    P(Run<=" & CStr(iRun) & ") = " & writeDouble(iDeciP, dProbLeft) & vbCrLf
        s = s & "    P(Run>=" & CStr(iRun) & ") = " & writeDouble(iDeciP, dProbRight) & vbCrLf
        s = s & vbCrLf
        s = s & sayRejectOrNot2(dProbLeft, dProbRight)

        sDocu = sDocu & s
    End Sub

    Private Sub makeRunsLengthTest(ByVal iGr As Integer)
        ' 10th anal
        Dim s As String
        Dim dSum As Double
        Dim dProbOfRandom As Double
        Dim icount As Integer
        Dim prod1 As Double
        Dim prod2 As Double
        Dim iN1plusiN2 As Object
        Dim [iN] As Integer
        Dim dCountElse() As Double
        Dim dExpected As Object
        Dim iRunLenCount() As Integer
        Dim iTotal As Integer, mByN As Integer
        Dim iEnd As Integer
        Dim bRunStart As Boolean
        Dim i As Integer

        On Error GoTo ErrorHandler
        s = ""
        iTotal = iElement(iGr)
        iN1plusiN2 = iN1 + iN2
        ReDim iRunLenCount(iN1plusiN2)
        ReDim dCountElse(iN1plusiN2)
        For i = 1 To iN1plusiN2
            iRunLenCount(i) = 0
        Next i
        icount = 0
        bRunStart = False
        For i = 1 To iTotal
            If bRunStart = False Then
                If bNewRun(i) = True Then
                    bRunStart = True
                    icount = icount + 1
                End If
            Else
                If bNewRun(i) = True Then
                    iRunLenCount(icount) = iRunLenCount(icount) + 1
                    icount = 1
                Else
                    If dData(iGr, i) = dCenter Then
                    Else
                        icount = icount + 1
                    End If
                End If
            End If
        Next i
        'To be careful, the last run is counted.
        iRunLenCount(icount) = iRunLenCount(icount) + 1

        For [iN] = 1 To iN1plusiN2
            prod1 = 1
            prod2 = 1
            For mByN = 1 To [iN]
                prod1 = prod1 / mByN
                prod2 = prod2 / (mByN + 1)
            Next mByN
            dCountElse([iN]) = iRun * 3 _
                           * (1 / ([iN] + 2) * prod1 - 1 / ([iN] + 3) * prod2)
        Next [iN]
        dExpected = 0
        For [iN] = 1 To iN1plusiN2
            dExpected = dExpected + dCountElse([iN])
        Next [iN]
        'obtained = grand total (MUST BE EQUAL)    = iN1plusiN2
        'expected = sum of all the E[nl]           = dExpected
        For [iN] = iN1plusiN2 To 1 Step -1
            If iRunLenCount([iN]) > 0 Then
                iEnd = [iN]
                Exit For
            End If
        Next [iN]

        s = s & "  RUNS TEST (LENGTH OF RUNS)" & vbCrLf
        s = s & vbCrLf
        s = s & "    Len(Runs)    Obs       Exp  " & vbCrLf
        s = s & "    ----------------------------" & vbCrLf
        '               12 6789 1234567890 1234567890 12 
        For [iN] = 1 To iEnd
            s = s & writeIntegerRight(10, [iN]) & writeIntegerRight(10, iRunLenCount([iN])) _
                  & writeDoubleRight(10, 0, dCountElse([iN]))
            If dCountElse([iN]) >= 0.05 * iRun Then
                s = s & " *"
            End If
            s = s & vbCrLf
        Next [iN]
        s = s & "       ...       ...       ..." & vbCrLf
        s = s & "    ----------------------------" & vbCrLf
        s = s & vbCrLf
        s = s & "    n1 + n2 = " & CStr(1) & "*" & CStr(iRunLenCount(1)) & " + ... + " _
              & CStr(iEnd) & "*" & CStr(iRunLenCount(iEnd)) & " = " _
              & iN1plusiN2 & vbCrLf
        s = s & "    Runs = " & CStr(iRunLenCount(1)) & " + ... + " & CStr(iRunLenCount(iEnd)) & " = " _
              & CStr(iRun) & vbCrLf
        s = s & vbCrLf
        dSum = 0
        For [iN] = 1 To iEnd
            If dCountElse([iN]) < 0.05 * iRun Then
            Else
                dSum = dSum + ((iRunLenCount([iN]) - dCountElse([iN])) ^ 2) / dCountElse([iN])
            End If
        Next [iN]
        s = s & "    X     = (" & CStr(iRunLenCount(1)) & "-" & writeDouble(iDeci, dCountElse(1)) & ")^2/" _
              & writeDouble(iDeci, dCountElse(1)) & " + ... = " _
              & writeDouble(iDeci, dSum) & "  <-- Some selected values(*) are used." & vbCrLf

        dProbOfRandom = findRightFromChi(dSum, iEnd)
        s = s & "    P > X = " & writeDouble(iDeciP, dProbOfRandom) & "  (using chi-square distribution)" & vbCrLf
        s = s & vbCrLf
        s = s & vbCrLf

        sDocu = sDocu & s
        Exit Sub

ErrorHandler:
        sDocu = sDocu & "    Runs Test is not possible!" & vbCrLf & vbCrLf & vbCrLf
    End Sub

    ''' <summary>
    ''' Runs up and down test on the sign of successive differences. Ties between neighbors are
    ''' dropped from the sign sequence, and a run is a maximal stretch of equal signs.
    ''' </summary>
    Private Sub makeRunsUpRunsDown(ByVal iGr As Integer)
        ' 12th & 13th anal
        Dim s As String
        Dim dMuR As Double
        Dim dSigmaR As Double
        Dim dz As Double
        Dim dPtwo As Double
        Dim iElem As Integer
        Dim iUpDown() As Integer
        Dim iKoko As Integer
        Dim bDiffData() As String
        Dim ichar As Integer
        Dim iRunsUpDown() As Integer
        Dim jchar As Integer
        Dim ikai As Integer
        Dim ikaiString As String
        Dim jkaiString As String

        s = ""
        iElem = iElement(iGr)
        ReDim iUpDown(iElem)
        iN1 = 0
        iN2 = 0
        iKoko = 0
        ' iUpDown stores 1 for a fall and −1 for a rise, packed without gaps into 1..iKoko; iN1
        ' counts rises and iN2 counts falls.
        For ichar = 1 To iElem - 1
            If dData(iGr, ichar) > dData(iGr, ichar + 1) Then
                iKoko = iKoko + 1
                iUpDown(iKoko) = 1
                iN2 = iN2 + 1
            ElseIf dData(iGr, ichar) < dData(iGr, ichar + 1) Then
                iKoko = iKoko + 1
                iUpDown(iKoko) = -1
                iN1 = iN1 + 1
            Else
            End If
        Next ichar
        ' The run count is 1 plus the number of sign changes; for example, 3, 5, 5, 4, 6 give
        ' rise, tie, fall, rise, stored as −1, 1, −1, which is 3 runs.
        iRun = 1
        For ichar = 1 To iKoko - 1
            If iUpDown(ichar) * iUpDown(ichar + 1) < 0 Then
                iRun = iRun + 1
            End If
        Next ichar
        iKoko = iKoko + 1
        ReDim bDiffData(iElem)
        ' bDiffData marks each element against its predecessor: "+" for up, "-" for down, and " "
        ' for a tie and for the first element.
        For ichar = 1 To iElem
            If ichar > 1 And dData(iGr, ichar - 1) < dData(iGr, ichar) Then
                bDiffData(ichar) = bDiffData(ichar) & "+"
            ElseIf ichar > 1 And dData(iGr, ichar - 1) > dData(iGr, ichar) Then
                bDiffData(ichar) = bDiffData(ichar) & "-"
            Else
                bDiffData(ichar) = bDiffData(ichar) & " "
            End If
        Next ichar
        ReDim iRunsUpDown(iElem)
        iRunsUpDown(1) = 0
        ' Gives each element a cumulative run number for display: at a signed element it looks
        ' ahead past ties to the next sign and adds 1 if that sign differs, so the number rises at
        ' the last element of each run. For 3, 5, 5, 4, 6 the values are 0, 1, 1, 2, 3.
        For ichar = 2 To iElem - 1
            If bDiffData(ichar) = " " Then
                iRunsUpDown(ichar) = iRunsUpDown(ichar - 1)
            Else
                ikaiString = bDiffData(ichar)
                For jchar = ichar + 1 To iElem
                    jkaiString = bDiffData(jchar)
                    If jkaiString = " " Then
                        iRunsUpDown(ichar) = iRunsUpDown(ichar - 1)
                    ElseIf ikaiString = jkaiString Then
                        iRunsUpDown(ichar) = iRunsUpDown(ichar - 1)
                        Exit For
                    Else
                        iRunsUpDown(ichar) = iRunsUpDown(ichar - 1) + 1
                        Exit For
                    End If
                Next jchar
                'CAUTION: ichar and jchar in the above loop of ichar are different!
            End If 'ichar=1 point is excluded from calculation.
        Next ichar
        ' The final element closes the last run, so its number is one more than its predecessor's.
        iRunsUpDown(iElem) = CInt(iRunsUpDown(iElem - 1)) + 1

        ' Mean (2n − 1)/3 and variance (16n − 29)/90, where n is the full group size including
        ' tied neighbors; for example, n = 20 gives Mu = 13 and Sigma ≈ 1.798.
        dMuR = (CDbl(2 * iElem) - 1) / 3
        dSigmaR = ((CDbl(16 * iElem) - 29) / 90) ^ 0.5
        dz = (iRun - dMuR) / dSigmaR
        dPtwo = 2 * findRightFromZ(Math.Abs(dz))

        s = s & "  RUNS UP & RUNS DOWN TEST" & vbCrLf
        s = s & vbCrLf
        s = s & "     No      Data    Up   Down    Run " & vbCrLf
        s = s & "    ----------------------------------" & vbCrLf
        For ikai = 1 To iElem
            s = s & writeIntegerRight(7, ikai) & writeStringRight(10, dData(iGr, ikai).ToString())
            ' Up signs go in the Up column and down signs in the Down column; the first element
            ' and ties show 0.
            If bDiffData(ikai) = "+" Then
                s = s & "     " & bDiffData(ikai) & "      "
            ElseIf bDiffData(ikai) = "-" Then
                s = s & "           " & bDiffData(ikai)
            Else
                s = s & "        0  "
            End If
            ' A run number is printed only where it increases, which is the last element of each
            ' run, and always on the final row.
            If ikai > 1 And iRunsUpDown(ikai) > iRunsUpDown(ikai - 1) Then
                s = s & writeIntegerRight(8, iRunsUpDown(ikai))
            ElseIf ikai = iElem Then
                s = s & writeIntegerRight(8, iRunsUpDown(ikai))
            Else
                s = s & "        "
            End If
            s = s & vbCrLf
        Next ikai
        s = s & "    ----------------------------------" & vbCrLf
        s = s & "    " & writeIntegerRight(19, iN1) & writeIntegerRight(6, iN2) _
                & writeIntegerRight(8, iRun) & vbCrLf
        s = s & vbCrLf
        s = s & "    Up    = " & writeIntegerLeft(12, iN1) & "(# of elements moving up)" & vbCrLf
        s = s & "    Down  = " & writeIntegerLeft(12, iN2) & "(# of elements moving down)" & vbCrLf
        s = s & "    Run   = " & writeIntegerLeft(12, iRun) & "{# of runs}" & vbCrLf
        s = s & "    Mu    = " & writeDoubleLeft(12, iDeci, dMuR) & "(expected mean)" & vbCrLf
        s = s & "    Sigma = " & writeDoubleLeft(12, iDeci, dSigmaR) & "(expected standard deviation)" & vbCrLf
        s = s & "    Z     = " & writeDoubleLeft(12, iDeci, dz) & "(test statistic)" & vbCrLf
        s = s & "    P>|Z| = " & writeDoubleLeft(12, iDeciP, dPtwo) & "(by normal approximation)" & vbCrLf
        s = s & vbCrLf
        s = s & sayRejectOrNot(dPtwo)

        sDocu = sDocu & s
    End Sub

    ''' <summary>
    ''' Strict comparison with the two-sided p-value: at the 5% level a p-value of exactly 0.05
    ''' leads to failing to reject.
    ''' </summary>
    Function sayRejectOrNot(ByVal dPtwo As Double) As String
        ' s = sayRejectOrNot( dPtwo )
        ' returns a string that says REJECT Ho or NOT.
        Dim s As String ' course of the message
        Dim dObsPValue As Double

        s = ""
        dObsPValue = dPtwo
        If dObsPValue < dSigLevel Then
            s = s & "    Reject the null hypothesis at the " & CStr(sSigLevel) _
                  & " significance level." & vbCrLf
            s = s & "    The observations in the sample are not randomly generated." & vbCrLf
        Else
            s = s & "    Fail to reject the null hypothesis at the " & CStr(sSigLevel) _
                  & " significance level." & vbCrLf
            s = s & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        s = s & vbCrLf
        s = s & vbCrLf
        sayRejectOrNot = s
    End Function

    Function sayRejectOrNot2(ByVal dPleft As Double, _
                                 ByVal dPright As Double) As String
        ' s = sayRejectOrNot2( dPleft, dPright )
        ' returns a string that says REJECT Ho or NOT.
        Dim s As String ' course of the message
        Dim dObsPValue As Double

        s = ""
        ' The alternative is two-sided, so the smaller one-sided tail is compared with half the
        ' significance level.
        If dPleft < dPright Then
            dObsPValue = dPleft
        Else
            dObsPValue = dPright
        End If
        ' For example, tails of 0.02 and 0.99 at the 5% level compare 0.02 with 0.025 and reject.
        If dObsPValue < dSigLevel / 2 Then
            s = s & "    Reject the null hypothesis at the " & CStr(sSigLevel) _
                  & " significance level." & vbCrLf
            s = s & "    The observations in the sample are not randomly generated." & vbCrLf
        Else
            s = s & "    Fail to reject the null hypothesis at the " & CStr(sSigLevel) _
                  & " significance level." & vbCrLf
            s = s & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        s = s & vbCrLf
        s = s & vbCrLf
        sayRejectOrNot2 = s
    End Function

End Class
