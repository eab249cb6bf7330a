' Runs Page's L trend test on a blocks-by-treatments table, from the dialog's OK handler in a
' fixed order: read options, size arrays, count ties, rank each block, sum ranks per treatment,
' then append tables and test results to sDocu. The module-level dData, dDataSorted, sRank and
' sDocu carry data between the steps, alongside the class fields. Results are reported only when
' the treatment rank sums never decrease left to right. An optional Monte Carlo step shuffles
' values within each block many times and counts how often L reaches the observed value.
Option Strict On
Option Explicit On

Public Class dlgPageTrend
    ''' <summary>
    ''' Decimal significance level from the combo box, used both in the hypothesis text and as the
    ''' cut-off in sayComments.
    ''' </summary>
    Private sSigLevel As Single

    ''' <summary>
    ''' True when rows of dData are blocks as entered; False makes OK_Button_Click call switchData
    ''' to transpose first.
    ''' </summary>
    Private isSetForSubject As Boolean
    Private iPerson As Integer      'number of persons 
    Private iBlock As Integer       'number of blocks
    Private iTreat As Integer       'number of condition
    ''' <summary>
    ''' Tie group size for each sorted position in a block, filled by findHowManyTies and read by
    ''' findRank to average tied ranks.
    ''' </summary>
    Private iTie(,) As Integer

    ''' <summary>
    ''' Rank sum of each treatment column, indexed 1 to iTreat; index 0 is never used.
    ''' </summary>
    Private dRankGroupSum() As Double
    Private dColSS As Double
    ''' <summary>
    ''' Page's L, the sum of treatment number times its rank sum.
    ''' </summary>
    Private dL As Double

    Private dSigZ As Double
    Private dSigChi As Double

    Private dProbZ As Double
    Private dProbChi As Double

    '--- Declare Variables for Monte Carlo Simulation
    Private dColSum() As Double, dColMean() As Double  'Mean
    Private bMonteCarlo As Boolean
    Private iMonteN As Integer
    Private dDataOld(,) As Double
    Private sRankOld(,) As Single
    ''' <summary>
    ''' Snapshots taken by copyOldStuff before simulation, because the Monte Carlo loop overwrites
    ''' dData, sRank, dRankGroupSum and dL.
    ''' </summary>
    Private dRankGroupSumOld() As Double
    Private dLOld As Double
    ''' <summary>
    ''' Share of simulated cases with L greater than or equal to the observed L.
    ''' </summary>
    Private dPGE As Double        'Marginal Risk

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub dlgPageTrend_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain

        ' Centres the dialog inside frmMain by hand; both lines divide the leftover space by two.
        With Me
            'because AutoStartPosition property does not work
            .Top = CInt((frmMain.Height - .Height) / 2.0)
            .Left = CInt((frmMain.Width - .Width) / 2.0)
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            ' 5% is shown as the default choice, matching the 0.05 passed in readSigLevel.
            .Text = "5%"
        End With

        radioSubject.Checked = True
        radioTreatment.Checked = False

        Me.CheckBoxMonteCarlo.Checked = False
        ' 20000 simulations is the default; the box stays disabled until the Monte Carlo check box
        ' is ticked.
        Me.TextBoxMonteCarlo.Text = CStr(20000)
        Me.TextBoxMonteCarlo.Enabled = False
    End Sub


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK

        ' The order matters: layout is fixed and data possibly transposed before makeReDim sizes
        ' arrays from iGroupSu and iLess, and ties must be counted before ranks, ranks before rank
        ' sums.
        activateOtherForms()
        checkRadioButton()
        If isSetForSubject = False Then switchData()
        readSigLevel()

        checkMonteCarloSimulation()
        makeReDim()

        findHowManyTies()
        findRank()
        findRankSum()

        showDataTable()
        showRanks()

        ' Every test result depends on the rank sums being in non-decreasing order; otherwise only
        ' a stop message is appended after the tables.
        If isAscendingRank() = True Then
            showTitle()
            showHypothesis()

            'LEGAL DATA found
            findPageL()
            showPageL()

            showSigZ()
            sayComments(dProbZ)

            showSigChi()
            sayComments(dProbChi)

            showOverallCorrelation()

            If bMonteCarlo = True Then
                ' copyOldStuff must run first so the observed L survives in dLOld while the
                ' simulation recomputes dL.
                copyOldStuff()
                testMonteCarloMethod()
                sayComments(dPGE)
            End If
        Else
            sayNotAscendingRank()
        End If

        ' Runs once all text for this run has been appended to sDocu, whichever branch was taken.
        modMySub.writeTheResults()

        Me.Close()
        frmDocu.richText.Focus()
    End Sub


    Private Sub checkRadioButton()
        If radioSubject.Checked = True Then
            isSetForSubject = True
        Else
            isSetForSubject = False
        End If
    End Sub


    ''' <summary>
    ''' Builds one brace group per column of dData, listing that column's values down the rows, so
    ''' columns become groups; for a 2 x 3 table this gives three groups of two values.
    ''' </summary>
    Private Sub switchData()
        Dim iRow As Integer, iColumn As Integer
        Dim sLine As String, sTemp As String
        sLine = "" : sTemp = ""
        For iColumn = 1 To modPublicVar.iLess
            sLine = sLine + "{ "
            For iRow = 1 To modPublicVar.iGroupSu
                sLine = sLine & modPublicVar.dData(iRow, iColumn) & " "
            Next iRow
            sLine = sLine + " } "
        Next iColumn
        ' The editor text is swapped out so initialJob runs on the transposed layout, then the
        ' user's original text is put back.
        sTemp = frmCode.richText.Text
        frmCode.richText.Text = sLine
        modReadCalcData.initialJob()
        frmCode.richText.Text = sTemp
    End Sub


    Private Sub readSigLevel()
        ' Passes 0.05 as the second argument, the same value as the default 5% choice.
        sSigLevel = modMyFunction.changePercent2Decimal(cboSigLevel.Text, 0.05)
    End Sub


    Private Sub checkMonteCarloSimulation()
        ' Any conversion error, such as non-numeric text in the box, jumps to ErrorHandler and
        ' leaves 20000 simulations.
        On Error GoTo ErrorHandler

        If Me.CheckBoxMonteCarlo.Checked = True Then
            bMonteCarlo = True
        Else : bMonteCarlo = False
        End If

        If bMonteCarlo = True Then
            iMonteN = CInt(Int(Me.TextBoxMonteCarlo.Text))
        End If
        ' Clamps to 1..50000; this runs even when the box is unticked, where iMonteN keeps its
        ' earlier value and is not used.
        If iMonteN > 50000 Then iMonteN = 50000
        If iMonteN < 1 Then iMonteN = 1  'minimum

        Exit Sub

ErrorHandler:
        iMonteN = 20000
    End Sub


    Private Sub CheckBoxMonteCarlo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxMonteCarlo.CheckedChanged
        If CheckBoxMonteCarlo.Checked Then
            TextBoxMonteCarlo.Enabled = True
        Else : TextBoxMonteCarlo.Enabled = False
        End If
    End Sub


    Private Sub makeReDim()
        ' Blocks and persons are the same count; arrays are sized with upper bound iGroupSu or
        ' iLess and filled from index 1, so index 0 stays unused.
        iPerson = iGroupSu
        iBlock = iGroupSu
        iTreat = iLess

        '--- Redimension Arrays
        ReDim sRank(iGroupSu, iLess)
        ReDim iTie(iGroupSu, iLess)

        ReDim dRankGroupSum(iLess)

        '--- Redimensoin Variables for Monte Carlo
        ReDim dColMean(iLess)
    End Sub

    ''' <summary>
    ''' Counts tied runs in each sorted block and stores the run length at every position of the
    ''' run; dDataSorted must already be sorted ascending per row.
    ''' </summary>
    Private Sub findHowManyTies()
        Dim dTempData(,) As Double
        Dim iRow As Integer, iRow2 As Integer, iRow3 As Integer
        Dim iColumn As Integer, iColumn2 As Integer, iColumn3 As Integer
        Dim iCounter As Integer
        Dim sLine1 As String, sLine2 As String

        ReDim dTempData(iGroupSu, iLess + 1)
        For iRow = 1 To iGroupSu
            For iColumn = 1 To iLess
                dTempData(iRow, iColumn) = dDataSorted(iRow, iColumn)    'new data (sorted)
            Next iColumn
            ' A sentinel one larger than the last sorted value makes the comparison at iColumn =
            ' iLess always unequal, so the last run is closed without extra code.
            dTempData(iRow, iLess + 1) = CDbl(dDataSorted(iRow, iLess) + 1)
        Next iRow

        '--- Find How many tied ranks for each blocks
        For iRow = 1 To iGroupSu
            iCounter = 0

            For iColumn = 1 To iLess

                ' Example: a sorted row 2, 5, 5, 7 with sentinel 8 gives iTie of 1, 2, 2, 1, since
                ' the second 5 ends a run of length 2 and the inner loop fills both positions.
                If dTempData(iRow, iColumn) = dTempData(iRow, iColumn + 1) Then
                    iCounter = iCounter + 1
                Else

                    '---- For each data
                    '          1.  this data is not tied with others
                    '       or 2.  this is the largest data in tied ranks
                    For iColumn2 = iColumn To iColumn - iCounter Step -1
                        iTie(iRow, iColumn2) = iCounter + 1
                    Next iColumn2
                    iCounter = 0
                End If

            Next iColumn

        Next iRow

    End Sub


    ''' <summary>
    ''' Gives tied values the mean of their positions, then maps ranks from sorted order back to the
    ''' original column order into sRank.
    ''' </summary>
    Private Sub findRank()
        Dim dRank(,) As Single
        Dim sRank2(,) As Single
        Dim iRow As Integer, iColumn As Integer, iColumn2 As Integer

        ReDim dRank(iGroupSu, iLess)
        ReDim sRank2(iGroupSu, iLess)

        'the blocks are from 1 to nGroupSu
        For iRow = 1 To iGroupSu

            'the data set is from 1 to iLess
            For iColumn = 1 To iLess
                dRank(iRow, iColumn) = CSng(iColumn)  'Rank
            Next iColumn

        Next iRow

        For iRow = 1 To iGroupSu
            ' Position plus half of (tie size minus 1) is the mean rank of a tied run: for sorted
            ' 2, 5, 5, 7 the ranks become 1, 2.5, 2.5, 4.
            sRank2(iRow, 1) = CSng(dRank(iRow, 1) + 0.5 * (iTie(iRow, 1) - 1))
            For iColumn = 2 To iLess
                ' A value equal to its left neighbour copies that neighbour's averaged rank, so
                ' every member of a run gets the same rank.
                If dDataSorted(iRow, iColumn) = dDataSorted(iRow, iColumn - 1) Then
                    sRank2(iRow, iColumn) = sRank2(iRow, iColumn - 1)
                Else
                    sRank2(iRow, iColumn) = CSng(dRank(iRow, iColumn) + 0.5 * (iTie(iRow, iColumn) - 1))
                End If
            Next iColumn
        Next iRow

        For iRow = 1 To iGroupSu
            For iColumn = 1 To iLess    'Columns of original data

                For iColumn2 = 1 To iLess   'New sorted data (column)
                    ' The first equal value in the sorted row is enough, because all equal values
                    ' share one rank.
                    If dData(iRow, iColumn) = dDataSorted(iRow, iColumn2) Then
                        sRank(iRow, iColumn) = sRank2(iRow, iColumn2)
                        Exit For
                    End If
                Next iColumn2

            Next iColumn
        Next iRow
    End Sub


    ''' <summary>
    ''' Adds ranks down each treatment column; with k blocks and n treatments the sums always total
    ''' k*n*(n+1)/2, for example 24 when k = 4 and n = 3.
    ''' </summary>
    Private Sub findRankSum()
        Dim iRow As Integer, iColumn As Integer

        For iColumn = 1 To iTreat
            dRankGroupSum(iColumn) = 0.0#
        Next iColumn
        For iRow = 1 To iPerson
            For iColumn = 1 To iTreat
                dRankGroupSum(iColumn) += sRank(iRow, iColumn)
            Next iColumn
        Next iRow
    End Sub


    ''' <summary>
    ''' Appends the raw data as a fixed-width table: block numbers right-aligned in 7 characters,
    ''' each treatment in an 8-character column.
    ''' </summary>
    Private Sub showDataTable()
        Dim sLine As String
        Dim iRow As Integer, iColumn As Integer

        sLine = "" '    123456789
        sLine += "DATA TABLE" & vbCrLf & vbCrLf
        sLine += "              Treatment" & vbCrLf
        sLine += "   Block "                           '   1   |12345678 12345678 12345678
        For iColumn = 1 To iTreat
            sLine += modMyFunction.writeIntegerRight(8, iColumn)
        Next iColumn
        sLine += vbCrLf
        sLine += "  --------"                          ' --------+---------------------------
        For iColumn = 1 To iTreat
            sLine += modMyFunction.writeSymbol(8, "-")
        Next iColumn
        sLine += "-" & vbCrLf
        For iRow = 1 To iPerson
            sLine = sLine & modMyFunction.writeIntegerRight(7, iRow) & " |"
            For iColumn = 1 To iTreat
                sLine += modMyFunction.writeStringRight(8, dData(iRow, iColumn).ToString)
            Next iColumn
            sLine += vbCrLf
        Next iRow
        sLine += "  --------"                          ' --------+---------------------------
        For iColumn = 1 To iTreat
            sLine += modMyFunction.writeSymbol(8, "-")
        Next iColumn
        sLine += "-"
        sLine += vbCrLf & vbCrLf & vbCrLf

        sDocu += sLine
    End Sub


    ''' <summary>
    ''' Same layout as showDataTable, but shows the averaged ranks and closes with a row of rank
    ''' sums per treatment.
    ''' </summary>
    Private Sub showRanks()
        Dim sLine As String
        Dim iRow As Integer, iColumn As Integer

        sLine = "" '    123456789
        sLine += "RANKS IN EACH BLOCK" & vbCrLf
        sLine += vbCrLf
        sLine += "              Treatment" & vbCrLf
        sLine += "   Block "                           '   1   |12345678 12345678 12345678
        For iColumn = 1 To iTreat
            sLine += modMyFunction.writeIntegerRight(8, iColumn)
        Next iColumn
        sLine += vbCrLf
        sLine += "  --------"                          ' --------+---------------------------
        For iColumn = 1 To iTreat
            sLine += modMyFunction.writeSymbol(8, "-")
        Next iColumn
        sLine += "-" & vbCrLf
        For iRow = 1 To iPerson
            sLine = sLine & modMyFunction.writeIntegerRight(7, iRow) & " |"
            For iColumn = 1 To iTreat
                sLine += modMyFunction.writeStringRight(8, sRank(iRow, iColumn).ToString)
            Next iColumn
            sLine += vbCrLf
        Next iRow
        sLine += "  --------"                          ' --------+---------------------------
        For iColumn = 1 To iTreat
            sLine += modMyFunction.writeSymbol(8, "-")
        Next iColumn
        sLine += "-" & vbCrLf

        sLine += "   Sum   "
        For iColumn = 1 To iTreat
            sLine += modMyFunction.writeStringRight(8, dRankGroupSum(iColumn).ToString)
        Next iColumn
        sLine += vbCrLf
        sLine += vbCrLf & vbCrLf

        sDocu += sLine
    End Sub


    ''' <summary>
    ''' Checks that rank sums never decrease from left to right; equal neighbours pass, so 5, 5, 8
    ''' counts as ascending while 5, 8, 7 does not.
    ''' </summary>
    Public Function isAscendingRank() As Boolean
        Dim iColumn As Integer
        isAscendingRank = True

        For iColumn = 1 To iTreat - 1
            If dRankGroupSum(iColumn) > dRankGroupSum(iColumn + 1) Then
                isAscendingRank = False
                Exit For
            End If
        Next iColumn

    End Function


    ''' <summary>
    ''' Example: rank sums 5, 8, 11 give L = 1*5 + 2*8 + 3*11 = 54.
    ''' </summary>
    Private Sub findPageL()
        Dim iColumn As Integer

        dL = 0.0#
        For iColumn = 1 To iTreat
            dL = dL + iColumn * dRankGroupSum(iColumn)
        Next iColumn
    End Sub


    Private Sub showPageL()
        Dim iColumn As Integer, sLine As String

        sLine = ""                      '    123456789
        sLine += "    L = "             '   L = (1)(1234567890)
        For iColumn = 1 To iTreat       '     + (2)(1234567890) + .....
            sLine += "(" & iColumn & ")(" & modMyFunction.writeDD(dRankGroupSum(iColumn)) & ")"
            If iColumn < iTreat Then sLine += " + " Else sLine += " = "
        Next iColumn
        sLine += modMyFunction.writeDD(dL) & vbCrLf
        sLine += vbCrLf & vbCrLf
        sDocu += sLine
    End Sub

    Private Sub showSigZ()
        Dim sLine As String

        ' With k = 4 blocks, n = 3 treatments and L = 54: 12*54/4/24 = 6.75, minus 3*4/2 = 6
        ' leaves 0.75, times the square root of 8 gives Z about 2.12.
        dSigZ = 12.0# * dL / iBlock / (iTreat ^ 3 - iTreat)
        dSigZ = dSigZ - 3 * (iTreat + 1) / (iTreat - 1)
        dSigZ = dSigZ * ((iBlock * (iTreat - 1)) ^ 0.5)

        sLine = ""
        sLine += "  Using Normal Distribution..." & vbCrLf
        sLine += vbCrLf
        sLine += "    Test Statistic:" & vbCrLf
        sLine += "    Z = [12L/k(n^3-n) - 3(n+1)/(n-1)][k(n-1)]^0.5" & vbCrLf
        sLine += "      = " & modMyFunction.writeDD(dSigZ) & vbCrLf
        sLine += vbCrLf
        sLine += "    where," & vbCrLf
        sLine += "    k = number of subjects" & vbCrLf
        sLine += "    n = number of treatments" & vbCrLf
        sLine += vbCrLf

        ' The right-tail probability is one-sided, matching the ordered alternative in
        ' showHypothesis.
        dProbZ = modProbFunctions.findRightFromZ(dSigZ)

        sLine += "    P(>Z) = " & modMyFunction.writeDD(dProbZ) & vbCrLf
        sLine += vbCrLf
        sDocu += sLine
    End Sub

    Private Sub showTitle()
        Dim sLine As String = ""
        sLine += "PAGE'S L TREND TEST" & vbCrLf & vbCrLf
        sDocu += sLine
    End Sub

    Private Sub showHypothesis()
        Dim sLine As String = ""
        sLine += "    Ho: m1 = m2 = ..." & vbCrLf
        sLine += "    Ha: m1 < m2 < ..." & vbCrLf
        sLine += "        where mi is a measure of the central tendency of ith condition." & vbCrLf
        sLine += "        (significance level = " & sSigLevel & ")" & vbCrLf
        sLine += vbCrLf
        sLine += vbCrLf
        sDocu += sLine
    End Sub

    ''' <summary>
    ''' Rejects only when the probability is strictly below the level; a probability exactly equal
    ''' to it fails to reject.
    ''' </summary>
    Private Sub sayComments(ByVal dProb As Double)
        Dim dLevel As Double
        dLevel = sSigLevel
        Dim sLine As String = ""

        If dProb < dLevel Then
            'reject
            sLine += "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sLine += "    The predicted order is observed in the data (m1 < m2 < ...)." & vbCrLf
        Else
            'accept
            sLine += "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sLine += "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sLine += vbCrLf
        sLine += vbCrLf
        sDocu += sLine
    End Sub


    Private Sub showSigChi()
        Dim sLine As String

        ' For k = 4, n = 3, L = 54: (648 - 576)^2 = 5184, divided by 4*9*8*4 = 1152 gives 4.5,
        ' which is the square of the Z value from showSigZ.
        dSigChi = (12.0# * dL - 3 * iBlock * iTreat * (iTreat + 1) ^ 2) ^ 2
        dSigChi = dSigChi / iBlock / iTreat ^ 2 / (iTreat ^ 2 - 1) / (iTreat + 1)

        dProbChi = modProbFunctions.findRightFromChi(dSigChi, 1)
        ' Halving the one-degree chi-square tail gives a one-sided probability comparable with
        ' P(>Z).
        dProbChi = dProbChi / 2.0#

        sLine = ""
        sLine += "  Using Chi-Square Distribution..." & vbCrLf
        sLine += vbCrLf
        sLine += "    Test Statistic:" & vbCrLf
        sLine += "    X = [12L-3kn(n+1)^2]^2 / [kn^2(n^2-1)(n+1)]" & vbCrLf
        sLine += "      = " & modMyFunction.writeDD(dSigChi) & vbCrLf
        sLine += vbCrLf
        sLine += "    P(>X)/2 = " & modMyFunction.writeDD(dProbChi) & vbCrLf
        sLine += vbCrLf
        sDocu += sLine
    End Sub

    Private Sub showOverallCorrelation()
        Dim dCorr As Double
        ' Same expression as the first part of showSigZ before the square-root factor; the example
        ' with L = 54 gives rho = 0.75.
        dCorr = 12.0# * dL / iBlock / (iTreat ^ 3 - iTreat) - 3 * (iTreat + 1) / (iTreat - 1)

        Dim sLine As String = ""
        sLine += "OVERALL CORRELATION" & vbCrLf & vbCrLf
        sLine += "    rho = " & modMyFunction.writeDD(dCorr) & vbCrLf
        sLine += vbCrLf
        sLine += vbCrLf
        sDocu += sLine
    End Sub

    Private Sub sayNotAscendingRank()
        Dim sLine As String
        sLine = ""
        sLine += "    The rank sum must be arranged in ascending order." & vbCrLf
        sLine += "    The Page's L trend test is stopped." & vbCrLf
        sLine += "    Rearrange the data set and try again." & vbCrLf
        sLine += vbCrLf
        sLine += vbCrLf
        sDocu += sLine
    End Sub


    ''' <summary>
    ''' Copies taken from index 1 upward only, matching how the arrays are filled elsewhere.
    ''' </summary>
    Private Sub copyOldStuff()
        Dim iRow As Integer, iColumn As Integer

        ReDim dDataOld(iBlock, iTreat)
        ReDim sRankOld(iBlock, iTreat)
        ReDim dRankGroupSumOld(iTreat)

        For iRow = 1 To iBlock
            For iColumn = 1 To iTreat
                dDataOld(iRow, iColumn) = dData(iRow, iColumn)
                sRankOld(iRow, iColumn) = sRank(iRow, iColumn)
            Next iColumn
        Next iRow

        For iColumn = 1 To iTreat
            dRankGroupSumOld(iColumn) = dRankGroupSum(iColumn)
        Next iColumn

        dLOld = dL

    End Sub


    ''' <summary>
    ''' Builds a reference distribution by shuffling values within each block, so block membership
    ''' is kept while treatment labels are mixed, then recomputing ranks and L for each case.
    ''' </summary>
    Private Sub testMonteCarloMethod()
        Dim iColumn As Integer, iRow As Integer, iTemp As Integer
        Dim dTemp As Double
        Dim sLine As String

        sLine = ""

        Dim iStep() As Integer, iCountGreater As Integer, iCountEqual As Integer
        Dim iCase As Integer, [iN] As Integer, iSum As Integer

        '--- Initialize the iStep (random case number)
        ReDim iStep(iTreat)

        iCountEqual = 0
        iCountGreater = 0
        [iN] = iMonteN

        ' Seeds the generator from the system timer, so repeated runs give slightly different
        ' probabilities.
        Randomize()

        For iCase = 1 To [iN]

            '--- Set-up the Step
            For iRow = 1 To iBlock
                For iColumn = 1 To iTreat
                    ' Picks a random column from 1 to iTreat and swaps it with the current one;
                    ' dData itself is changed and stays shuffled after the loop ends.
                    iTemp = CInt(Int(Rnd() * iTreat + 1))
                    dTemp = dData(iRow, iColumn)
                    dData(iRow, iColumn) = dData(iRow, iTemp)
                    dData(iRow, iTemp) = dTemp
                Next iColumn
            Next iRow

            findHowManyTies()
            sortNewData()

            findRank()
            findRankSum()

            ' Every shuffle counts, whether or not its rank sums are ascending.
            findPageL()

            ' Counts against dLOld because dL now holds the shuffled case's value.
            If dL > dLOld Then
                iCountGreater = iCountGreater + 1
            ElseIf dL = dLOld Then
                iCountEqual = iCountEqual + 1
            End If

        Next iCase


        iSum = iCountGreater + iCountEqual

        ' Example: 20000 cases with 130 reaching the observed L give 130 / 20000 = 0.0065.
        dPGE = CDbl(iSum) / CDbl([iN])

        sLine += "BOOTSTRAPPING" & vbCrLf & vbCrLf
        sLine += "    Critical value L = " & modMyFunction.writeDD(dLOld) & vbCrLf & vbCrLf
        sLine += "    Number of Simulations = " & [iN] & vbCrLf
        sLine += "    Number of Successes   = " & iSum & vbCrLf & vbCrLf

        sLine += "    P(>=L) = " & iSum & " / " & [iN] & " = " & modMyFunction.writeDD(dPGE) & vbCrLf
        sLine += vbCrLf

        sDocu += sLine

    End Sub


    ''' <summary>
    ''' Refreshes the module-level dDataSorted from the shuffled dData and sorts each block
    ''' ascending by pairwise exchange, so findHowManyTies and findRank see sorted rows.
    ''' </summary>
    Private Sub sortNewData()
        Dim iRow As Integer, iColumn As Integer, iShift As Integer
        Dim dTemp As Double

        For iRow = 1 To iBlock
            For iColumn = 1 To iTreat
                dDataSorted(iRow, iColumn) = dData(iRow, iColumn)
            Next iColumn
        Next iRow

        For iRow = 1 To iBlock
            For iColumn = 1 To iTreat - 1
                For iShift = iColumn + 1 To iTreat
                    ' Each pass leaves the smallest remaining value at position iColumn, so after
                    ' iTreat - 1 passes the row is in ascending order.
                    If dDataSorted(iRow, iColumn) > dDataSorted(iRow, iShift) Then
                        dTemp = dDataSorted(iRow, iColumn)
                        dDataSorted(iRow, iColumn) = dDataSorted(iRow, iShift)
                        dDataSorted(iRow, iShift) = dTemp
                    End If
                Next iShift
            Next iColumn
        Next iRow
    End Sub


End Class
