' Runs the Quade test for complete blocks on the data held in shared module arrays (dData,
' dDataSorted, iGroupSu, iLess) and appends a text report to sDocu. OK_Button_Click drives one
' fixed sequence: it optionally transposes the input, reads the settings, sizes the arrays, then
' computes block ranges and their ranks, within-block ranks, weighted ranks, sums of squares, the
' F statistic, its p-value and the critical value. The report writers run afterwards in that same
' order, because each one reads form-level fields that earlier steps filled. A rejected null
' hypothesis adds t-based pairwise comparisons and groupings. A checked Monte Carlo option redraws
' every cell from the pooled observations and counts how often the recomputed F reaches the
' observed F.
Option Strict Off
Option Explicit On
Public Class dlgQuadeTest

    ''' <summary>
    ''' Holds a fraction such as 0.05 for "5%"; both dProb and the Monte Carlo proportion are
    ''' compared against it with a strict less-than to decide rejection.
    ''' </summary>
    Dim sSigLevel As Single                         'Significance level

    Dim dTreatSum() As Double                       'Sum of data within a treatment 
    Dim dTreatMean() As Double                      'Mean of data within a treatment
    ''' <summary>
    ''' Indexed 1 to iPerson like every array here; element 0 is allocated by ReDim but never read.
    ''' </summary>
    Dim dBlockRange() As Double                     'Block range
    Dim dBlockRangeSum As Double                    'Sum of block range
    Dim dBlockRangeMean As Double                   'Mean of block range
    ''' <summary>
    ''' Rank of each block's range among all blocks; it is the weight each block's centred ranks are
    ''' multiplied by in findQuadeRanks.
    ''' </summary>
    Dim sBlockRank() As Single                      'Block range rank
    ''' <summary>
    ''' Indexed (block, treatment); findBlockRank fills each row by ranking that block's own values
    ''' against each other.
    ''' </summary>
    Dim sRank(,) As Single                          'Ranking within a block & treatment

    Dim dRankSum() As Double                        'Sum of ranking within a treatment
    Dim dRankMean() As Double                       'Mean of ranking within a treatment
    Dim dBlockRankSum As Double                     'Sum of block range rank
    Dim dBlockRankMean As Double                    'Mean of block range rank
    ''' <summary>
    ''' Each entry is (within-block rank - (iTreat+1)/2) times the block's range rank, so
    ''' larger-range blocks carry more weight.
    ''' </summary>
    Dim dWeightedRank(,) As Double                  'Weighted rank
    Dim dWeightedRankSum() As Double                'Sum of weighted rank

    ''' <summary>
    ''' Copied from iGroupSu in setInitialValues, after any transposition by switchData, so it
    ''' counts the rows of dData.
    ''' </summary>
    Dim iPerson As Integer                          'Number of people or blocks
    Dim iTreat As Integer                           'Number of treatments

    Dim dSSTo As Double                             'SStotal
    Dim dSSTr As Double                             'SStreatment
    Dim dTSF As Double                              'Test statistics
    Dim dProb As Double                             'p-value
    Dim dCrit As Double                             'Critical value

    ''' <summary>
    ''' Standard error shared by findNewCriticalValue and findNewPvalues; it is 0 when dSSTo equals
    ''' dSSTr.
    ''' </summary>
    Dim dSqRoot As Double                           'Square root in the critical value
    Dim dPostC As Double                            'Critical value for a post-hoc test
    Dim dPostTS(,) As Double                        'Test statistics for a post-hoc test
    Dim dPostP(,) As Double                         'p-value for a post-hoc test

    Dim isSetForSubject As Boolean                  'True -> Data are for subjects or people
    ''' <summary>
    ''' Set to iPerson inside testMonteCarloMethod and used as the block bound in sortNewData.
    ''' </summary>
    Dim iBlock As Integer                           'Number of blocks

    Dim bMonteCarlo As Boolean                      'True -> perform the Monte Carlo method
    ''' <summary>
    ''' Clamped to 1..50000 in checkMonteCarloSimulation.
    ''' </summary>
    Dim iMonteN As Integer                          'Number of loops for the Monte Carlo method
    Dim dDataOld(,) As Double                       'Old data
    Dim sRankOld(,) As Single                       'Old ranking within a block & treatment
    Dim dWeightedRankOld(,) As Double               'Old weighted rank
    ''' <summary>
    ''' Observed F saved by copyOldStuff, because the simulation overwrites dTSF on every iteration.
    ''' </summary>
    Dim dTSFold As Double                           'Old test statistics
    Dim dPG As Double                               'Probability of the greater value
    Dim dPE As Double                               'Probability of the equal value
    ''' <summary>
    ''' Share of simulations whose F is greater than or equal to dTSFold; it is the value passed to
    ''' sayCommentsMonte.
    ''' </summary>
    Dim dPGE As Double                              'Probability of the greater and equal value

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Centres the dialog on the main form and sets the defaults: 5% significance, data read as one
    ''' set per subject, and Monte Carlo off with 20000 loops.
    ''' </summary>
    Private Sub dlgQuadeTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        'This dialog box is loaded.
        '
        MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' Add the common significance levels
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

        radioSubject.Checked = True
        radioTreatment.Checked = False

        CheckBoxMonteCarlo.Checked = False
        ' With Option Strict Off the integer is converted to text; the box stays disabled until
        ' CheckBoxMonteCarlo is checked.
        TextBoxMonteCarlo.Text = 20000
        TextBoxMonteCarlo.Enabled = False


    End Sub

    ''' <summary>
    ''' The steps must run in the order shown, because each compute step reads fields written by the
    ''' one before it, and each report writer reads those fields after they are all filled.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        '
        '       T E S T
        '
        DialogResult = DialogResult.OK

        '
        'Read data.
        'The assumption is:
        '   Each data set is for a subject.
        '
        modMySub2.activateOtherForms()
        ' Orientation has to be known before setInitialValues, because switchData changes iGroupSu
        ' and iLess, which size every array.
        checkRadioButton()
        'If the data are not for a subject, switch them temporarily.
        If isSetForSubject = False Then
            switchData()
        End If

        '
        'Set the initial values.
        '
        readSigLevel()
        checkMonteCarloSimulation()

        ' Must follow switchData and precede every compute step, since ReDim without Preserve also
        ' clears any values left from a previous run.
        setInitialValues()
        findBlockRange()
        ' Ranks the block ranges among themselves; the returned array replaces the one ReDim'd in
        ' setInitialValues.
        sBlockRank = findRankOfArray(iPerson, dBlockRange)
        findBlockRank()
        findAverages()
        findQuadeRanks()
        findQuadeRankSum()
        findSSvalues()
        findTSandP()

        '
        'Show the results.
        '
        sayTitle()
        sayHypothesis()
        showDataAndRange()
        showRanks()
        showQuadeRanks()
        showSStotal()
        showSStreatment()
        sayCriticalValue()
        sayTestStatistic()
        sayPvalue()
        sayComments()

        '
        'The null hypothesis is rejected; do a post-hoc analysis.
        '
        If dProb < sSigLevel Then
            ' Post-hoc steps run only on rejection; findNewCriticalValue must come first because
            ' it sets dSqRoot, which findNewPvalues divides by, and findNewTestStatistic fills
            ' dPostTS, which every later table reads.
            findNewCriticalValue()
            findNewTestStatistic()
            findNewPvalues()
            doPostHocTest()
            showAsTable()
            showAsTableWithS()
            showGrouping()
        End If

        'Repeat if necessary.
        If bMonteCarlo Then
            ' Saves the observed F into dTSFold before testMonteCarloMethod overwrites dData,
            ' sRank, dWeightedRank and dTSF with simulated values.
            copyOldStuff()
            testMonteCarloMethod()
            sayCommentsMonte(dPGE)
        End If

        '
        'Write results and return to the top.
        '
        writeTheResults()
        ' Closes the dialog and returns focus to the document's rich text box, where the report is
        ' shown.
        Me.Close()
        frmDocu.richText.Focus()

    End Sub

    Private Sub CheckBoxMonteCarlo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxMonteCarlo.CheckedChanged

        'The textbox is enabled if and only if the checkbox is checked.

        If (CheckBoxMonteCarlo.Checked = True) Then
            TextBoxMonteCarlo.Enabled = True
        Else
            TextBoxMonteCarlo.Enabled = False
        End If
    End Sub

    Private Sub checkRadioButton()
        '
        'Check Radiobutton.
        '
        If radioSubject.Checked = True Then
            isSetForSubject = True
        Else
            isSetForSubject = False
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the data as one brace-delimited set per treatment listing each block's value, which
    ''' transposes the table, and runs initialJob on that text. For example, dData rows (1, 2, 3)
    ''' and (4, 5, 6) give "{ 1 4  } { 2 5  } { 3 6  } ".
    ''' </summary>
    Private Sub switchData()
        '
        'Switch data so that they are for a subject.
        '
        Dim new_text As String
        Dim old_text As String
        ' These local counters shadow the form fields of the same names, so the fields themselves
        ' are not changed here.
        Dim iBlock As Integer
        Dim iTreat As Integer
        '
        new_text = ""
        old_text = ""
        For iTreat = 1 To iLess
            new_text = new_text & "{ "
            For iBlock = 1 To iGroupSu
                new_text = new_text & dData(iBlock, iTreat) & " "
            Next iBlock
            new_text = new_text & " } "
        Next iTreat

        ' The editor text is swapped only while initialJob runs and is restored afterwards, so the
        ' user's own text is left as it was.
        old_text = frmCode.richText.Text
        frmCode.richText.Text = new_text
        initialJob()
        frmCode.richText.Text = old_text

    End Sub

    ''' <summary>
    ''' The 0.05 passed as the second argument matches the dialog's default choice of 5%.
    ''' </summary>
    Private Sub readSigLevel()
        '
        'Read the significance level.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)

    End Sub

    ''' <summary>
    ''' Reads the loop count only when the checkbox is ticked. Text that cannot be converted jumps
    ''' to L0, which falls back to 20000 loops.
    ''' </summary>
    Private Sub checkMonteCarloSimulation()
        '
        'Check the Monte Carlo simulation part.
        '
        On Error GoTo L0
        '
        If (CheckBoxMonteCarlo.Checked = True) Then
            bMonteCarlo = True
        Else
            bMonteCarlo = False
        End If
        '
        If bMonteCarlo Then
            ' Int truncates, so "2500.9" gives 2500; the next lines clamp the result to 1..50000,
            ' so "75000" becomes 50000 and "0" becomes 1.
            iMonteN = Int(TextBoxMonteCarlo.Text)
        End If
        '
        If iMonteN > 50000 Then iMonteN = 50000
        If iMonteN < 1 Then iMonteN = 1
        Exit Sub
L0:
        iMonteN = 20000
        Exit Sub
    End Sub

    Private Sub setInitialValues()
        '
        'Set up the initial values.
        '
        iPerson = iGroupSu  'Number of people, blocks
        iTreat = iLess      'Number of treatments
        '
        ReDim dTreatSum(iTreat)             'Sum of data within a treatment 
        ReDim dTreatMean(iTreat)            'Mean of data within a treatment
        '
        ReDim sRank(iPerson, iTreat)        'Ranking within a block & treatment
        ReDim dRankSum(iTreat)          'Sum of ranking within a treatment
        ReDim dRankMean(iTreat)         'Mean of ranking within a treatment
        ReDim dWeightedRank(iPerson, iTreat) 'Weighted rank
        '
        ReDim dBlockRange(iPerson)          'Block range
        ReDim sBlockRank(iPerson)           'Block range rank
        '
        ReDim dWeightedRankSum(iTreat)      'Sum of weighted rank

    End Sub

    Private Sub findBlockRange()
        '
        'Find BlockRange.
        '
        Dim iPer As Integer

        ' Relies on dDataSorted holding each block's values in ascending order; during the
        ' simulation sortNewData refreshes it just before this runs. For example, a sorted row 3,
        ' 5, 7 gives a range of 7 - 3 = 4.
        For iPer = 1 To iPerson
            ' Each block's row of dDataSorted is ascending, so its range is the last value minus
            ' the first.
            dBlockRange(iPer) = dDataSorted(iPer, iTreat) - dDataSorted(iPer, 1)
        Next iPer

    End Sub

    ''' <summary>
    ''' Despite its name, this fills sRank with the ranks of the treatments inside each block, not
    ''' the block ranks, which come from the call just before it.
    ''' </summary>
    Private Sub findBlockRank()
        '
        'Find BlockRank.
        '
        Dim iPer As Integer
        Dim iTr As Integer
        Dim dArray() As Double
        Dim sRankArray() As Single

        ' One row buffer is reused for every block, because findRankOfArray takes a
        ' one-dimensional array of length iTreat.
        ReDim dArray(iTreat)
        ReDim sRankArray(iTreat)

        For iPer = 1 To iPerson
            For iTr = 1 To iTreat
                dArray(iTr) = dData(iPer, iTr)
            Next iTr
            sRankArray = findRankOfArray(iTreat, dArray)
            For iTr = 1 To iTreat
                sRank(iPer, iTr) = sRankArray(iTr)
            Next iTr
        Next iPer

    End Sub

    ''' <summary>
    ''' Produces the column sums and means of the raw data and of the within-block ranks, plus the
    ''' sum and mean of block ranges and block ranks; showDataAndRange and showRanks print them.
    ''' </summary>
    Private Sub findAverages()
        '
        'Find Averages.
        '
        Dim iPer As Integer
        Dim iTr As Integer

        For iTr = 1 To iTreat
            dTreatSum(iPer) = 0
            dRankSum(iTr) = 0
        Next iTr

        ' Accumulates down each treatment column across all blocks.
        For iPer = 1 To iPerson
            For iTr = 1 To iTreat
                dTreatSum(iTr) = dTreatSum(iTr) + dData(iPer, iTr)
                dRankSum(iTr) = dRankSum(iTr) + sRank(iPer, iTr)
            Next iTr
        Next iPer

        For iTr = 1 To iTreat
            dTreatMean(iTr) = dTreatSum(iTr) / iPerson
            dRankMean(iTr) = dRankSum(iTr) / iPerson
        Next iTr
        '
        dBlockRangeSum = 0
        ' Accumulates the block totals that feed the Range and R.Rank columns of the report.
        dBlockRankSum = 0
        For iPer = 1 To iPerson
            dBlockRangeSum = dBlockRangeSum + dBlockRange(iPer)
            dBlockRankSum = dBlockRankSum + sBlockRank(iPer)
        Next iPer
        dBlockRangeMean = dBlockRangeSum / iPerson
        dBlockRankMean = dBlockRankSum / iPerson

    End Sub

    Private Sub findQuadeRanks()
        '
        'Find QuadeRanks.
        '
        Dim dRankAve As Double
        Dim iTr As Integer
        Dim iPer As Integer

        ' VB's "/" returns a Double, so 4 treatments give 2.5 instead of being rounded to an
        ' integer.
        dRankAve = (iTreat + 1) / 2

        For iPer = 1 To iPerson
            For iTr = 1 To iTreat
                ' Centres each rank on the average rank and scales it by the block weight. With 3
                ' treatments, rank 3 and block rank 2 give (3 - 2) * 2 = 2. When a block's ranks
                ' add up to k(k+1)/2, its weighted ranks add up to zero.
                dWeightedRank(iPer, iTr) = (sRank(iPer, iTr) - dRankAve) * sBlockRank(iPer)
            Next iTr
        Next iPer

    End Sub

    ''' <summary>
    ''' Column totals of the weighted ranks; these are the treatment statistics that the F test and
    ''' the post-hoc differences use.
    ''' </summary>
    Private Sub findQuadeRankSum()
        '
        'Find QuadeRankSum.
        '
        Dim iPer As Integer
        Dim iTr As Integer

        For iTr = 1 To iTreat
            dWeightedRankSum(iTr) = 0
        Next iTr

        For iPer = 1 To iPerson
            For iTr = 1 To iTreat
                dWeightedRankSum(iTr) = dWeightedRankSum(iTr) + dWeightedRank(iPer, iTr)
            Next iTr
        Next iPer

    End Sub

    Private Sub findSSvalues()
        '
        'Find SSvalues.
        '
        Dim iPer As Integer
        Dim iTr As Integer

        ' The total sum of squares is the plain sum of every squared weighted rank.
        dSSTo = 0
        For iPer = 1 To iPerson
            For iTr = 1 To iTreat
                dSSTo = dSSTo + (dWeightedRank(iPer, iTr)) ^ 2
            Next iTr
        Next iPer

        ' The treatment sum of squares is the sum of the squared column totals divided by the
        ' number of blocks. For example, 2 blocks with totals 3 and -3 give (9 + 9) / 2 = 9.
        dSSTr = 0
        For iTr = 1 To iTreat
            dSSTr = dSSTr + (dWeightedRankSum(iTr)) ^ 2
        Next iTr
        dSSTr = dSSTr / iPerson

    End Sub

    ''' <summary>
    ''' Chooses among three cases. An all-zero dSSTo gives F = 0. When dSSTo equals dSSTr the F
    ''' ratio's denominator would be zero, so the p-value is computed directly and F is derived back
    ''' from it. Otherwise F = (b-1)*SSTr/(SSTo-SSTr). The degrees of freedom are k-1 and
    ''' (k-1)(b-1).
    ''' </summary>
    Private Sub findTSandP()
        '
        'Find TSandP.
        '
        Dim iDF1 As Integer
        Dim iDF2 As Integer
        Dim dSig As Double
        Dim dNum As Double
        Dim iLoop2 As Integer

        ' For example, 3 treatments and 5 blocks give 2 and 8 degrees of freedom.
        iDF1 = iTreat - 1
        iDF2 = (iTreat - 1) * (iPerson - 1)
        dSig = sSigLevel
        dNum = 1

        If dSSTo = 0 Then
            dTSF = 0
            dProb = findRightFromF(dTSF, iDF1, iDF2)
        ElseIf (dSSTo = dSSTr) Then
            ' Builds 1/k!; raised to the power b-1 it is the p-value. For example, k = 3 and b = 4
            ' give (1/6)^3 = 1/216, about 0.00463.
            For iLoop2 = 1 To iTreat
                dNum = dNum / iLoop2
            Next iLoop2
            dProb = dNum ^ (iPerson - 1)
            dTSF = findFfromRight(dProb, iDF1, iDF2)
        Else
            ' For example, b = 5, SSTr = 30 and SSTo = 40 give 4 * 30 / 10 = 12.
            dTSF = (iPerson - 1) * dSSTr / (dSSTo - dSSTr)
            dProb = findRightFromF(dTSF, iDF1, iDF2)
        End If

        ' The critical value uses the same degrees of freedom, so it stays comparable with dTSF.
        dCrit = findFfromRight(dSig, iDF1, iDF2)

    End Sub

    Private Sub sayTitle()
        '
        'sayTitle.
        '
        sDocu = sDocu & "QUADE TEST" & vbCrLf
        sDocu = sDocu & "  (Weighted Rankings for Complete Blocks)" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub sayHypothesis()
        '
        'Say hypothesis.
        '
        sDocu = sDocu & "  Ho: Treatments are equally effective." & vbCrLf
        sDocu = sDocu & "  Ha: There is a difference in effectiveness among treatments." & vbCrLf
        sDocu = sDocu & "      (significance level = " & sSigLevel & ")" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    ''' <summary>
    ''' Column widths are built from iLen + iDeci. The header pads each "Tr.n" label with iLen +
    ''' iDeci spaces, so for single-digit treatment numbers it lines up with data cells of width
    ''' iLen + iDeci + 4. For example, a maximum of 125 and iDeci = 2 give 9-character columns.
    ''' </summary>
    Private Sub showDataAndRange()
        '
        'Show Data and Range.
        '
        Dim iLen As Integer
        Dim iPer As Integer
        Dim iTr As Integer
        Dim sDocu_one As String

        'Show data.
        sDocu_one = ""

        ' All three tables take their width from the text length of dTotMax, so any change here
        ' must be matched in showRanks and showQuadeRanks.
        iLen = Len(dTotMax.ToString)    'Length of the maximum

        sDocu_one = sDocu_one & "  DATA TABLE" & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & "   Block"
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & _
                writeSymbol(iLen + iDeci, " ") & "Tr." & iTr
        Next iTr
        sDocu_one = sDocu_one & _
            writeStringRight(iLen + iDeci + 6, "Range") & vbCrLf
        sDocu_one = sDocu_one & "  -------"
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & writeSymbol(iLen + iDeci + 4, "-")
        Next iTr
        sDocu_one = sDocu_one & _
            writeSymbol(iLen + iDeci + 6, "-") & vbCrLf
        '
        For iPer = 1 To iPerson
            sDocu_one = sDocu_one & writeIntegerRight(7, iPer) & " "
            For iTr = 1 To iTreat
                sDocu_one = sDocu_one & _
                    writeStringRight(iLen + iDeci + 4, _
                    dData(iPer, iTr).ToString)
            Next iTr
            ' The last column is six wider than the treatment columns so that the "Range" heading
            ' fits.
            sDocu_one = sDocu_one & _
                writeDAR(iLen + iDeci + 6, dBlockRange(iPer)) & vbCrLf
        Next iPer
        '
        sDocu_one = sDocu_one & "  -------"
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & writeSymbol(iLen + iDeci + 4, "-")
        Next iTr
        sDocu_one = sDocu_one & _
            writeSymbol(iLen + iDeci + 6, "-") & vbCrLf
        '
        sDocu_one = sDocu_one & "    Mean"
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & _
                writeDAR(iLen + iDeci + 4, dTreatMean(iTr))
        Next iTr
        sDocu_one = sDocu_one & _
                writeDAR(iLen + iDeci + 6, dBlockRangeMean) & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & "    Block: Subject" & vbCrLf
        sDocu_one = sDocu_one & "    Tr.  : Treatment" & vbCrLf
        sDocu_one = sDocu_one & "    Range: Range within each block" & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & vbCrLf

        sDocu = sDocu & sDocu_one

    End Sub

    ''' <summary>
    ''' Uses the same layout as the data table; its last column prints each block's range rank, and
    ''' the Sum and Mean rows come from findAverages.
    ''' </summary>
    Private Sub showRanks()
        '
        'Show Ranks.
        '
        Dim iLen As Integer
        Dim iPer As Integer
        Dim iTr As Integer
        Dim sDocu_one As String

        sDocu_one = ""

        iLen = Len(dTotMax.ToString)    'Length of the maximum

        sDocu_one = sDocu_one & "  TABLE OF RANKS" & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & "   Block"
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & _
                writeSymbol(iLen + iDeci, " ") & "Tr." & iTr
        Next iTr
        sDocu_one = sDocu_one & _
            writeStringRight(iLen + iDeci + 6, "R.Rank") & vbCrLf
        sDocu_one = sDocu_one & "  -------"
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & writeSymbol(iLen + iDeci + 4, "-")
        Next iTr
        sDocu_one = sDocu_one & _
            writeSymbol(iLen + iDeci + 6, "-") & vbCrLf
        '
        For iPer = 1 To iPerson
            sDocu_one = sDocu_one & writeIntegerRight(7, iPer) & " "
            For iTr = 1 To iTreat
                sDocu_one = sDocu_one & _
                    writeStringRight(iLen + iDeci + 4, _
                    sRank(iPer, iTr).ToString)
            Next iTr
            sDocu_one = sDocu_one & _
                writeStringRight(iLen + iDeci + 6, _
                sBlockRank(iPer).ToString) & vbCrLf
        Next iPer
        '
        sDocu_one = sDocu_one & "  -------"
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & writeSymbol(iLen + iDeci + 4, "-")
        Next iTr
        sDocu_one = sDocu_one & _
            writeSymbol(iLen + iDeci + 6, "-") & vbCrLf
        '
        sDocu_one = sDocu_one & "    Sum "
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & _
                writeDAR(iLen + iDeci + 4, dRankSum(iTr))
        Next iTr
        sDocu_one = sDocu_one & _
                writeDAR(iLen + iDeci + 6, dBlockRankSum) & vbCrLf
        sDocu_one = sDocu_one & "    Mean"
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & _
                writeDAR(iLen + iDeci + 4, dRankMean(iTr))
        Next iTr
        sDocu_one = sDocu_one & _
                writeDAR(iLen + iDeci + 6, dBlockRankMean) & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & "    R.rank: Rank of the range" & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & vbCrLf

        sDocu = sDocu & sDocu_one

    End Sub

    ''' <summary>
    ''' Has no range column, and the sums are printed with ToString instead of writeDAR, so they are
    ''' not padded to a fixed number of decimals.
    ''' </summary>
    Private Sub showQuadeRanks()
        '
        'Show Quade Ranks.
        '
        Dim iLen As Integer
        Dim iPer As Integer
        Dim iTr As Integer
        Dim sDocu_one As String

        sDocu_one = ""

        iLen = Len(dTotMax.ToString)    'Length of the maximum

        sDocu_one = sDocu_one & "  TABLE OF WEIGHTED RANKS (QUADE RANKS)" & vbCrLf
        sDocu_one = sDocu_one & vbCrLf

        sDocu_one = sDocu_one & "   Block"
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & _
                writeSymbol(iLen + iDeci, " ") & "Tr." & iTr
        Next iTr
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & "  -------"
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & writeSymbol(iLen + iDeci + 4, "-")
        Next iTr
        sDocu_one = sDocu_one & vbCrLf
        '
        For iPer = 1 To iPerson
            sDocu_one = sDocu_one & writeIntegerRight(7, iPer) & " "
            For iTr = 1 To iTreat
                sDocu_one = sDocu_one & _
                    writeStringRight(iLen + iDeci + 4, _
                    dWeightedRank(iPer, iTr).ToString)
            Next iTr
            sDocu_one = sDocu_one & vbCrLf
        Next iPer
        '
        sDocu_one = sDocu_one & "  -------"
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & writeSymbol(iLen + iDeci + 4, "-")
        Next iTr
        sDocu_one = sDocu_one & vbCrLf
        '
        sDocu_one = sDocu_one & "     Sum"
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & _
                writeStringRight(iLen + iDeci + 4, _
                dWeightedRankSum(iTr).ToString)
        Next iTr
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & vbCrLf

        sDocu = sDocu & sDocu_one

    End Sub

    ''' <summary>
    ''' Writes every squared weighted rank, one block per line. " + " goes before every term except
    ''' the very first, and continuation lines are indented so their terms line up under the first
    ''' one.
    ''' </summary>
    Private Sub showSStotal()
        '
        'Show SStotal.
        '
        Dim iPer As Integer
        Dim iTr As Integer
        Dim sDocu_one As String

        sDocu_one = ""

        sDocu_one = "  SStotal = "
        For iPer = 1 To iPerson
            For iTr = 1 To iTreat
                If iPer = 1 And iTr = 1 Then
                Else
                    sDocu_one = sDocu_one & " + "
                End If
                sDocu_one = sDocu_one & "(" & dWeightedRank(iPer, iTr) & ")^2"
            Next iTr
            sDocu_one = sDocu_one & vbCrLf
            sDocu_one = sDocu_one & "         "
        Next iPer
        ' Appended after the trailing indent written by the last block, so the total sits on its
        ' own line.
        sDocu_one = sDocu_one & " = " & writeDD(dSSTo) & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu = sDocu & sDocu_one

    End Sub

    Private Sub showSStreatment()
        '
        'Show SStreatment.
        '
        Dim iTr As Integer
        Dim sDocu_one As String

        sDocu_one = ""

        ' Prints the same formula findSSvalues evaluates: one over the block count times the sum
        ' of the squared column totals.
        sDocu_one = "  SStreatment = 1/" & iPerson & " * ["
        For iTr = 1 To iTreat
            If iTr = 1 Then
            Else
                sDocu_one = sDocu_one & " + "
            End If
            sDocu_one = sDocu_one & "(" & dWeightedRankSum(iTr) & ")^2"
        Next iTr
        sDocu_one = sDocu_one & "] = " & writeDD(dSSTr) & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu = sDocu & sDocu_one

    End Sub

    Private Sub sayCriticalValue()
        '
        'Say Critical Values.
        '
        Dim iDF1 As Integer
        Dim iDF2 As Integer
        Dim sDocu_one As String

        sDocu_one = ""

        ' Repeats the degrees of freedom from findTSandP; the two must be kept in step.
        iDF1 = iTreat - 1
        iDF2 = (iTreat - 1) * (iPerson - 1)

        sDocu_one = sDocu_one & "  Critical value (significance level = " & sSigLevel & ")" & vbCrLf
        sDocu_one = sDocu_one & "  F(" & sSigLevel & ", " & iDF1 & ", " & iDF2 & ") = " & writeDD(dCrit) & vbCrLf
        sDocu_one = sDocu_one & vbCrLf

        sDocu = sDocu & sDocu_one

    End Sub

    Private Sub sayTestStatistic()
        '
        'Say Test Statistic.
        '
        Dim sDocu_one As String

        sDocu_one = ""

        sDocu_one = sDocu_one & "  Test Statistic:" & vbCrLf
        ' The formula is expanded only in the ordinary branch of findTSandP; when dSSTo is 0 or
        ' equals dSSTr, only the F value is printed.
        If dSSTo > dSSTr Then
            sDocu_one = sDocu_one & "  F = (" & iPerson & " - 1)(" & writeDD(dSSTr) & ") / ("
            sDocu_one = sDocu_one & writeDD(dSSTo) & " - " & writeDD(dSSTr) & ") = "
            sDocu_one = sDocu_one & writeDD(dTSF) & vbCrLf
        Else
            sDocu_one = sDocu_one & "  F = " & writeDD(dTSF) & vbCrLf
        End If
        sDocu_one = sDocu_one & vbCrLf
        sDocu = sDocu & sDocu_one

    End Sub

    Private Sub sayPvalue()
        '
        'Say p-value.
        '
        Dim sDocu_one As String

        sDocu_one = ""
        sDocu_one = sDocu_one & "  P(>F) = " & writeDD(dProb) & vbCrLf

        sDocu_one = sDocu_one & vbCrLf
        sDocu = sDocu & sDocu_one

    End Sub

    Private Sub sayComments()
        '
        'Comments.
        '
        Dim sDocu_one As String

        sDocu_one = ""

        ' Uses the same strict comparison as OK_Button_Click, so the printed verdict matches
        ' whether the post-hoc section follows.
        If dProb < sSigLevel Then
            sDocu_one = sDocu_one & "    Reject the null hypothesis at the " & _
                sSigLevel & " significance level." & vbCrLf
            sDocu_one = sDocu_one & _
                "    There is a difference in effectiveness among treatments." & vbCrLf
        Else
            sDocu_one = sDocu_one & "    Fail to reject the null hypothesis at the " & _
                sSigLevel & " significance level." & vbCrLf
            sDocu_one = sDocu_one & _
                "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If

        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & vbCrLf

        sDocu = sDocu & sDocu_one

    End Sub

    ''' <summary>
    ''' Two-sided t critical value at half the significance level, with (k-1)(b-1) degrees of
    ''' freedom, times the standard error sqrt(2b(SSTo-SSTr)/((k-1)(b-1))). For example, b = 5, k =
    ''' 3 and SSTo-SSTr = 40 give sqrt(50), about 7.07.
    ''' </summary>
    Private Sub findNewCriticalValue()
        '
        'Find New Critical Value.
        '
        Dim iDF1 As Integer
        Dim dSIG As Double
        Dim dT As Double

        iDF1 = (iTreat - 1) * (iPerson - 1)
        dSIG = sSigLevel
        dT = findTfromRight(iDF1, dSIG / 2)

        ' Becomes 0 when dSSTo equals dSSTr, which makes dPostC 0 as well, so every nonzero
        ' difference exceeds it.
        dSqRoot = 2 * iPerson * (dSSTo - dSSTr) / (iTreat - 1) / (iPerson - 1)
        dSqRoot = dSqRoot ^ 0.5
        dPostC = dT * dSqRoot

    End Sub

    Private Sub findNewTestStatistic()
        '
        'Find New Test Statistic.
        '
        Dim iTr As Integer
        Dim iTr2 As Integer

        ReDim dPostTS(iTreat, iTreat)
        For iTr = 1 To iTreat
            For iTr2 = 1 To iTreat
                ' The matrix is antisymmetric, since entry (j, i) is the negative of entry (i, j),
                ' and its diagonal is 0.
                dPostTS(iTr, iTr2) = dWeightedRankSum(iTr) - dWeightedRankSum(iTr2)
            Next iTr2
        Next iTr

    End Sub

    Private Sub findNewPvalues()
        '
        'Find New P-values.
        '
        Dim iDF As Integer
        Dim iTr As Integer
        Dim iTr2 As Integer
        Dim dT As Double

        iDF = (iTreat - 1) * (iPerson - 1)
        ReDim dPostP(iTreat, iTreat)

        For iTr = 1 To iTreat
            For iTr2 = 1 To iTreat
                ' Turns the absolute difference into a t value using the same standard error as
                ' the critical value, and doubles the right tail to get a two-sided p-value.
                dT = Math.Abs(dPostTS(iTr, iTr2)) / dSqRoot
                dPostP(iTr, iTr2) = 2 * findRightFromT(dT, iDF)
            Next iTr2
        Next iTr

    End Sub

    ''' <summary>
    ''' Lists every ordered pair of different treatments, so each pair appears twice with opposite
    ''' signs. Pairs whose absolute difference exceeds dPostC are marked "/=", and the legend for
    ''' that mark is printed only if some pair was marked.
    ''' </summary>
    Private Sub doPostHocTest()
        '
        'Post-hoc test.
        '
        Dim iTr As Integer
        Dim iTr2 As Integer
        Dim bTest As Boolean
        Dim sig
        Dim sDocu_one As String

        sDocu_one = ""

        sig = sSigLevel

        'Heading
        sDocu_one = sDocu_one & "POST-HOC TEST (with t-distribution)" & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & "  Significance level = " & writeDD(sig) & vbCrLf
        sDocu_one = sDocu_one & "  Critical value = +-" & writeDD(dPostC) & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & " Tr   Tr       TS        P " & vbCrLf
        sDocu_one = sDocu_one & "---------------------------" & vbCrLf
        'Body
        For iTr = 1 To iTreat
            For iTr2 = 1 To iTreat
                If (iTr = iTr2) Then
                Else
                    sDocu_one = sDocu_one & writeIntegerRight(3, iTr)
                    If Math.Abs(dPostTS(iTr, iTr2)) > dPostC Then
                        bTest = True
                        sDocu_one = sDocu_one & " /="
                    Else
                        sDocu_one = sDocu_one & "   "
                    End If
                    sDocu_one = sDocu_one & writeIntegerRight(2, iTr2) & " "
                    sDocu_one = sDocu_one & writeDRight(8, dPostTS(iTr, iTr2)) & " "
                    sDocu_one = sDocu_one & writeProbRight(8, dPostP(iTr, iTr2)) & vbCrLf
                End If
            Next iTr2
            ' A blank line separates the rows that belong to each first treatment.
            sDocu_one = sDocu_one & vbCrLf
        Next iTr
        sDocu_one = sDocu_one & "---------------------------" & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & "  Tr: Treatment" & vbCrLf
        If bTest = True Then
            sDocu_one = sDocu_one & "  /=: not equal to" & vbCrLf
        End If
        sDocu_one = sDocu_one & "  TS: Test statistic" & vbCrLf
        sDocu_one = sDocu_one & "  P : Probability" & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & vbCrLf

        sDocu = sDocu & sDocu_one

    End Sub

    ''' <summary>
    ''' Prints the full p-value matrix, diagonal included; the diagonal cells come from t = 0.
    ''' </summary>
    Private Sub showAsTable()
        '
        'Show As Table.
        '
        Dim iTr As Integer
        Dim iTr2 As Integer
        Dim sDocu_one As String

        sDocu_one = ""

        'Heading
        sDocu_one = sDocu_one & "  TABLES FOR POST-HOC TEST (p-value)" & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & "      | "
        For iTr2 = 1 To iTreat
            sDocu_one = sDocu_one & "  Tr" & iTr2 & writeSymbol(iDeci, " ")
        Next iTr2
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & "  ----+"
        For iTr2 = 1 To iTreat
            sDocu_one = sDocu_one & writeSymbol(iDeci + 5, "-")
        Next iTr2
        sDocu_one = sDocu_one & vbCrLf
        '
        'Body
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & "  Tr" & iTr & " |"
            For iTr2 = 1 To iTreat
                sDocu_one = sDocu_one & writeDAR(iDeci + 5, dPostP(iTr, iTr2))
            Next iTr2
            sDocu_one = sDocu_one & vbCrLf
        Next iTr
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & vbCrLf

        sDocu = sDocu & sDocu_one

    End Sub

    Private Sub showAsTableWithS()
        '
        'Show As Table With Small s.
        '
        Dim iTr As Integer
        Dim iTr2 As Integer
        Dim sDocu_one As String

        sDocu_one = ""

        'Heading
        sDocu_one = sDocu_one & "  TABLES FOR POST-HOC TEST (S: Significantly different)" & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & "      |"
        For iTr2 = 1 To iTreat
            sDocu_one = sDocu_one & "  Tr" & iTr2 & " "
        Next iTr2
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & "  ----+"
        For iTr2 = 1 To iTreat
            sDocu_one = sDocu_one & writeSymbol(6, "-")
        Next iTr2
        sDocu_one = sDocu_one & vbCrLf
        '
        'Body
        For iTr = 1 To iTreat
            sDocu_one = sDocu_one & "  Tr" & iTr & " |"
            For iTr2 = 1 To iTreat
                ' The signed difference is compared here, so for a significant pair only the cell
                ' whose row treatment has the larger weighted-rank sum is marked.
                If dPostTS(iTr, iTr2) > dPostC Then
                    sDocu_one = sDocu_one & "   S  "
                Else
                    sDocu_one = sDocu_one & "      "
                End If
            Next iTr2
            sDocu_one = sDocu_one & vbCrLf
        Next iTr
        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & vbCrLf

        sDocu = sDocu & sDocu_one
    End Sub

    Private Sub showGrouping()
        '
        'Show Grouping.
        '
        Dim iTr As Integer
        Dim iTr2 As Integer
        Dim iTr3 As Integer
        Dim bJoin As Boolean

        Dim dum() As Boolean
        Dim gr() As String
        Dim g As Integer
        Dim sDocu_one As String

        sDocu_one = ""

        ' Each entry is a space-terminated list such as "Tr1 Tr3 ".
        ReDim gr(iTreat)         'Record of the group.

        '
        'Pick up the group with a t test.
        '
        For iTr = 1 To iTreat
            gr(iTr) = ""      '"": no treatment included so far
            For iTr2 = 1 To iTreat
                ' Each treatment's candidate group lists every treatment whose difference from it,
                ' and from each one listed before, is below dPostC in size, so that no two treatments
                ' of a group differ. This includes the treatment itself whenever dPostC is positive.
                bJoin = Math.Abs(dPostTS(iTr, iTr2)) < dPostC
                For iTr3 = 1 To iTr2 - 1
                    ' The trailing space in the search key keeps "Tr1" from matching inside
                    ' "Tr10".
                    If InStr(gr(iTr), "Tr" & iTr3 & " ") > 0 AndAlso Math.Abs(dPostTS(iTr3, iTr2)) >= dPostC Then bJoin = False
                Next iTr3
                If bJoin Then
                    gr(iTr) = gr(iTr) & "Tr" & iTr2 & " "
                End If
            Next iTr2
            '
        Next iTr
        '
        'If "gr" is identical, remove it.
        'This essentially means that groups are already shown there, and
        'only the label is new.
        '
        ReDim dum(iTreat)                     'Those occurred before
        ' Flags a treatment whose candidate group text exactly equals that of an earlier
        ' treatment, so each distinct group is printed once.
        For iTr = 1 To iTreat
            dum(iTr) = False
        Next iTr
        For iTr = 1 To iTreat - 1
            For iTr2 = iTr + 1 To iTreat
                If gr(iTr) = gr(iTr2) Then
                    'This occurred before.
                    dum(iTr2) = True
                End If
            Next iTr2
        Next iTr
        '
        'Write the results
        '
        sDocu_one = sDocu_one & "  POSSIBLE GROUPING" & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        g = 0    'Group number
        For iTr = 1 To iTreat
            If dum(iTr) = False Then
                g = g + 1

                ' For example, "Tr1 Tr3 " becomes "Tr1, Tr3" and prints as "Group 1: ( Tr1, Tr3
                ' )".
                gr(iTr) = Trim(gr(iTr))   'Get rid of the trailing blank.
                gr(iTr) = Replace(gr(iTr), " ", ", ")
                sDocu_one = sDocu_one & "    Group " & g & ": ( " & gr(iTr) & " )" & vbCrLf
            End If
        Next iTr

        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & vbCrLf

        sDocu = sDocu & sDocu_one

    End Sub

    ''' <summary>
    ''' Of the values saved here, the simulation compares only against dTSFold; the copies must be
    ''' taken before testMonteCarloMethod replaces the shared arrays.
    ''' </summary>
    Private Sub copyOldStuff()
        '
        'Copy as much data as possible, and then feed it to perform the 
        'Monte Carlo method.
        '
        Dim iBl As Integer
        Dim iTr As Integer

        ReDim dDataOld(iBlock, iTreat)   'Old data
        ReDim sRankOld(iBlock, iTreat)   'Old ranking within a block & treatment
        ReDim dWeightedRankOld(iBlock, iTreat) 'Old weighted rank

        For iBl = 1 To iBlock
            For iTr = 1 To iTreat
                sRankOld(iBl, iTr) = sRank(iBl, iTr)
                dDataOld(iBl, iTr) = dData(iBl, iTr)
                dWeightedRankOld(iBl, iTr) = dWeightedRank(iBl, iTr)
            Next iTr
        Next iBl

        dTSFold = dTSF

    End Sub

    ''' <summary>
    ''' Pools every observation, then on each loop fills every block-treatment cell with a value
    ''' drawn at random from the pool, with replacement. It recomputes the ranks and F through the
    ''' same steps as the main test and counts the simulated F values that are greater than or equal
    ''' to the observed one. The shared dData is left holding the last simulated data set.
    ''' </summary>
    Private Sub testMonteCarloMethod()
        '
        'Test the Monte Carlo method.
        '
        Dim sDocu_one As String
        Dim dAll(), dPall As Double
        Dim iAll, iPall, iP, iPtot, iNloop, iLoop, iLoop_Block, iLoop_Treat, iRan As Integer
        '
        sDocu_one = ""
        '
        dPall = 0
        ' The pool is filled group by group, each up to its iElement count, so its size must equal
        ' iTotalElement.
        iAll = iTotalElement
        ReDim dAll(iAll)
        '
        iPall = 0                           'The number of all pieces of data
        For iLoop = 1 To iGroupSu
            For iLoop_Block = 1 To iElement(iLoop)
                iPall = iPall + 1
                dAll(iPall) = dData(iLoop, iLoop_Block)
            Next iLoop_Block
        Next iLoop
        '
        iBlock = iPerson                   'The number of blocks

        ' iP counts strictly greater F values and iPtot counts ties, until the two are combined
        ' after the loop.
        iP = 0                              'The number of greater test statistics
        iPtot = 0
        iNloop = iMonteN                    'The total number of loop
        '
        'Set the smallest block range (greater than 0)
        '
        dTotMin = 1
        '
        'Loop starts here.
        '
        Randomize()
        ' Randomize seeds Rnd from the system timer, so repeated runs give slightly different
        ' proportions.
        For iLoop = 1 To iNloop

            '
            'Generate a random data set.
            '
            For iLoop_Block = 1 To iBlock

                For iLoop_Treat = 1 To iTreat

                    ' Rnd returns a value in [0, 1), so iRan always falls in 1..iAll.
                    iRan = Int(iAll * Rnd() + 1)
                    dData(iLoop_Block, iLoop_Treat) = dAll(iRan)

                Next iLoop_Treat

            Next iLoop_Block
            '
            'Analyze this new data set.
            '
            sortNewData()
            ' Has to follow sortNewData, because the range is read from the freshly sorted rows.
            findBlockRange()
            sBlockRank = findRankOfArray(iPerson, dBlockRange)
            findBlockRank()
            findAverages()
            findQuadeRanks()
            findQuadeRankSum()

            findSSvalues()
            findTS()
            '
            If dTSF > dTSFold Then
                ' Exact equality is counted apart from greater values, so ties can be added back
                ' after the loop.
                iP = iP + 1
            ElseIf dTSF = dTSFold Then
                iPtot = iPtot + 1
            End If
        Next iLoop
        ' For example, 20000 loops with 150 greater and 50 equal give dPG = 0.0075 and dPGE =
        ' 200/20000 = 0.01.
        dPG = iP / iNloop
        iPtot = iP + iPtot
        dPGE = iPtot / iNloop
        '
        sDocu_one = sDocu_one & "BOOTSTRAPPING" & vbCrLf & vbCrLf
        ' The report shows the observed F, the loop count and the number of simulations with F >=
        ' observed, and prints dPGE as their ratio.
        sDocu_one = sDocu_one & "    Test Statistic: F = " & writeDD(dTSFold) & vbCrLf & vbCrLf
        sDocu_one = sDocu_one & "    Number of Simulations = " & iNloop & vbCrLf
        sDocu_one = sDocu_one & "    Number of Successes (F >= " & wDD(dTSFold) & ") = " & iPtot & vbCrLf & vbCrLf
        sDocu_one = sDocu_one & "    P(Success) = " & iPtot & " / " & iNloop & " = " & writeDD(dPGE) & vbCrLf
        sDocu_one = sDocu_one & vbCrLf
        sDocu = sDocu & sDocu_one

    End Sub

    ''' <summary>
    ''' Copies dData into dDataSorted and exchange-sorts each block's row in ascending order, which
    ''' findBlockRange relies on. For example, 7, 3, 5 becomes 3, 5, 7.
    ''' </summary>
    Private Sub sortNewData()
        '
        'Sort a new set of data.
        '
        Dim dum As Double
        Dim iBl As Integer
        Dim iTreat2 As Integer
        Dim iTreat3 As Integer

        For iBl = 1 To iBlock
            For iTreat2 = 1 To iTreat
                dDataSorted(iBl, iTreat2) = dData(iBl, iTreat2)
            Next iTreat2
        Next iBl

        For iBl = 1 To iBlock
            For iTreat2 = 1 To iTreat - 1
                For iTreat3 = iTreat2 + 1 To iTreat
                    ' After each outer pass, the smallest remaining value of the row sits at
                    ' position iTreat2.
                    If (dDataSorted(iBl, iTreat2) > dDataSorted(iBl, iTreat3)) Then
                        dum = dDataSorted(iBl, iTreat2)
                        dDataSorted(iBl, iTreat2) = dDataSorted(iBl, iTreat3)
                        dDataSorted(iBl, iTreat3) = dum
                    End If
                Next iTreat3
            Next iTreat2
        Next iBl

    End Sub

    ''' <summary>
    ''' Must use the same formula and degrees of freedom as findTSandP, so the simulated values
    ''' compare with dTSFold on the same scale; it skips the p-value in the zero and ordinary cases
    ''' to save time inside the loop.
    ''' </summary>
    Private Sub findTS()
        '
        'Find the test statistic.
        '
        Dim iDF1 As Integer
        Dim iDF2 As Integer
        Dim dSig As Double
        Dim dNum As Double
        Dim iLoop2 As Integer

        iDF1 = iTreat - 1
        iDF2 = (iTreat - 1) * (iPerson - 1)
        dSig = sSigLevel
        dNum = 1

        If dSSTo = 0 Then
            dTSF = 0
        ElseIf (dSSTo = dSSTr) Then
            For iLoop2 = 1 To iTreat
                dNum = dNum / iLoop2
            Next iLoop2
            dProb = dNum ^ (iPerson - 1)
            dTSF = findFfromRight(dProb, iDF1, iDF2)
        Else
            ' Same ordinary-case ratio as findTSandP: (b-1)*SSTr/(SSTo-SSTr).
            dTSF = (iPerson - 1) * dSSTr / (dSSTo - dSSTr)
        End If

    End Sub

    Private Sub sayCommentsMonte(ByVal dP As Double)
        '
        'Comments.
        '
        Dim sDocu_one As String
        Dim sig As Double

        sDocu_one = ""
        sig = sSigLevel

        ' The argument is the simulated share of F values at least as large as the observed one,
        ' and it is judged against the same significance level as the F-test p-value.
        If dP < sig Then
            sDocu_one = sDocu_one & "    Reject the null hypothesis at the " & _
                sSigLevel & " significance level." & vbCrLf
            sDocu_one = sDocu_one & _
                "    At least one of the treatments is different from another." & vbCrLf
        Else
            sDocu_one = sDocu_one & "    Fail to reject the null hypothesis at the " & _
                sSigLevel & " significance level." & vbCrLf
            sDocu_one = sDocu_one & _
                "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If

        sDocu_one = sDocu_one & vbCrLf
        sDocu_one = sDocu_one & vbCrLf

        sDocu = sDocu & sDocu_one

    End Sub

End Class
