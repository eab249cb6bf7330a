' Runs a Skillings-Mack rank test on a block-by-treatment table held in the shared dData array and
' appends a text report to sDocu. The OK handler drives a fixed pipeline. It sizes the arrays,
' counts observed cells per block, and finds ties and mid-ranks from the per-block sorted copy
' dDataSorted. It then moves missing cells to their block's middle rank, forms weighted centred
' rank sums A and a covariance matrix S, drops the last treatment, inverts S and compares A'S(-1)A
' with a chi-square on iTreat-1 degrees of freedom. Each step reads arrays filled by the one
' before, so call order matters, and an optional resampling loop reruns the same steps to get an
' empirical p-value.
Imports System.Math

Public Class dlgSkillingsMack

    ''' <summary>
    ''' Per block and sorted position, the length of the run of equal values containing that
    ''' position; filled by findHowManyTies and read by findRank.
    ''' </summary>
    Private iTie(,) As Integer
    Private sSigLevel As Single

    ''' <summary>
    ''' Number of observed (non-missing) cells in each block, indexed from 1.
    ''' </summary>
    Private iSi() As Integer
    ''' <summary>
    ''' Rank of each cell within its block after the missing-value adjustment; index 0 is left
    ''' unused.
    ''' </summary>
    Private sRank(,) As Double
    Private sRankSum() As Double
    Private sRankMean() As Double
    ''' <summary>
    ''' iPerson and iBlock both hold the block count and iTreat the treatment count, all set in
    ''' setInitialValues; iMissing is the total count of missing cells.
    ''' </summary>
    Private iPerson, iBlock, iTreat, iMissing As Integer
    ''' <summary>
    ''' Weighted centred rank sum per treatment (A); dRankSum keeps only its first iTreat-1 entries.
    ''' </summary>
    Private dOriRankSum() As Double
    Private dRankSum() As Double
    ''' <summary>
    ''' Full iTreat-square covariance matrix; dCovVar is its leading (iTreat-1) square block and
    ''' dInvCovVar that block's inverse.
    ''' </summary>
    Private dOriCovVar(,) As Double
    Private dCovVar(,) As Double
    Private dInvCovVar(,) As Double
    ''' <summary>
    ''' dTS is the statistic A'S(-1)A and dProb its chi-square p-value.
    ''' </summary>
    Private dTS, dProb As Double

    Private isSetForSubject As Boolean  'Check given dataset if for a subject

    Private dDet As Double
    Private bData(,) As Boolean

    Private bMonteCarlo As Boolean      'For monte carlo sim 
    Private iMonteN As Integer
    ''' <summary>
    ''' Snapshots taken by copyForLater before the resampling loop overwrites dData, sRank and
    ''' sRankSum.
    ''' </summary>
    Private dDataOld(,), sRankOld(,) As Double
    Private sRankSumOld() As Double
    Private dRankSqSumSumOld As Double
    Private dPG, dPGE As Double       'p value of Monte Carlo Sim

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Centres the dialog in the main window and sets the defaults: 5% level, block-oriented data,
    ''' resampling off with 20000 repetitions.
    ''' </summary>
    Private Sub dlgSkillingsMack_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
        TextBoxMonteCarlo.Text = 20000
        TextBoxMonteCarlo.Enabled = False

    End Sub

    ''' <summary>
    ''' Order matters here: ranks need the tie counts, the rank sums need the adjusted ranks, and
    ''' the inverse is attempted only when the determinant of the reduced matrix is nonzero.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Call activateOtherForms()

        Call checkRadioButton()
        If isSetForSubject = False Then
            Call switchData()
        End If

        Call checkMonteCarloSimulation()

        Call readSigLevel()
        Call setInitialValues()

        Call findVectorSi()
        Call findHowManyTies()
        Call findRank()
        Call adjustRank()

        Call findRankSum()
        Call findOriginalCovarianceMatrix()
        Call findCovarianceMatrix()

        ' The rows of S sum to zero, so the full matrix is singular; only the leading (iTreat-1)
        ' block is tested and inverted.
        dDet = findDeterminant(iTreat - 1, dCovVar)
        ' On a zero determinant the statistic and p-value are skipped, and dTS stays at the 0 set
        ' by setInitialValues. The report branch below then prints the no-inverse message instead.
        If dDet = 0 Then GoTo L

        Call computeInverseMatrix()
        Call findTestStatistic()
        Call findPvalue()
L:
        Call showTitle()
        Call sayHypothesis()

        ' The display steps below only read the computed arrays; findRankMean must come before
        ' showRanks, which prints its sums and means.
        Call checkEmptyData()
        Call showTable()
        Call showVector()
        Call findRankMean()
        Call showRanks()

        Call showRankSum()
        Call showCovarianceMatrix()

        If dDet = 0 Or isExistInverse = False Then
            Call sayForNoInverseMatrix()
        Else
            Call showInverseMatrix()
            Call showTestStatistic()
            Call showPvalue()
            Call sayComments()
        End If

        ' Resampling runs after the report, so the observed statistic in dTS is already final;
        ' copyForLater snapshots the arrays that the loop overwrites.
        If bMonteCarlo = True Then
            Call findRankSumSum()
            Call copyForLater()

            Call testMonteCarloMethod()
            Call sayCommentsMonte(dPG)
        End If

        Call writeTheResults()
        Call Me.Close()
        frmDocu.richText.Focus()

    End Sub

    ''' <summary>
    ''' The repetition box is editable only while resampling is requested.
    ''' </summary>
    Private Sub CheckBoxMonteCarlo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxMonteCarlo.CheckedChanged
        If CheckBoxMonteCarlo.Checked = True Then
            TextBoxMonteCarlo.Enabled = True
        Else
            TextBoxMonteCarlo.Enabled = False
        End If

    End Sub

    Private Sub checkRadioButton()
        If radioSubject.Checked = True Then
            isSetForSubject = True
        Else
            isSetForSubject = False
        End If
    End Sub

    ''' <summary>
    ''' When data are entered per treatment, builds one brace group per treatment column. A
    ''' treatment column holding 3 and 5 followed by one holding 4 and 6 gives "{ 3 5  } { 4 6  } ".
    ''' It then calls initialJob while the code window holds that text, and puts the user's own text
    ''' back afterwards.
    ''' </summary>
    Private Sub switchData()
        Dim iTreat, i As Integer
        Dim strData, strDataOld As String

        strData = ""
        strDataOld = ""
        For iTreat = 1 To iLess
            strData = strData & "{ "

            For i = 1 To iGroupSu
                strData = strData & dData(i, iTreat) & " "
            Next
            strData = strData & " } "
        Next

        strDataOld = frmCode.richText.Text
        frmCode.richText.Text = strData

        Call initialJob()

        frmCode.richText.Text = strDataOld
    End Sub

    ''' <summary>
    ''' Reads the repetition count. Text that Int cannot convert raises an error and falls back to
    ''' 20000, and any other value is clamped to 1..50000. When the box is unchecked the count is
    ''' still clamped, but the loop does not run.
    ''' </summary>
    Private Sub checkMonteCarloSimulation()
        On Error GoTo L
        If CheckBoxMonteCarlo.Checked = True Then
            bMonteCarlo = True
        Else
            bMonteCarlo = False
        End If

        If bMonteCarlo = True Then
            iMonteN = Int(TextBoxMonteCarlo.Text)
        End If

        If iMonteN > 50000 Then
            iMonteN = 50000
        End If
        If iMonteN < 1 Then
            iMonteN = 1
        End If
        Exit Sub
L:        iMonteN = 20000

    End Sub

    ''' <summary>
    ''' Builds bData: true for each observed cell and false for each cell below the missing-value
    ''' threshold dMissingValue + 0.5.
    ''' </summary>
    Private Sub checkEmptyData()
        Dim iPerson, iTreat As Integer

        ReDim bData(Me.iPerson, Me.iTreat)
        For iPerson = 1 To Me.iPerson
            For iTreat = 1 To Me.iTreat
                If dData(iPerson, iTreat) < dMissingValue + 0.5 Then
                    bData(iPerson, iTreat) = False
                Else
                    bData(iPerson, iTreat) = True
                End If
            Next
        Next
    End Sub

    Private Sub readSigLevel()
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
    End Sub

    ''' <summary>
    ''' Sizes every per-run array from the current block and treatment counts; the arrays are
    ''' 1-based, so index 0 stays unused. ReDim also clears them, which is why the resampling loop
    ''' calls this at the start of each repetition.
    ''' </summary>
    Private Sub setInitialValues()

        iPerson = iGroupSu
        iBlock = iGroupSu
        iTreat = iLess

        dTS = 0

        ReDim iTie(iPerson, iTreat)
        ReDim iSi(iPerson)
        ReDim sRank(iPerson, iTreat)
        ReDim dOriRankSum(iTreat)
        ReDim dRankSum(iTreat - 1)
        ReDim dOriCovVar(iTreat, iTreat)
        ReDim dCovVar(iTreat - 1, iTreat - 1)
        ReDim dInvCovVar(iTreat - 1, iTreat - 1)

    End Sub

    ''' <summary>
    ''' Counts observed cells per block into iSi and the total number of missing cells into
    ''' iMissing; a cell is missing when it lies below dMissingValue + 0.5.
    ''' </summary>
    Private Sub findVectorSi()

        Dim iPerson, iTreat As Integer

        For iPerson = 1 To Me.iPerson
            iSi(iPerson) = 0
        Next

        iMissing = 0
        For iPerson = 1 To Me.iPerson
            For iTreat = 1 To Me.iTreat

                If dData(iPerson, iTreat) < dMissingValue + 0.5 Then
                    iMissing += 1
                Else
                    iSi(iPerson) += 1
                End If

            Next
        Next
    End Sub

    ''' <summary>
    ''' Works on each block's sorted row. A sentinel one greater than the last value is placed after
    ''' it so the final run always ends. When a run of equal values ends at position iTreat, every
    ''' position in that run gets the run length; sorted 3, 5, 5, 7 gives 1, 2, 2, 1.
    ''' </summary>
    Private Sub findHowManyTies()
        Dim dMem2(Me.iPerson, Me.iTreat + 1) As Double
        Dim iPerson, iTreat, i As Integer
        Dim iHowMany As Integer

        For iPerson = 1 To Me.iPerson
            For iTreat = 1 To Me.iTreat
                dMem2(iPerson, iTreat) = dDataSorted(iPerson, iTreat)
            Next
            dMem2(iPerson, Me.iTreat + 1) = dDataSorted(iPerson, Me.iTreat) + 1
        Next

        For iPerson = 1 To Me.iPerson
            iHowMany = 0
            For iTreat = 1 To Me.iTreat
                If dMem2(iPerson, iTreat) = dMem2(iPerson, iTreat + 1) Then
                    iHowMany = iHowMany + 1
                Else
                    ' Walks back over the run just closed: iHowMany counts the extra copies, so
                    ' positions iTreat-iHowMany through iTreat are tied.
                    For i = iTreat To iTreat - iHowMany Step -1
                        iTie(iPerson, i) = iHowMany + 1
                    Next
                    iHowMany = 0
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Assigns mid-ranks: the first position of a tied run gets its position plus half the extra
    ''' copies, and later copies reuse that value, so sorted 3, 5, 5, 7 ranks as 1, 2.5, 2.5, 4.
    ''' Each original cell then takes the mid-rank of the first sorted position holding an equal
    ''' value. Missing cells are ranked too, and adjustRank corrects them.
    ''' </summary>
    Private Sub findRank()

        Dim iPerson, iTreat, i As Integer
        Dim sOriRank(Me.iPerson, Me.iTreat) As Single
        Dim sTieMean(Me.iPerson, Me.iTreat) As Single

        'GET RANKS FROM DATA
        For iPerson = 1 To Me.iPerson
            For iTreat = 1 To Me.iTreat
                sOriRank(iPerson, iTreat) = iTreat
            Next
        Next

        For iPerson = 1 To Me.iPerson
            sTieMean(iPerson, 1) = sOriRank(iPerson, 1) + 0.5 * (iTie(iPerson, 1) - 1)
            For iTreat = 2 To Me.iTreat
                If dDataSorted(iPerson, iTreat) = dDataSorted(iPerson, iTreat - 1) Then
                    sTieMean(iPerson, iTreat) = sTieMean(iPerson, iTreat - 1)
                Else
                    sTieMean(iPerson, iTreat) = sOriRank(iPerson, iTreat) + 0.5 * (iTie(iPerson, iTreat) - 1)
                End If
            Next
        Next

        For iPerson = 1 To Me.iPerson
            For iTreat = 1 To Me.iTreat
                For i = 1 To Me.iTreat
                    If dData(iPerson, iTreat) = dDataSorted(iPerson, i) Then
                        sRank(iPerson, iTreat) = sTieMean(iPerson, i)
                        Exit For
                    End If
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Gives each missing cell the middle rank (Si+1)/2 and lowers each observed rank by the
    ''' block's missing count. This yields ranks 1..Si when missing codes sort below every observed
    ''' value. For example, a block holding missing, 4, 2 sorts to missing, 2, 4 with ranks 1, 2, 3,
    ''' and becomes 1.5, 2, 1. Blocks with nothing missing are skipped.
    ''' </summary>
    Private Sub adjustRank()
        Dim i, iPerson, iTreat As Integer
        ' This local array shadows the field of the same name and holds a per-block count.
        Dim iMissing(Me.iPerson) As Integer

        For i = 1 To Me.iPerson
            iMissing(i) = 0
        Next

        For iPerson = 1 To Me.iPerson
            For iTreat = 1 To Me.iTreat
                If dData(iPerson, iTreat) < dMissingValue + 0.5 Then
                    iMissing(iPerson) = iMissing(iPerson) + 1
                End If
            Next
        Next

        For iPerson = 1 To Me.iPerson
            If iMissing(iPerson) = 0 Then GoTo L
            For iTreat = 1 To Me.iTreat
                If dData(iPerson, iTreat) < dMissingValue + 0.5 Then
                    sRank(iPerson, iTreat) = (iSi(iPerson) + 1) / 2
                Else
                    sRank(iPerson, iTreat) -= iMissing(iPerson)
                End If
            Next
L:
        Next

    End Sub

    ''' <summary>
    ''' Computes A_j as the sum over blocks of sqrt(12/(Si+1)) times (rank minus (Si+1)/2), so
    ''' missing cells add zero because their rank equals the centre. With Si = 2 the weight is 2, so
    ''' ranks 1 and 2 contribute -1 and +1. When each block's ranks run 1..Si the A values sum to
    ''' zero, and the last one is dropped in dRankSum.
    ''' </summary>
    Private Sub findRankSum()

        Dim iTreat, iPerson, i As Integer

        For iTreat = 1 To Me.iTreat
            dOriRankSum(iTreat) = 0
        Next

        For iTreat = 1 To Me.iTreat
            For iPerson = 1 To Me.iPerson
                dOriRankSum(iTreat) = dOriRankSum(iTreat) + ((12 / (iSi(iPerson) + 1)) ^ 0.5) * (sRank(iPerson, iTreat) - (iSi(iPerson) + 1) / 2)
            Next
        Next

        For i = 1 To Me.iTreat - 1
            dRankSum(i) = dOriRankSum(i)
        Next

    End Sub

    ''' <summary>
    ''' Off-diagonal entry (j, l) is minus the number of blocks in which both treatments are
    ''' observed. Each diagonal entry cancels the rest of its row, so every row sums to zero. For
    ''' three treatments observed in all four blocks, the off-diagonals are -4 and the diagonals 8.
    ''' </summary>
    Private Sub findOriginalCovarianceMatrix()

        Dim dTemp As Double
        Dim iTemp1, iTemp2, iTemp3 As Integer

        For iTemp1 = 1 To iTreat
            For iTemp2 = 1 To iTreat
                dOriCovVar(iTemp1, iTemp2) = 0
            Next
        Next

        For iTemp1 = 1 To Me.iTreat
            For iTemp2 = 1 To Me.iTreat
                If iTemp1 = iTemp2 Then Continue For

                For iTemp3 = 1 To iPerson
                    If dData(iTemp3, iTemp1) > dMissingValue + 0.5 And dData(iTemp3, iTemp2) > dMissingValue + 0.5 Then
                        dOriCovVar(iTemp1, iTemp2) = dOriCovVar(iTemp1, iTemp2) - 1
                    End If
                Next

            Next
        Next

        For iTemp1 = 1 To Me.iTreat
            dTemp = 0
            For iTemp2 = 1 To Me.iTreat
                If iTemp1 <> iTemp2 Then
                    dTemp = dTemp + dOriCovVar(iTemp1, iTemp2)
                End If
            Next
            dOriCovVar(iTemp1, iTemp1) = -1 * dTemp
        Next

    End Sub

    ''' <summary>
    ''' Copies the leading (iTreat-1) square block, matching the dropped last entry of A.
    ''' </summary>
    Private Sub findCovarianceMatrix()
        Dim iTemp1, iTemp2 As Integer

        For iTemp1 = 1 To iTreat - 1
            For iTemp2 = 1 To iTreat - 1
                dCovVar(iTemp1, iTemp2) = dOriCovVar(iTemp1, iTemp2)
            Next
        Next

    End Sub

    ''' <summary>
    ''' The returned matrix is assigned over the array sized in setInitialValues.
    ''' </summary>
    Private Sub computeInverseMatrix()
        dInvCovVar = returnInverseMatrix(iTreat - 1, dCovVar)
    End Sub

    ''' <summary>
    ''' Forms the quadratic form A'S(-1)A. dDumVec first holds the row vector A' times the inverse,
    ''' and its dot product with A then gives dTS. Only entries 1..iTreat-1 of dDumVec are used.
    ''' </summary>
    Private Sub findTestStatistic()
        Dim iTemp1, iTemp2 As Integer
        Dim dDumVec(iTreat) As Double

        For iTemp1 = 1 To iTreat
            dDumVec(iTemp1) = 0
        Next
        For iTemp1 = 1 To iTreat - 1
            For iTemp2 = 1 To iTreat - 1
                dDumVec(iTemp1) = dDumVec(iTemp1) + dRankSum(iTemp2) * dInvCovVar(iTemp2, iTemp1)
            Next
        Next

        dTS = 0
        For iTemp1 = 1 To iTreat - 1
            dTS = dTS + dDumVec(iTemp1) * dRankSum(iTemp1)
        Next
    End Sub

    ''' <summary>
    ''' Uses iTreat-1 degrees of freedom, the length of the reduced A; the result is printed as
    ''' P(&gt;X).
    ''' </summary>
    Private Sub findPvalue()
        dProb = findRightFromChi(dTS, iTreat - 1)
    End Sub

    ''' <summary>
    ''' Each report section below builds a string and appends it to the shared sDocu.
    ''' </summary>
    Private Sub showTitle()
        Dim strTitle As String

        strTitle = ""
        strTitle = strTitle & "SKILLINGS-MACK TEST" & vbNewLine & vbNewLine
        strTitle = strTitle & "   - For unbalanced two-way block designs" & vbNewLine
        strTitle = strTitle & "   - Each block must get at least two treatment." & vbNewLine & vbNewLine

        sDocu = sDocu & strTitle
    End Sub

    Private Sub sayHypothesis()

        Dim strHypo As String

        strHypo = ""
        strHypo = strHypo & "    Ho: Treatments are equally effective." & sCrLf
        strHypo = strHypo & "    Ha: There is a difference in effectiveness among treatments." & sCrLf
        strHypo = strHypo & "        (Significance level = " & sSigLevel & ")" & sCrLf

        strHypo = strHypo & sCrLf & sCrLf
        sDocu = sDocu & strHypo

    End Sub

    ''' <summary>
    ''' Prints the raw table in 8-character columns, with a dot for each missing cell.
    ''' </summary>
    Private Sub showTable()
        Dim iPerson, iTreat As Integer
        Dim strData As String

        strData = ""
        strData = strData & "              Treatment" & sCrLf
        strData = strData & "   Block "
        For iTreat = 1 To Me.iTreat
            strData = strData & writeIntegerRight(8, iTreat)
        Next
        strData = strData & sCrLf
        strData = strData & "  --------"
        For iTreat = 1 To Me.iTreat
            strData = strData & writeSymbol(8, "-")
        Next
        strData = strData & "-" & sCrLf

        For iPerson = 1 To Me.iPerson
            strData = strData & writeIntegerRight(7, iPerson) & " |"
            For iTreat = 1 To Me.iTreat
                If dData(iPerson, iTreat) < dMissingValue + 0.5 Then
                    strData = strData & writeStringRight(8, ".")
                Else
                    strData = strData & writeStringRight(8, dData(iPerson, iTreat).ToString)
                End If
            Next
            strData = strData & sCrLf
        Next

        strData = strData & "  --------"
        For iTreat = 1 To Me.iTreat
            strData = strData & writeSymbol(8, "-")
        Next

        strData = strData & "-"

        strData = strData & sCrLf & sCrLf
        sDocu = sDocu & strData

    End Sub

    Private Sub showVector()
        Dim iTemp1 As Integer
        Dim strVector As String

        strVector = ""
        strVector = strVector & "  Vector OF Si (number of observed values per block i) " & sCrLf
        strVector = strVector & "  S' = {"
        For iTemp1 = 1 To iPerson
            strVector = strVector & " " & iSi(iTemp1)
        Next
        strVector = strVector & " }" & sCrLf & sCrLf & sCrLf
        sDocu = sDocu & strVector

    End Sub

    ''' <summary>
    ''' Plain column sums and means of the adjusted ranks, dividing by the number of blocks
    ''' including those where the treatment is missing. These feed the display and the resampling
    ''' loop.
    ''' </summary>
    Private Sub findRankMean()
        Dim iPerson, iTreat As Integer

        ReDim sRankSum(Me.iTreat)
        ReDim sRankMean(Me.iTreat)

        For iTreat = 1 To Me.iTreat
            sRankSum(iTreat) = 0
        Next
        For iPerson = 1 To Me.iPerson
            For iTreat = 1 To Me.iTreat
                sRankSum(iTreat) = sRankSum(iTreat) + sRank(iPerson, iTreat)
            Next
        Next

        For iTreat = 1 To Me.iTreat
            sRankMean(iTreat) = sRankSum(iTreat) / Me.iPerson
        Next
    End Sub

    ''' <summary>
    ''' The footnote about (Si + 1) / 2 appears only when findVectorSi counted a missing cell.
    ''' </summary>
    Private Sub showRanks()
        Dim iPerson, iTreat As Integer
        Dim strRank As String

        strRank = ""
        strRank = strRank & "   RANKS IN EACH BLOCK" & sCrLf & sCrLf
        strRank = strRank & "              Treatment" & sCrLf
        strRank = strRank & "   Block "
        For iTreat = 1 To Me.iTreat
            strRank = strRank & writeIntegerRight(8, iTreat)
        Next
        strRank = strRank & sCrLf
        strRank = strRank & "  --------"
        For iTreat = 1 To Me.iTreat
            strRank = strRank & writeSymbol(8, "-")
        Next
        strRank = strRank & "-" & sCrLf

        For iPerson = 1 To Me.iPerson
            strRank = strRank & writeIntegerRight(7, iPerson) & " |"
            For iTreat = 1 To Me.iTreat
                strRank = strRank & writeStringRight(8, sRank(iPerson, iTreat).ToString)
            Next
            strRank = strRank & sCrLf
        Next

        strRank = strRank & "  --------"
        For iTreat = 1 To Me.iTreat
            strRank = strRank & writeSymbol(8, "-")
        Next
        strRank = strRank & "-" & sCrLf

        strRank = strRank & "   Sum   "
        For iTreat = 1 To Me.iTreat
            strRank = strRank & writeDoubleRight(8, 1, sRankSum(iTreat))
        Next
        strRank = strRank & sCrLf

        strRank = strRank & "   Mean  "
        For iTreat = 1 To Me.iTreat
            strRank = strRank & writeDoubleRight(8, 2, sRankMean(iTreat))
        Next

        strRank = strRank & sCrLf & sCrLf

        If iMissing > 0 Then
            strRank = strRank & "    (Si + 1) / 2 are used for missing values." & sCrLf & sCrLf & sCrLf
        End If

        sDocu = sDocu & strRank

    End Sub

    ''' <summary>
    ''' Prints the full A with iDeci decimals, then the reduced A used in the statistic.
    ''' </summary>
    Private Sub showRankSum()
        Dim iTreat As Integer
        Dim strRankSum As String

        strRankSum = ""
        strRankSum = strRankSum & "  WEIGHTED SUM OF CENTERED RANKS" & sCrLf & sCrLf
        strRankSum = strRankSum & "          A' = {"
        For iTreat = 1 To Me.iTreat
            strRankSum = strRankSum & " " & writeDouble(iDeci, dOriRankSum(iTreat)) & " "
        Next
        strRankSum = strRankSum & "}" & sCrLf
        strRankSum = strRankSum & "    FINAL A' = {"
        For iTreat = 1 To Me.iTreat - 1
            strRankSum = strRankSum & " " & writeDouble(iDeci, dRankSum(iTreat)) & " "
        Next

        strRankSum = strRankSum & "}" & sCrLf & sCrLf & sCrLf
        sDocu = sDocu & strRankSum

    End Sub

    ''' <summary>
    ''' Column width is the longest printed entry plus two; the entries are whole-number counts, so
    ''' CInt loses nothing in the first matrix.
    ''' </summary>
    Private Sub showCovarianceMatrix()
        Dim iTemp1, iTemp2, iMaxLen As Integer
        Dim strTemp As String
        Dim strCovVar As String

        strCovVar = ""
        iMaxLen = 0
        For iTemp1 = 1 To Me.iTreat
            For iTemp2 = 1 To Me.iTreat
                strTemp = dOriCovVar(iTemp1, iTemp2).ToString
                If Len(strTemp) > iMaxLen Then
                    iMaxLen = Len(strTemp)
                End If
            Next
        Next
        iMaxLen = iMaxLen + 2

        strCovVar = strCovVar & "  COVARIANCE MATRIX " & sCrLf & sCrLf & "    S = " & sCrLf
        For iTemp1 = 1 To Me.iTreat
            strCovVar = strCovVar & "        {"
            For iTemp2 = 1 To Me.iTreat
                strCovVar = strCovVar & writeIntegerRight(iMaxLen, CInt(dOriCovVar(iTemp1, iTemp2)))
            Next
            strCovVar = strCovVar & " }"
            strCovVar = strCovVar & sCrLf
        Next

        strCovVar = strCovVar & sCrLf & "    FINAL S = " & sCrLf
        For iTemp1 = 1 To iTreat - 1
            strCovVar = strCovVar & "        {"
            For iTemp2 = 1 To iTreat - 1
                strCovVar = strCovVar & writeStringRight(iMaxLen, dCovVar(iTemp1, iTemp2).ToString)
            Next
            strCovVar = strCovVar & " }"
            strCovVar = strCovVar & sCrLf
        Next
        strCovVar = strCovVar & sCrLf & sCrLf

        sDocu = sDocu & strCovVar

    End Sub

    Private Sub sayForNoInverseMatrix()
        Dim str As String

        str = ""
        str = str & "  Inverse matrix cannot be obtained!" & sCrLf & sCrLf
        str = str & "     The test stops!" & sCrLf & sCrLf & sCrLf

        sDocu = sDocu & str

    End Sub

    ''' <summary>
    ''' Prints the inverse twice. It first shows dDet times S(-1) with a 1/det prefix on row
    ''' Int(iTreat/2), which is the second of four rows when iTreat is 5. It then shows the plain
    ''' inverse, indented by 5 plus the width of the determinant.
    ''' </summary>
    Private Sub showInverseMatrix()
        Dim iTemp1, iTemp2, iMaxLen, iMaxLenDet, iTemp4 As Integer
        Dim strTemp As String
        Dim strInvCovVar As String

        strInvCovVar = ""
        iMaxLen = 0
        For iTemp1 = 1 To iTreat - 1
            For iTemp2 = 1 To iTreat - 1
                strTemp = writeDouble(iDeci, dDet * dInvCovVar(iTemp1, iTemp2)).ToString
                If Len(strTemp) > iMaxLen Then
                    iMaxLen = Len(strTemp)
                End If
            Next
        Next

        iMaxLen = iMaxLen + 2

        strInvCovVar = strInvCovVar & "  INVERSE MATRIX FOR S: S(-1) =" & sCrLf
        iMaxLenDet = Len(dDet.ToString)
        For iTemp1 = 1 To iTreat - 1
            If iTemp1 = Int(iTreat / 2) Then
                strInvCovVar = strInvCovVar & "  1/" & dDet
            Else
                strInvCovVar = strInvCovVar & writeSymbol(iMaxLenDet + 4, " ")
            End If

            strInvCovVar = strInvCovVar & " {"
            For iTemp2 = 1 To iTreat - 1
                strInvCovVar = strInvCovVar & writeDAR(iMaxLen, dDet * dInvCovVar(iTemp1, iTemp2))
            Next
            strInvCovVar = strInvCovVar & "}"
            strInvCovVar = strInvCovVar & sCrLf
        Next
        strInvCovVar = strInvCovVar & sCrLf & "    OR" & sCrLf

        iMaxLen = 0
        For iTemp1 = 1 To iTreat - 1
            For iTemp2 = 1 To iTreat - 1
                strTemp = writeDouble(iDeci, dInvCovVar(iTemp1, iTemp2)).ToString
                If Len(strTemp) > iMaxLen Then
                    iMaxLen = Len(strTemp)
                End If
            Next
        Next
        iMaxLen = iMaxLen + 2

        iTemp4 = 5 + Len(dDet.ToString)
        For iTemp1 = 1 To iTreat - 1
            strInvCovVar = strInvCovVar & writeSymbol(iTemp4, " ") & "{"
            For iTemp2 = 1 To iTreat - 1
                strInvCovVar = strInvCovVar & writeDAR(iMaxLen, dInvCovVar(iTemp1, iTemp2))
            Next
            strInvCovVar = strInvCovVar & " }"
            strInvCovVar = strInvCovVar & sCrLf
        Next
        strInvCovVar = strInvCovVar & sCrLf & sCrLf

        sDocu = sDocu & strInvCovVar

    End Sub

    Private Sub showTestStatistic()
        Dim strStat As String

        strStat = ""
        strStat = strStat & "    Test Statistic(X) = A'S(-1)A = " & writeDD(dTS) & sCrLf
        strStat = strStat & sCrLf

        sDocu = sDocu & strStat
    End Sub

    ''' <summary>
    ''' The critical value is the chi-square quantile for the chosen level and iTreat-1 degrees of
    ''' freedom, shown beside the p-value.
    ''' </summary>
    Private Sub showPvalue()
        Dim dTemp As Double
        Dim iTemp As Integer
        Dim strPvalue As String

        strPvalue = ""
        dTemp = sSigLevel
        iTemp = iTreat - 1

        strPvalue = strPvalue & "    Critical value: Chi(" & sSigLevel & ", " & iTemp & ") = " & writeDD(findChiFromP(dTemp, iTemp)) & sCrLf
        strPvalue = strPvalue & "    P(>X) = " & writeDD(dProb)
        strPvalue = strPvalue & "    (from Chi-Square distribution with degree of freedom " & CStr(iTemp) & ")" & sCrLf

        strPvalue = strPvalue & sCrLf
        sDocu = sDocu & strPvalue

    End Sub

    ''' <summary>
    ''' Rejects only when the p-value is strictly below the significance level.
    ''' </summary>
    Private Sub sayComments()

        If dProb < sSigLevel Then
            sDocu = sDocu & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & sCrLf
            sDocu = sDocu & "    There is a difference in effectiveness among treatments." & sCrLf
        Else
            sDocu = sDocu & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & sCrLf
            sDocu = sDocu & "    There is not enough evidence to support the alternative hypothesis." & sCrLf
        End If

        sDocu = sDocu & sCrLf
        sDocu = sDocu & sCrLf

    End Sub

    ''' <summary>
    ''' Sum of the squared treatment rank sums from the observed data, stored in dRankSqSumSumOld.
    ''' </summary>
    Private Sub findRankSumSum()

        Dim i As Integer

        dRankSqSumSumOld = 0
        For i = 1 To iTreat
            dRankSqSumSumOld = dRankSqSumSumOld + (sRankSum(i)) ^ 2
        Next

    End Sub

    ''' <summary>
    ''' Copies the observed data, ranks and rank sums before testMonteCarloMethod overwrites dData
    ''' and the rank arrays on every repetition.
    ''' </summary>
    Private Sub copyForLater()
        Dim iBlock, iTreat As Integer

        ReDim dDataOld(Me.iBlock, Me.iTreat)
        ReDim sRankOld(Me.iBlock, Me.iTreat)

        ReDim sRankSumOld(Me.iTreat)

        For iBlock = 1 To Me.iBlock
            For iTreat = 1 To Me.iTreat
                sRankOld(iBlock, iTreat) = sRank(iBlock, iTreat)
                dDataOld(iBlock, iTreat) = dData(iBlock, iTreat)
            Next
        Next

        For iTreat = 1 To Me.iTreat
            sRankSumOld(iTreat) = sRankSum(iTreat)
        Next

    End Sub

    ''' <summary>
    ''' Pools the values of every group into dTempArr. Each repetition fills every cell of dData
    ''' with a draw from that pool, with replacement, and reruns the ranking and covariance steps. A
    ''' repetition counts when its statistic reaches the observed one, while a singular matrix
    ''' leaves dTS at 0. The proportion of counts is the empirical p-value dPG.
    ''' </summary>
    Private Sub testMonteCarloMethod()
        Dim dP, dTSorg As Double
        Dim iTotalNumberOfRepeat, i, iBlock, iTreat, iCount, iNumber, iTemp, iNum1, iNum2 As Integer
        Dim dTempArr() As Double
        Dim str As String

        str = ""
        dP = 0

        iNumber = iTotalElement
        ReDim dTempArr(iNumber)
        iTemp = 0
        For i = 1 To iGroupSu
            For iBlock = 1 To iElement(i)
                iTemp = iTemp + 1
                dTempArr(iTemp) = dData(i, iBlock)
            Next
        Next

        iTotalNumberOfRepeat = iMonteN
        iCount = 0
        ' The observed statistic is kept in dTSorg because findTestStatistic overwrites dTS on
        ' each repetition.
        dTSorg = dTS
        dTS = 0
        i = 0

        ' Seeds Rnd from the system timer, so repeated runs draw different samples.
        Randomize()

        For iNum1 = 1 To iTotalNumberOfRepeat

            For iBlock = 1 To Me.iBlock
                For iTreat = 1 To Me.iTreat
                    ' Rnd lies in [0, 1), so the index runs from 1 to iNumber; with iNumber = 10
                    ' and Rnd = 0.95 it is 10.
                    iNum2 = Int((iNumber * Rnd()) + 1)
                    dData(iBlock, iTreat) = dTempArr(iNum2)
                Next
            Next

            ' Resizing clears the rank and tie arrays so nothing carries over from the previous
            ' repetition.
            Call setInitialValues()
            Call findVectorSi()
            ' Rebuilds dDataSorted from the resampled dData, which findHowManyTies and findRank read.
            Call sortNewData()
            Call findHowManyTies()
            Call findRank()
            Call adjustRank()

            Call findRankSum()
            Call findRankMean()

            dP = 0
            For iTemp = 1 To Me.iTreat
                dP = dP + sRankSum(iTemp) ^ 2
            Next

            Call findOriginalCovarianceMatrix()
            Call findCovarianceMatrix()

            dDet = findDeterminant(Me.iTreat - 1, dCovVar)

            dTS = 0
            If dDet <> 0 Then
                Call computeInverseMatrix()
                Call findTestStatistic()
            End If

            ' Ties with the observed statistic count as successes, matching the >= shown in the
            ' report.
            If dTS >= dTSorg Then
                iCount = iCount + 1
            End If

        Next

        ' After the loop dData holds the last resampled table rather than the observed one;
        ' dDataOld keeps the original.
        dPG = iCount / iMonteN

        str = str & "BOOTSTRAPPING" & sCrLf & sCrLf
        str = str & "    Critical value = " & writeDD(dTSorg) & sCrLf & sCrLf
        str = str & "    Number of Simulations = " & iMonteN & sCrLf
        str = str & "    Number of Successes (X >= " & writeDD(dTSorg) & ") = " & iCount & sCrLf & sCrLf
        str = str & "    P(Success) = " & iCount & " / " & iMonteN & " = " & writeDD(dPG) & sCrLf
        str = str & sCrLf
        sDocu = sDocu & str

    End Sub

    ''' <summary>
    ''' Sorts each block's row of dDataSorted ascending by pairwise exchange, so after each outer
    ''' step position iTreat holds the smallest of the remaining values.
    ''' </summary>
    Private Sub sortNewData()
        Dim iBlock, iTreat, i As Integer
        Dim dTemp As Double

        For iBlock = 1 To Me.iBlock
            For iTreat = 1 To Me.iTreat
                dDataSorted(iBlock, iTreat) = dData(iBlock, iTreat)
            Next
        Next

        For iBlock = 1 To Me.iBlock
            For iTreat = 1 To Me.iTreat - 1
                For i = iTreat + 1 To Me.iTreat
                    If dDataSorted(iBlock, iTreat) > dDataSorted(iBlock, i) Then
                        dTemp = dDataSorted(iBlock, iTreat)
                        dDataSorted(iBlock, iTreat) = dDataSorted(iBlock, i)
                        dDataSorted(iBlock, i) = dTemp
                    End If
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same decision rule as sayComments, applied to the resampling proportion passed in.
    ''' </summary>
    Private Sub sayCommentsMonte(ByVal dP As Double)
        Dim str As String
        Dim dTemp As Double

        str = ""
        dTemp = sSigLevel
        If dP < dTemp Then
            str = str & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & sCrLf
            str = str & "    At least one of the treatments is different from another." & sCrLf
        Else
            str = str & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & sCrLf
            str = str & "    There is not enough evidence to support the alternative hypothesis." & sCrLf
        End If

        str = str & sCrLf
        str = str & sCrLf
        sDocu = sDocu & str

    End Sub

    ''' <summary>
    ''' Restores only the treatment rank sums from the snapshot taken by copyForLater.
    ''' </summary>
    Private Sub reverseData()
        Dim iTreat As Integer
        For iTreat = 1 To Me.iTreat
            sRankSum(iTreat) = sRankSumOld(iTreat)
        Next

    End Sub

End Class
