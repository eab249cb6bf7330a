''' <summary>
''' Runs a Friedman test on a table with subjects as rows (iGroupSu of them) and treatments as
''' columns (iLess of them), and appends every step of the working to the report string sDocu.
''' OK_Button_Click drives the work: it reads the options, ranks each row using midranks for ties,
''' and then computes three chi-square tests (the tie-corrected Q, the unadjusted M and Conover's
''' T), each followed by its verdict. When any of the three p-values falls below the significance
''' level, a Conover pairwise post-hoc test follows, with two tables and a possible grouping. An
''' optional bootstrap redraws the table from the pooled scores and reports the share of redrawn Q
''' values at or above the observed Q. All routines share class fields that are filled in call
''' order, so each one depends on the routines before it having run.
''' </summary>
Public Class dlgFriedmanTest
    ' Updated on Nov 3, 2010
    ' Variables to hold values for calculating
    Dim iTie(,) As Integer
    ''' <summary>
    ''' Per-treatment sums and means of the raw scores, with the sum of the squared sums in dColSS;
    ''' findColSum fills them.
    ''' </summary>
    Dim dColSum() As Double
    Dim dColMean() As Double
    Dim dColSS As Double
    ''' <summary>
    ''' Rank sums and rank means per treatment, the grand rank total and mean, and their sums of
    ''' squares; every array is indexed from 1 and slot 0 is unused.
    ''' </summary>
    Dim dRankGroupSum() As Double
    Dim dRankSum As Double
    Dim dRankGroupSumSS As Double
    Dim dRankGroupMean() As Double
    Dim dRankGroupMeanSum As Double
    Dim dRankGroupMeanSS As Double
    Dim dRankMean As Double
    Dim dRankMeanSS As Double
    ''' <summary>
    ''' dSSt and dSSe are the numerator and denominator of Q. dPQ, dPM and dPT are the right-tail
    ''' p-values of Q, M and T; they are compared with sSigLevel to choose each verdict and to
    ''' decide whether the post-hoc part runs.
    ''' </summary>
    Dim dSSt As Double
    Dim dSSe As Double
    Dim dQ As Double
    Dim dPQ As Double
    Dim dCritVal As Double
    Dim dM As Double
    Dim dPM As Double
    ' 11.28.2010
    ' Variables to hold numbers for switching data
    Dim isSetForSubject As Boolean
    ''' <summary>
    ''' The significance level as a decimal, for example 0.05 when "5%" is chosen.
    ''' </summary>
    Dim sSigLevel As Single
    ''' <summary>
    ''' dSr and dSt are Conover's sums from findConoverT, which findPostHocTSandP reuses. dPostTS
    ''' and dPostP are treatment-by-treatment matrices sized by setNewArray.
    ''' </summary>
    Dim dSr As Double
    Dim dSt As Double
    Dim dPT As Double
    Dim dPostC As Double
    Dim dPostTS(,) As Double
    Dim dPostP(,) As Double
    ''' <summary>
    ''' Set by makeReDim: iPerson and iBlock both take the subject count, and iTreat takes the
    ''' treatment count.
    ''' </summary>
    Dim iPerson As Integer
    Dim iBlock As Integer
    Dim iTreat As Integer
    ' Variables to hold values for Monte Carlo simluation
    Dim bMonteCarlo As Boolean
    ''' <summary>
    ''' The number of bootstrap draws, kept between 1 and 50000 by checkMonteCarloSimulation.
    ''' </summary>
    Dim iMonteN As Integer
    ''' <summary>
    ''' Copies of the data, the ranks and the rank sums, saved by copyForLater before the simulation
    ''' overwrites the shared arrays. dPGE is the bootstrap p-value.
    ''' </summary>
    Dim dDataOld(,) As Double
    Dim sRankOld(,) As Double
    Dim sRankSumOld() As Double
    Dim dRankSqSumSumOld As Double
    Dim dPG As Double
    Dim dPGE As Double

    ' Procedures - Event handlers begin here ====================
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub dlgFriedmanTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Centres the dialog inside frmMain and sets the defaults: the 5% level, the subject
        ' layout, and the bootstrap switched off with 20000 draws greyed out.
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
        radioSubject.Checked = True
        radioTreatment.Checked = False
        CheckBoxMonteCarlo.Checked = False
        ' Assigning the Integer puts the text "20000" in the box; checkMonteCarloSimulation
        ' converts it back to a number.
        TextBoxMonteCarlo.Text = 20000
        TextBoxMonteCarlo.Enabled = False
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Updated on Jan. 22, 2010
        Me.DialogResult = Windows.Forms.DialogResult.OK

        ' 11.28.2010
        Call checkRadioButton()
        ' Unless the rows already hold subjects, the data are transposed first, because every
        ' later routine treats rows as subjects and columns as treatments.
        If isSetForSubject = False Then
            Call switchData()
        End If
        ' readSigLevel must run before the tests, since findQandP and every verdict compare
        ' against sSigLevel.
        Call readSigLevel()
        Call checkMonteCarloSimulation()
        ' The order matters: makeReDim sizes the arrays, findHowManyTies fills the iTie array that
        ' findRank needs, findRankSum feeds findSSt and findSSe, and those two feed Q in
        ' findQandP.
        Call makeReDim()
        Call findColSum()
        Call findHowManyTies()
        Call findRank()
        Call findRankSum()
        Call findSSt()
        Call findSSe()
        Call showDataTable2DRaw2()
        Call showRank()
        Call makeRankTable()
        ' The two rank tables are appended before the title, so they appear above the hypotheses
        ' in the report.
        Call makeTitle()
        Call findQandP()
        Call showQandP()
        Call sayComments(dPQ)
        Call findMvalue()
        Call findQandP2()
        Call sayComments(dPM)
        ' findConoverT also leaves dSr and dSt in the fields that findPostHocTSandP reads.
        Call findConoverT()
        Call sayComments(dPT)
        ' The post-hoc part runs when at least one of the three p-values is below the level; Or
        ' evaluates all three comparisons.
        If dPQ < sSigLevel Or dPM < sSigLevel Or dPT < sSigLevel Then
            Call setNewArray()
            Call findPostHocTSandP()
            Call doPostHocConover()
            Call showAsTable()
            Call showAsTableWithS()
            Call showGrouping()
        End If
        ' The bootstrap comes last because it overwrites dData, the ranks and the rank sums.
        ' copyForLater saves them first, and reverseData restores the rank sums afterwards.
        If bMonteCarlo = True Then
            Call findRankSumSum()
            Call copyForLater()
            Call testMonteCarloMethod()
            Call sayCommentsMonte(dPGE)
            Call reverseData()
        End If
        ' writeTheResults is called only after all text has been appended to sDocu; the dialog
        ' then closes and focus moves to the document window.
        Call writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()

    End Sub
    Private Sub CheckBoxMonteCarlo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxMonteCarlo.CheckedChanged
        ' The draw-count box can be edited only while the bootstrap box is ticked.
        If CheckBoxMonteCarlo.Checked = True Then
            TextBoxMonteCarlo.Enabled = True
        Else
            TextBoxMonteCarlo.Enabled = False
        End If

    End Sub
    ' Procedures - Event handlers end here ====================

    ' Procedures - New ones begin here --------------------
    Private Sub checkRadioButton()
        ' Records the chosen layout; OK_Button_Click transposes the data when the treatment layout
        ' is chosen.
        If radioSubject.Checked = True Then
            isSetForSubject = True
        Else
            isSetForSubject = False
        End If
    End Sub
    Private Sub readSigLevel()
        ' Turns combo text such as "1%" into a decimal, passing 0.05 as the second argument to
        ' changePercent2Decimal.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
    End Sub
    Private Sub switchData()
        ' Purpose: To switch row data from subject to treatment
        ' Updated on Jan. 22, 2010
        Dim j, i As Integer
        Dim sTemp As String = ""
        Dim sCode As String = ""
        ' Writes each column j of dData as one brace group, so column j becomes row j of the text.
        ' For example, columns (1, 2) and (3, 4) of a 2-by-2 table give "{ 1 2  } { 3 4  } ".
        For j = 1 To iLess
            sTemp += "{ "
            For i = 1 To iGroupSu
                sTemp += dData(i, j) & " "
            Next
            sTemp += " } "
        Next j
        ' The user's code text is set aside, initialJob runs while frmCode.richText holds the
        ' transposed text, and then the original text is put back.
        sCode = frmCode.richText.Text
        frmCode.richText.Text = sTemp
        Call initialJob()
        frmCode.richText.Text = sCode
    End Sub
    Private Sub checkMonteCarloSimulation()
        ' Updated on Jan. 22, 2010
        On Error GoTo NaN

        ' If the box text cannot be converted to an Integer, the error handler sets 20000 draws
        ' instead.
        If CheckBoxMonteCarlo.Checked = True Then
            bMonteCarlo = True
        Else
            bMonteCarlo = False
        End If
        If bMonteCarlo = True Then
            iMonteN = TextBoxMonteCarlo.Text
        End If

        ' added 11.12.2008 ------------
        If iMonteN > 50000 Then
            iMonteN = 50000
        End If
        ' Together with the test above, this keeps iMonteN within 1 to 50000: 0 becomes 1 and
        ' 80000 becomes 50000. When the box is unticked, iMonteN keeps its earlier value and is
        ' clamped the same way.
        If iMonteN < 1 Then
            iMonteN = 1
        End If
        ' end of additional part -----
        Exit Sub
NaN:
        ' Reached only through the error handler, for example when the text is empty or not
        ' numeric.
        iMonteN = 20000
    End Sub
    Private Sub makeReDim()

        ' transfer information
        iPerson = iGroupSu
        ' Here iBlock holds the subject count; findConoverT declares its own local iBlock holding
        ' the treatment count instead.
        iBlock = iGroupSu
        iTreat = iLess

        ' Every array is sized with index 0 unused, since every loop starts at 1.
        ReDim sRank(iGroupSu, iLess)

        ReDim iTie(iGroupSu, iLess)

        ReDim dRankGroupSum(iLess)
        ReDim dRankGroupMean(iLess)
        ReDim dColSum(iLess)
        ReDim dColMean(iLess)

    End Sub
    Private Sub findHowManyTies()
        ' Updated on Dec. 24, 2008
        Dim iOld, i, j, iCount As Integer
        ' An extra column holds the row's last value plus one, so the last comparison always
        ' differs and the final run of ties is written out.
        Dim dTemp(iGroupSu, iLess + 1) As Double
        ' Get a temporary copy of the sorted data
        For i = 1 To iGroupSu
            For j = 1 To iLess
                dTemp(i, j) = dDataSorted(i, j)
            Next
            dTemp(i, iLess + 1) = dDataSorted(i, iLess) + 1
        Next i
        ' For each row of dDataSorted, which must already be in ascending order, this counts equal
        ' neighbours. At the end of each run it stores the run length for every member of the run;
        ' for example, {3, 5, 5, 7} gives iTie = {1, 2, 2, 1}.
        For i = 1 To iGroupSu
            iCount = 0
            For j = 1 To iLess
                If dTemp(i, j) = dTemp(i, j + 1) Then
                    iCount = iCount + 1
                Else
                    ' Walks back over the run that just ended, from j down to j - iCount.
                    For iOld = j To j - iCount Step -1
                        iTie(i, iOld) = iCount + 1
                    Next iOld
                    iCount = 0
                End If
            Next j
        Next i
    End Sub
    Private Sub findColSum()
        Dim i, j As Integer
        For j = 1 To iTreat
            dColSum(j) = 0
        Next
        ' Column totals of the raw scores over all subjects; dColMean then divides each total by
        ' the subject count.
        For i = 1 To iPerson
            For j = 1 To iLess
                dColSum(j) = dColSum(j) + dData(i, j)
            Next
        Next i
        dColSS = 0
        For j = 1 To iTreat
            dColSS = dColSS + dColSum(j) ^ 2
        Next
        For j = 1 To iTreat
            dColMean(j) = dColSum(j) / iPerson
        Next
    End Sub
    Private Sub findRank()
        ' Updated on Dec. 24, 2008
        ' iTie is from findHowManyTies
        Dim i, j, k As Integer
        Dim dUnknownNumber(,) As Single
        Dim dUnknownRank(,) As Single

        ReDim dUnknownNumber(iGroupSu, iLess)
        ReDim dUnknownRank(iGroupSu, iLess)

        ' The positional rank of each sorted slot is simply its column number.
        For i = 1 To iGroupSu
            For j = 1 To iLess
                dUnknownNumber(i, j) = j
            Next
        Next i

        ' The first value of a tie run gets its position plus half of (run length minus one),
        ' which is the midrank of the run; later equal values copy it. Sorted {3, 5, 5, 7} gives
        ' ranks 1, 2.5, 2.5 and 4.
        For i = 1 To iGroupSu
            dUnknownRank(i, 1) = dUnknownNumber(i, 1) + 0.5 * (iTie(i, 1) - 1)
            For j = 2 To iLess
                If dDataSorted(i, j) = dDataSorted(i, j - 1) Then
                    dUnknownRank(i, j) = dUnknownRank(i, j - 1)
                Else
                    dUnknownRank(i, j) = dUnknownNumber(i, j) + 0.5 * (iTie(i, j) - 1)
                End If
            Next j
        Next i
        ' Maps the ranks back to the original order by finding the first sorted slot equal to each
        ' raw score. Tied values share one rank, so taking the first match gives the right rank.
        For i = 1 To iGroupSu
            For j = 1 To iLess
                For k = 1 To iLess
                    If dData(i, j) = dDataSorted(i, k) Then
                        sRank(i, j) = dUnknownRank(i, k)
                        Exit For
                    End If
                Next k
            Next j
        Next i

    End Sub
    ''' <summary>
    ''' Sums the ranks per treatment and overall, then takes the means. Midranks keep each row's
    ''' total at k(k + 1) / 2, so dRankMean is (k + 1) / 2, for example 2 for three treatments.
    ''' </summary>
    Private Sub findRankSum()
        Dim i, j As Integer
        For j = 1 To iTreat
            dRankGroupSum(j) = 0
        Next
        dRankSum = 0
        For i = 1 To iPerson
            For j = 1 To iTreat
                dRankGroupSum(j) = dRankGroupSum(j) + sRank(i, j)
                dRankSum = dRankSum + sRank(i, j)
            Next
        Next i
        For j = 1 To iTreat
            dRankGroupMean(j) = dRankGroupSum(j) / iPerson
        Next
        dRankMean = dRankSum / (iPerson * iTreat)
        dRankGroupMeanSum = 0
        For j = 1 To iTreat
            dRankGroupMeanSum = dRankGroupMeanSum + dRankGroupMean(j)
        Next
    End Sub
    ''' <summary>
    ''' SSt is the subject count times the squared spread of the treatment rank means about the
    ''' grand mean. For two subjects who rank three treatments alike, means 1, 2 and 3 about a grand
    ''' mean of 2 give 2 * (1 + 0 + 1) = 4.
    ''' </summary>
    Private Sub findSSt()
        Dim j As Integer
        dSSt = 0
        For j = 1 To iLess
            dSSt = dSSt + (dRankGroupMean(j) - dRankMean) ^ 2
        Next
        dSSt = dSSt * iPerson
    End Sub
    ''' <summary>
    ''' Sums the squared deviation of every rank from the grand mean and divides by n(k - 1). In the
    ''' same example each row gives 1 + 0 + 1, so SSe = 4 / (2 * 2) = 1 and Q = 4 / 1 = 4.
    ''' </summary>
    Private Sub findSSe()
        Dim i, j As Integer
        dSSe = 0
        For i = 1 To iGroupSu
            For j = 1 To iLess
                dSSe = dSSe + (sRank(i, j) - dRankMean) ^ 2
            Next
        Next i
        dSSe = dSSe / (iGroupSu * (iLess - 1))
    End Sub
    ''' <summary>
    ''' Appends the ranks for each subject, plus the rank sum and mean for each treatment, as a text
    ''' table eight characters wide per treatment.
    ''' </summary>
    Private Sub showRank()
        ' Updated on Dec. 24, 2008
        Dim i, j As Integer
        sDocu = sDocu & "RANK TABLE" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "  -------"
        For j = 1 To iLess
            sDocu = sDocu & "--------"
        Next
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "  Subject "
        For j = 1 To iLess
            sDocu = sDocu & "   Tr" & j & "  "
        Next
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "  -------"
        For j = 1 To iLess
            sDocu = sDocu & "--------"
        Next
        sDocu = sDocu & vbCrLf

        For i = 1 To iGroupSu
            sDocu = sDocu & writeIntegerRight(8, i) & " "
            For j = 1 To iLess
                sDocu = sDocu & writeStringRight(8, sRank(i, j).ToString)
            Next
            sDocu = sDocu & vbCrLf
        Next

        sDocu = sDocu & "  -------"
        For j = 1 To iLess
            sDocu = sDocu & "--------"
        Next
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "    Sum  "
        For j = 1 To iLess
            sDocu = sDocu & writeStringRight(8, dRankGroupSum(j).ToString)
        Next
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "    Mean "
        For j = 1 To iLess
            sDocu = sDocu & writeDAR(8, dRankGroupMean(j))
        Next
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "  -------"
        For j = 1 To iLess
            sDocu = sDocu & "--------"
        Next
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "    Grand mean of the ranks = " & writeDD(dRankMean) & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf

    End Sub
    ''' <summary>
    ''' Uses the same layout, but each treatment shows score and rank side by side in 16 characters,
    ''' with sums and two-decimal means of both.
    ''' </summary>
    Private Sub makeRankTable()
        ' Updated on Dec. 27, 2008
        Dim i, j As Integer
        sDocu = sDocu & "TABLE FOR SCORE AND RANK" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "  -------"
        For j = 1 To iLess
            sDocu = sDocu & "----------------"
        Next
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "  Subject "
        For j = 1 To iLess
            sDocu = sDocu & "   Treatment " & j & "  "
        Next
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "           "
        For j = 1 To iLess
            sDocu = sDocu & " Score    RanK  "
        Next
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "  -------"
        For j = 1 To iLess
            sDocu = sDocu & "----------------"
        Next
        sDocu = sDocu & vbCrLf

        For i = 1 To iGroupSu
            sDocu = sDocu & writeIntegerRight(8, i) & " "
            For j = 1 To iLess
                sDocu = sDocu & writeStringRight(8, dData(i, j)) & writeStringRight(8, sRank(i, j).ToString)
            Next
            sDocu = sDocu & vbCrLf
        Next

        sDocu = sDocu & "  -------"
        For j = 1 To iLess
            sDocu = sDocu & "----------------"
        Next
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "    Sum  "
        For j = 1 To iLess
            sDocu = sDocu & writeStringRight(8, dColSum(j)) & writeStringRight(8, dRankGroupSum(j).ToString)
        Next
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "    Mean "
        For j = 1 To iLess
            sDocu = sDocu & writeDoubleRight(8, 2, dColMean(j)) & writeDoubleRight(8, 2, dRankGroupMean(j))
        Next
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "  -------"
        For j = 1 To iLess
            sDocu = sDocu & "----------------"
        Next
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "    Grand mean of the ranks = " & writeDD(dRankMean) & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf

    End Sub
    Private Sub makeTitle()
        sDocu = sDocu & "FRIEDMAN TEST" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "  Ho: Treatments are equally effective." & vbCrLf
        sDocu = sDocu & "  Ha: There is a difference in effectiveness among treatments." & vbCrLf
        sDocu = sDocu & "      (significance level = " & sSigLevel & ")" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub
    ''' <summary>
    ''' Computes the critical chi-square at the chosen level with k - 1 degrees of freedom and the
    ''' right-tail p-value of Q = SSt / SSe. The bootstrap loop calls this routine again, which
    ''' overwrites all three fields.
    ''' </summary>
    Private Sub findQandP()
        dCritVal = findChiFromP(sSigLevel, iLess - 1)
        dQ = dSSt / dSSe
        dPQ = findRightFromChi(dQ, iLess - 1)
    End Sub
    ''' <summary>
    ''' Writes out the SSt and SSe working term by term from the same fields, then Q, the critical
    ''' value and P(&gt;Q).
    ''' </summary>
    Private Sub showQandP()
        ' 11.28.2010
        ' Updated on Dec. 24, 2008
        Dim i, j As Integer
        sDocu = sDocu & "  TEST 1 (Tie-corrected)" & vbCrLf & vbCrLf
        sDocu = sDocu & "    SSt = " & iPerson & " * [(" & writeDD(dRankGroupMean(1)) & " - "
        sDocu = sDocu & writeDD(dRankMean) & ") ^ 2" & vbCrLf
        For j = 2 To iTreat
            sDocu = sDocu & "         + (" & writeDD(dRankGroupMean(j)) & " - " & writeDD(dRankMean) & ") ^ 2"
            If j < iTreat Then
                sDocu = sDocu & vbCrLf
            Else
                sDocu = sDocu & "]" & vbCrLf
            End If
        Next
        sDocu = sDocu & "        = " & writeDD(dSSt) & vbCrLf & vbCrLf
        ' The first SSe term is written before the loop, so the loop skips (1, 1) and closes the
        ' bracket after the last subject's last treatment.
        sDocu = sDocu & "    SSe = [(" & sRank(1, 1) & " - " & writeDD(dRankMean) & ") ^ 2"
        For i = 1 To iPerson
            For j = 1 To iTreat
                If i = 1 And j = 1 Then
                Else
                    sDocu = sDocu & " + (" & sRank(i, j) & " - " & writeDD(dRankMean) & ") ^ 2"
                End If
                If i = iPerson And j = iTreat Then
                    sDocu = sDocu & "]"
                End If
            Next
            sDocu = sDocu & vbCrLf
            sDocu = sDocu & "        "
        Next
        sDocu = sDocu & " / [" & iPerson & " * (" & iTreat & " - 1)] " & vbCrLf
        sDocu = sDocu & "        = " & writeDD(dSSe) & vbCrLf & vbCrLf
        sDocu = sDocu & "    TEST STATISTIC Q = " & writeDD(dSSt) & " / " & writeDD(dSSe) & " = "
        sDocu = sDocu & writeDD(dQ) & vbCrLf & vbCrLf
        sDocu = sDocu & "    CRITICAL VALUE: X(" & sSigLevel & ", " & iTreat - 1 & ") =  " & writeDD(dCritVal)
        sDocu = sDocu & vbCrLf & vbCrLf
        sDocu = sDocu & "    P(>Q) = " & writeDD(dPQ)
        sDocu = sDocu & "   (using Chi-square distribution)" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub
    ''' <summary>
    ''' Appends the verdict for one p-value. Rejection needs p strictly below the level, so a p
    ''' equal to the level is not rejected.
    ''' </summary>
    Private Sub sayComments(ByVal dP As Double)
        ' Updated on Dec. 27, 2008
        If dP < sSigLevel Then
            sDocu = sDocu & "    The null hypothesis is rejected at significance level " & sSigLevel & "." & vbCrLf
            sDocu = sDocu & "    There is the difference in effectiveness among treatments." & vbCrLf
        Else
            sDocu = sDocu & "    The null hypothesis cannot be rejected at significance level " & sSigLevel & "." & vbCrLf
            sDocu = sDocu & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
        ' End of update Dec. 27, 2008 ------
    End Sub
    ''' <summary>
    ''' M = 12 / (n k (k + 1)) * (sum of squared rank sums) - 3 n (k + 1). Rank sums 2, 4 and 6 with
    ''' n = 2 and k = 3 give 56 * 12 / 24 - 24 = 4, which matches Q when there are no ties. The sum
    ''' of squared rank means is kept only for the second printed form.
    ''' </summary>
    Private Sub findMvalue()
        Dim j As Integer
        dRankGroupSumSS = 0
        dRankGroupMeanSS = 0
        For j = 1 To iLess
            dRankGroupSumSS = dRankGroupSumSS + dRankGroupSum(j) ^ 2
            dRankGroupMeanSS = dRankGroupMeanSS + dRankGroupMean(j) ^ 2
        Next

        ' metod 1
        dM = dRankGroupSumSS * 12 / (iGroupSu * iLess * (iLess + 1))
        dM = dM - 3 * iGroupSu * (iLess + 1)
    End Sub
    Private Sub findQandP2()
        ' Updated on Dec. 27, 2008
        Dim j As Integer
        ' Computes P(>M), then writes M in its rank-sum form and in its rank-mean form. Both lines
        ' print the same dM, and the critical value reuses dCritVal from findQandP.
        dPM = findRightFromChi(dM, iLess - 1)

        ' Write comments: updated on Dec. 27, 2008
        sDocu = sDocu & "  TEST 2 (Unadjusted)" & vbCrLf & vbCrLf

        sDocu = sDocu & "    Sum of square of the rank sums" & vbCrLf
        sDocu = sDocu & "    = " & dRankGroupSum(1) & " ^ 2"
        For j = 2 To iTreat
            sDocu = sDocu & " + " & dRankGroupSum(j) & " ^ 2"
        Next
        sDocu = sDocu & " = " & writeDD(dRankGroupSumSS) & vbCrLf & vbCrLf

        sDocu = sDocu & "    Test Statistic" & vbCrLf
        sDocu = sDocu & "    M = 12 / [" & iGroupSu & " * " & iLess & " * (" & iLess & " + 1)] * "
        sDocu = sDocu & writeDD(dRankGroupSumSS) & " - [3 * " & iGroupSu & " * (" & iLess & " + 1)]" & vbCrLf
        sDocu = sDocu & "      = " & writeDD(dM) & vbCrLf & vbCrLf
        ' End of update ------

        sDocu = sDocu & "    or" & vbCrLf & vbCrLf

        sDocu = sDocu & "    Sum of square of the rank means" & vbCrLf
        sDocu = sDocu & "    = " & writeDD(dRankGroupMean(1)) & " ^ 2"
        For j = 2 To iTreat
            sDocu = sDocu & " + " & writeDD(dRankGroupMean(j)) & " ^ 2"
        Next
        sDocu = sDocu & " = " & writeDD(dRankGroupMeanSS) & vbCrLf & vbCrLf

        sDocu = sDocu & "    Test Statistic" & vbCrLf
        sDocu = sDocu & "    M = 12 * " & iPerson & " / [" & iTreat & " * (" & iTreat & " + 1)] * ["
        sDocu = sDocu & writeDD(dRankGroupMeanSS) & " - " & iTreat & " * (" & iTreat & " + 1) ^ 2 / 4]" & vbCrLf
        sDocu = sDocu & "      = " & writeDD(dM) & vbCrLf & vbCrLf
        ' End of update ---------

        sDocu = sDocu & "    Critical value: X(" & sSigLevel & ", " & iTreat - 1 & ") =  " & writeDD(dCritVal)
        sDocu = sDocu & vbCrLf & vbCrLf
        sDocu = sDocu & "    P(>M) = " & writeDD(dPM)
        sDocu = sDocu & "   (using Chi-square distribution)" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub
    ''' <summary>
    ''' Conover's T = n(k - 1)(St - C) / (Sr - C), where St is the sum of squared rank sums divided
    ''' by n, Sr is the sum of squared ranks, and C = n k (k + 1)^2 / 4. With rank sums 2, 4 and 6,
    ''' n = 2 and k = 3, this gives St = 28, Sr = 28 and C = 24, so T = 2 * 2 * 4 / 4 = 4.
    ''' </summary>
    Private Sub findConoverT()
        ' Updated on Sept. 1, 2010
        Dim i, j As Integer
        ' These locals shadow the fields of the same names: within this routine iBlock is the
        ' treatment count, not the subject count.
        Dim iPerson As Integer = iGroupSu
        Dim iBlock As Integer = iLess
        Dim dRefT, dC As Double
        dSt = 0
        For j = 1 To iBlock
            dSt = dSt + dRankGroupSum(j) ^ 2 / iPerson
        Next
        dSr = 0
        For i = 1 To iPerson
            For j = 1 To iBlock
                dSr = dSr + sRank(i, j) ^ 2
            Next
        Next
        ' dRefT is the value printed as C in the report; the local dC holds T.
        dRefT = iPerson * iBlock * (iBlock + 1) ^ 2 / 4
        dC = iPerson * (iBlock - 1) * (dSt - dRefT) / (dSr - dRefT)
        sDocu = sDocu & "  TEST 3 (after Conover)" & vbCrLf & vbCrLf
        sDocu = sDocu & "    St = ("
        For j = 1 To iBlock - 1
            sDocu = sDocu & writeDD(dRankGroupSum(j)) & "^2 + "
        Next
        sDocu = sDocu & writeDD(dRankGroupSum(iBlock)) & "^2) / " & iPerson & " = "
        sDocu = sDocu & writeDD(dSt) & vbCrLf & vbCrLf
        sDocu = sDocu & "    Sr = "
        For i = 1 To iPerson
            If i = 1 Then
            Else
                sDocu = sDocu & "         "
            End If
            For j = 1 To iBlock
                sDocu = sDocu & writeDD(sRank(i, j)) & "^2"
                If i = iPerson And j = iBlock Then
                Else
                    sDocu = sDocu & " + "
                End If
            Next
            sDocu = sDocu & vbCrLf
        Next
        sDocu = sDocu & "       = " & writeDD(dSr) & vbCrLf & vbCrLf
        sDocu = sDocu & "    C  = 1/4 * " & iPerson & " * " & iBlock & " * (" & iBlock & " + 1)^2 = "
        sDocu = sDocu & writeDD(dRefT) & vbCrLf & vbCrLf
        sDocu = sDocu & "    TEST STATISTIC" & vbCrLf
        sDocu = sDocu & "    T = " & iPerson & "(" & iBlock & " - 1)(" & writeDD(dSt) & " - " & writeDD(dRefT) & ")"
        sDocu = sDocu & " / (" & writeDD(dSr) & " - " & writeDD(dRefT) & ") = "
        sDocu = sDocu & writeDD(dC) & vbCrLf & vbCrLf
        sDocu = sDocu & "    CRITICAL VALUE: X(" & sSigLevel & ", " & iBlock - 1 & ") =  " & writeDD(dCritVal)
        sDocu = sDocu & vbCrLf & vbCrLf
        ' P(>T) uses k - 1 degrees of freedom, like the other two tests.
        dPT = findRightFromChi(dC, iBlock - 1)
        sDocu = sDocu & "    P(>T) = " & writeDD(dPT)
        sDocu = sDocu & "   (using Chi-square distribution)" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub
    ' from Post-Hoc test
    Private Sub setNewArray()
        ' The matrices are sized here, only on the post-hoc path, so the tables and the grouping
        ' that read dPostTS and dPostP must come after this call.
        ReDim dPostTS(iTreat, iTreat), dPostP(iTreat, iTreat)
    End Sub
    ''' <summary>
    ''' For each ordered pair, TS = |R_i - R_j| / sqrt(2 n (Sr - St) / ((n - 1)(k - 1))), using
    ''' Conover's sums. P is twice the right tail of t with (n - 1)(k - 1) degrees of freedom,
    ''' giving a two-sided p-value. Both matrices are symmetric, since only the absolute difference
    ''' is used.
    ''' </summary>
    Private Sub findPostHocTSandP()
        ' Updated on Nov. 14, 2010
        Dim dAbs, dSqrt As Double
        ' This local dQ holds the factor 2 and shadows the Q statistic field.
        Dim dQ As Double = 2
        Dim i, j As Integer
        Dim dDF As Integer
        dDF = (iPerson - 1) * (iTreat - 1)
        dSqrt = Math.Sqrt(dQ * iPerson * (dSr - dSt) / dDF)
        For i = 1 To iTreat
            For j = 1 To iTreat
                dAbs = Math.Abs(dRankGroupSum(i) - dRankGroupSum(j))
                dPostTS(i, j) = dAbs / dSqrt
                dPostP(i, j) = dQ * findRightFromT(dPostTS(i, j), dDF)
            Next j
        Next i
    End Sub
    ''' <summary>
    ''' Lists every ordered pair with i not equal to j, so each pair appears twice. A pair is marked
    ''' "/=" when its TS exceeds the two-sided critical t for the level with (n - 1)(k - 1) degrees
    ''' of freedom.
    ''' </summary>
    Private Sub doPostHocConover()
        ' Updated on Sept. 9, 2010 - for table with "S" addition
        Dim dCrit As Double
        Dim i, j As Integer
        Dim x As String = ""
        Dim dSigLevel As Double = sSigLevel
        Dim isTrue As Boolean = False
        Dim dDF As Integer
        dDF = (iPerson - 1) * (iTreat - 1)
        ' Half the level is passed because the test is two-sided, for example 0.025 for the 5%
        ' level.
        dCrit = findTfromRight(dDF, dSigLevel / 2)
        x &= "POST-HOC TEST (after Conover)" & vbCrLf
        x &= vbCrLf
        x &= "  Significance level = " & writeDD(sSigLevel) & vbCrLf
        x &= "  Critical value = " & writeDD(dCrit) & vbCrLf
        x &= vbCrLf
        x &= "   Tr   Tr       TS          P " & vbCrLf
        x &= "  -----------------------------" & vbCrLf
        For i = 1 To iTreat
            For j = 1 To iTreat
                If i = j Then
                Else
                    x &= writeIntegerRight(5, i)
                    If Math.Abs(dPostTS(i, j)) > dCrit Then
                        isTrue = True
                        x &= " /="
                    Else
                        x &= "   "
                    End If
                    x &= writeIntegerRight(2, j) & " "
                    x &= writeDoubleRight(8, 4, dPostTS(i, j)) & "   "
                    x &= writeDD(dPostP(i, j)) & vbCrLf
                End If
            Next
            If i < iTreat Then
                x &= vbCrLf
            End If
        Next
        ' End of update -----
        x &= "  ---------------------------" & vbCrLf
        x &= vbCrLf
        x &= "    Tr: Treatment" & vbCrLf
        ' The "/=" legend line is added only when at least one pair was marked.
        If isTrue = True Then
            x &= "    /=: not equal to" & vbCrLf
        End If
        x &= "    TS: Test Statistic" & vbCrLf
        x &= "    P : Probability" & vbCrLf
        x &= vbCrLf
        x &= vbCrLf
        sDocu &= x
    End Sub
    ''' <summary>
    ''' An alternative post-hoc statistic: the difference of two rank means divided by sqrt(k(k + 1)
    ''' / (6n)). It is signed, so (i, j) and (j, i) differ only in sign, and it needs dPostTS sized
    ''' by setNewArray.
    ''' </summary>
    Private Sub findPostTestStatistic()
        Dim i, j As Integer
        Dim dSqrt As Double = (((iTreat * (iTreat + 1)) / 6) / iPerson) ^ 0.5
        For i = 1 To iTreat
            For j = 1 To iTreat
                dPostTS(i, j) = (dRankGroupMean(i) - dRankGroupMean(j)) / dSqrt
            Next j
        Next i
    End Sub
    ''' <summary>
    ''' Computes two-sided normal p-values from |TS|, and stores in dPostC the critical z for half
    ''' the level, which doPostHocTest compares against.
    ''' </summary>
    Private Sub findPostProb()
        Dim i, j As Integer
        Dim dAlpha As Double = sSigLevel
        ' C is the critical value from Q
        dPostC = findZfromRight(dAlpha / 2) ' C for nonparametric type
        For i = 1 To iTreat
            For j = 1 To iTreat
                dPostP(i, j) = 2 * findRightFromZ(Math.Abs(dPostTS(i, j)))
            Next j
        Next i
    End Sub
    ''' <summary>
    ''' Prints every ordered pair, marking it "&gt;" or "&lt;" according to the rank means when |TS|
    ''' exceeds dPostC.
    ''' </summary>
    Private Sub doPostHocTest()
        Dim i, j As Integer
        Dim x As String = ""
        Dim dSigLevel As Double = sSigLevel
        Dim isTrue As Boolean = False
        x &= "POST-HOC TEST (with normal distribution)" & vbCrLf
        x &= vbCrLf
        x &= "  Significance level = " & writeDD(sSigLevel) & vbCrLf
        x &= "  Critical value = +-" & writeDD(dPostC) & vbCrLf
        x &= vbCrLf
        x &= " Tr  Tr       TS        P " & vbCrLf
        x &= "--------------------------" & vbCrLf
        For i = 1 To iTreat
            For j = 1 To iTreat
                If i = j Then
                Else
                    x &= writeIntegerRight(3, i)
                    If Math.Abs(dPostTS(i, j)) > dPostC Then
                        isTrue = True
                        If dRankGroupMean(i) > dRankGroupMean(j) Then
                            x &= " >"
                        Else
                            x &= " <"
                        End If
                    Else
                        x &= "  "
                    End If
                    x &= writeIntegerRight(2, j) & " "
                    x &= writeDoubleRight(8, 4, dPostTS(i, j)) & " "
                    x &= writeDoubleRight(8, 4, dPostP(i, j)) & vbCrLf
                End If
            Next
        Next
        x &= vbCrLf
        x &= "--------------------------" & vbCrLf
        x &= vbCrLf
        x &= "  Tr: Treatment" & vbCrLf
        If isTrue = True Then
            x &= "  > : greater than" & vbCrLf
            x &= "  < : less than" & vbCrLf
        End If
        x &= "  TS: Test Statistic" & vbCrLf
        x &= "  p : Probability" & vbCrLf
        x &= vbCrLf
        x &= vbCrLf
        sDocu &= x
    End Sub
    ' Updated on Sept. 9, 2010
    Private Sub showAsTable()
        ' Prints the full p-value matrix, diagonal included, with columns iDeci + 5 characters
        ' wide and iDeci decimals.
        Dim i, j As Integer
        Dim s As String = ""
        s &= "  TABLES FOR POST-HOC TEST (p-value)" & vbCrLf
        s &= vbCrLf
        s &= "      | "
        For j = 1 To iTreat
            s &= "  Tr" & j & writeSymbol(iDeci, " ")
        Next
        s &= vbCrLf
        s &= "  ----+"
        For j = 1 To iTreat
            s &= writeSymbol(iDeci + 5, "-")
        Next
        s &= vbCrLf
        For i = 1 To iTreat
            s &= "  Tr" & i & " |"
            For j = 1 To iTreat
                s &= writeDoubleRight(iDeci + 5, iDeci, dPostP(i, j))
            Next
            s &= vbCrLf
        Next
        s &= vbCrLf
        s &= vbCrLf
        sDocu &= s
    End Sub
    ''' <summary>
    ''' Marks S wherever a pair's p-value is below the level, using the same strict comparison as
    ''' the verdicts.
    ''' </summary>
    Private Sub showAsTableWithS()
        Dim i, j As Integer
        Dim s As String = ""
        s &= "  TABLES FOR POST-HOC TEST (S: Significantly different)" & vbCrLf
        s &= vbCrLf
        s &= "      |"
        For j = 1 To iTreat
            s &= "  Tr" & j & " "
        Next
        s &= vbCrLf
        s &= "  ----+"
        For j = 1 To iTreat
            s &= writeSymbol(6, "-")
        Next
        s &= vbCrLf
        For i = 1 To iTreat
            s &= "  Tr" & i & " |"
            For j = 1 To iTreat
                If dPostP(i, j) < sSigLevel Then
                    s &= "   S  "
                Else
                    s &= "      "
                End If
            Next
            s &= vbCrLf
        Next
        s &= vbCrLf
        s &= vbCrLf
        sDocu &= s
    End Sub
    ''' <summary>
    ''' For each treatment, lists the treatments whose p-value with it exceeds the level, drops any
    ''' list that repeats an earlier one, and prints each remaining list as a group. Take three
    ''' treatments where only pair (1, 3) is below the level and every other p-value, diagonal
    ''' included, is above it: the lists are "Tr1 Tr2", "Tr1 Tr2 Tr3" and "Tr2 Tr3", all distinct,
    ''' so three groups are printed.
    ''' </summary>
    Private Sub showGrouping()
        ' UPDATED ON NOV. 22, 2010
        Dim i, j As Integer
        Dim x As String = ""
        Dim y As String()
        ReDim y(iTreat)
        For i = 1 To iTreat
            y(i) = ""
            For j = 1 To iTreat
                ' A p-value exactly equal to the level puts the treatment in no list, and it is
                ' not marked S either.
                If dPostP(i, j) > sSigLevel Then
                    y(i) &= "Tr" & j & " "
                End If
            Next
        Next
        Dim dup() As Boolean
        ReDim dup(iTreat)
        For i = 1 To iTreat
            dup(i) = False
        Next
        For i = 1 To iTreat - 1
            For j = i + 1 To iTreat
                ' Lists are compared as whole strings; because each list is built in ascending j,
                ' the same set of treatments always yields the same string.
                If y(i) = y(j) Then
                    dup(j) = True
                End If
            Next
        Next
        x &= "  POSSIBLE GROUPING" & vbCrLf
        x &= vbCrLf
        Dim gNo As Integer
        gNo = 0
        For i = 1 To iTreat
            If dup(i) = False Then
                gNo = gNo + 1
                ' Trimming first drops the trailing space, so the replacement yields "Tr1, Tr2"
                ' without a trailing comma.
                y(i) = Trim(y(i))
                y(i) = Replace(y(i), " ", ", ")
                x &= "    Group " & gNo & ": ( " & y(i) & " )" & vbCrLf
            End If
        Next
        x &= vbCrLf
        x &= vbCrLf
        sDocu &= x
    End Sub
    ' The following subroutines are for the Monte Carlo simulation function
    Private Sub findRankSumSum()
        Dim j As Integer
        ' Stores the sum of squared rank sums of the observed data before the simulation changes
        ' dRankGroupSum.
        dRankSqSumSumOld = 0
        For j = 1 To iTreat
            dRankSqSumSumOld = dRankSqSumSumOld + dRankGroupSum(j) ^ 2
        Next
    End Sub
    ''' <summary>
    ''' Saves the data, ranks and rank sums over iBlock rows and iTreat columns, that is, subjects
    ''' by treatments, before testMonteCarloMethod overwrites them.
    ''' </summary>
    Private Sub copyForLater()
        Dim i, j As Integer
        ReDim dDataOld(iBlock, iTreat), sRankOld(iBlock, iTreat), sRankSumOld(iTreat)
        For i = 1 To iBlock
            For j = 1 To iTreat
                sRankOld(i, j) = sRank(i, j)
                dDataOld(i, j) = dData(i, j)
            Next
        Next
        For j = 1 To iTreat
            sRankSumOld(j) = dRankGroupSum(j)
        Next
    End Sub
    ''' <summary>
    ''' Pools all observed scores, then for each draw fills the subjects-by-treatments table by
    ''' sampling the pool with replacement. It re-ranks the table with the same routines as the main
    ''' test and recomputes Q. The p-value is the share of draws with Q at or above the observed Q;
    ''' for example, 1200 of 20000 draws gives 0.06.
    ''' </summary>
    Private Sub testMonteCarloMethod()
        ' Updated on Sept. 18, 2010
        Dim x As String = ""
        Dim dPofQ, dQold As Double
        Dim i, j, k As Integer
        Dim iRand As Integer
        Dim iTotEle As Integer
        iTotEle = iTotalElement
        Dim dStack(iTotEle) As Double
        dPofQ = 0
        ' The observed Q is kept here because findQandP inside the loop overwrites dQ, dPQ and
        ' dCritVal.
        dQold = dQ
        Dim iCountMC As Integer
        iCountMC = 0
        k = 0
        ' The pool takes iElement(i) values from row i, and dStack is sized from iTotalElement, so
        ' these counts must match the filled part of dData.
        For i = 1 To iGroupSu
            For j = 1 To iElement(i)
                k = k + 1
                dStack(k) = dData(i, j)
            Next
        Next
        ' Start Monte Carlo Simulation
        Dim iSucS, iSucB, iSize As Integer
        iSucS = 0
        iSucB = 0
        iSize = iMonteN
        dTotMin = 1
        Call Randomize()
        For i = 1 To iSize
            ' Start it from "Total SS"
            For j = 1 To iBlock
                For k = 1 To iTreat
                    ' Rnd returns a value in [0, 1), so this index runs from 1 to iTotEle. For
                    ' example, with 12 values, Rnd = 0.999 gives Int(12.988) = 12.
                    iRand = Int(iTotEle * Rnd() + 1)
                    ' Each redrawn table must be sorted by sortNewData before ties are counted and
                    ' ranks assigned, since findHowManyTies and findRank read dDataSorted.
                    dData(j, k) = dStack(iRand)
                Next
            Next
            ' Start control system
            ' (1)
            findColSum()
            ' (2)
            Call findHowManyTies()
            ' (3)
            ' Sort the data
            Call sortNewData()
            ' (4)
            Call findHowManyTies()
            ' (5)
            findRank()
            ' (6)
            findRankSum()
            ' (7)
            findSSt()
            ' (8)
            findSSe()
            ' End of control system for testing
            ' Add "Get prob" system
            Call findQandP()
            ' Draws whose Q equals the observed Q count as successes, so the result estimates P(Q
            ' >= observed).
            If dQ >= dQold Then
                iCountMC = iCountMC + 1
            End If
        Next i
        ' Stop the simulation
        dPGE = iCountMC / iSize
        ' compose the docu comments
        x &= "BOOTSTRAPPING" & vbCrLf & vbCrLf
        x &= "    Test Statistic: Q = " & writeDD(dQold) & vbCrLf & vbCrLf
        x &= "    Number of Simulations = " & iSize & vbCrLf
        x &= "    Number of Successes (Q >= " & wDD(dQold) & ") = " & iCountMC & vbCrLf & vbCrLf
        x &= "    P(Success) = " & iCountMC & " / " & iSize & " = " & writeDD(dPGE) & vbCrLf
        x &= vbCrLf
        sDocu &= x
    End Sub
    ''' <summary>
    ''' Copies each row into dDataSorted and sorts it in ascending order with an exchange sort; the
    ''' raw order stays in dData so findRank can map ranks back.
    ''' </summary>
    Private Sub sortNewData()
        Dim i, j, k As Integer
        Dim dTemp As Double
        For i = 1 To iBlock
            For j = 1 To iTreat
                dDataSorted(i, j) = dData(i, j)
            Next
        Next
        For i = 1 To iBlock
            For j = 1 To iTreat - 1
                For k = j + 1 To iTreat
                    If dDataSorted(i, j) > dDataSorted(i, k) Then
                        dTemp = dDataSorted(i, j)
                        dDataSorted(i, j) = dDataSorted(i, k)
                        dDataSorted(i, k) = dTemp
                    End If
                Next k
            Next j
        Next i
    End Sub
    ''' <summary>
    ''' Applies the same strict p &lt; level rule as sayComments to the bootstrap p-value.
    ''' </summary>
    Private Sub sayCommentsMonte(ByVal dP As Double)
        Dim x As String = ""
        Dim dAlpha As Double = sSigLevel
        If dP < dAlpha Then
            x &= "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            x &= "    At least one of the treatments is different from another." & vbCrLf
        Else
            x &= "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            x &= "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        x &= vbCrLf
        x &= vbCrLf
        sDocu &= x
    End Sub
    ''' <summary>
    ''' Puts back the observed rank sums saved by copyForLater, which the simulation replaced.
    ''' </summary>
    Private Sub reverseData()
        Dim j As Integer
        For j = 1 To iTreat
            dRankGroupSum(j) = sRankSumOld(j)
        Next
    End Sub
    ' Procedures - New ones end here --------------------
End Class
