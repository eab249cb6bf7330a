' Runs a one-way analysis of covariance on two paired columns held in shared arrays (dData2,
' jElement, dSpotMean, dSpotSum and related) and appends a plain-text report to sDocu.
' OK_Button_Click drives a fixed pipeline: it checks the data layout, picks covariate and
' dependent columns, computes raw and adjusted sums of squares, and prints scatter plots,
' per-group regressions, an unadjusted ANOVA, box plots and the ANCOVA table. The steps pass
' results to each other only through class fields such as SumXt, MeanXt, SSxE, SCwt, aSSyT, aSSyE
' and dProb, so the call order in OK_Button_Click must be kept. If the graphics box is ticked, the
' graph window is drawn after the dialog closes.
Option Explicit On

Imports System.Windows.Forms

Public Class dlgANCOVA
    ''' <summary>
    ''' isPairedSets sets this to Ja1Su; setInitialValues later overwrites it with half of iGroupSu.
    ''' </summary>
    Private iPairedSet As Integer
    '=== Common Variables for Regression
    Private kX As Integer
    ''' <summary>
    ''' kX and kY are the second index into dData2, jElement and dSpotMean; whichisMainDV sets one
    ''' to 1 and the other to 2, so they never name the same column.
    ''' </summary>
    Private kY As Integer

    ''' <summary>
    ''' Significance level as a decimal, for example 0.05 for the "5%" choice; the Single copy is
    ''' printed and the Double copy is used in comparisons and critical values.
    ''' </summary>
    Private sSigLevel As Single
    Private dSigLevel As Double
    ''' <summary>
    ''' Confidence percentage derived from the significance level: 0.05 gives 100 - 5 = 95.
    ''' </summary>
    Private sPercent As Single
    Private dPercent As Double

    ''' <summary>
    ''' Range of covariate and dependent values across all levels, set by findMinMax; it scales the
    ''' text scatter plot and the optional graph.
    ''' </summary>
    Private dMinX As Double
    Private dMaxX As Double
    Private dMinY As Double
    Private dMaxY As Double

    '=== ANCOVA Variables
    Private SumXt As Double
    ''' <summary>
    ''' Grand mean of the covariate, SumXt / kNt; adjustMeansY centres each group's X mean on it.
    ''' </summary>
    Private MeanXt As Double
    Private SumYt As Double
    ''' <summary>
    ''' Per-level sum of X*Y products, pairing the two columns by position within the level.
    ''' </summary>
    Private SumXY() As Double
    Private SumXYt As Double
    ''' <summary>
    ''' T, G and E stand for total, between-level and within-level sums of squares; the "a" versions
    ''' have the part explained by linear regression on X removed.
    ''' </summary>
    Private SSxT As Double
    Private SSyT As Double
    Private aSSyT As Double    'Adjusted SSyT
    Private SSxG As Double
    Private SSyG As Double
    Private aSSyG As Double    'Adjusted SSyG
    Private SSxE As Double
    Private SSyE As Double
    Private aSSyE As Double    'Adjusted SSyE

    ''' <summary>
    ''' Used as N, the number of (X, Y) pairs, in every grand mean and in the adjusted degrees of
    ''' freedom.
    ''' </summary>
    Private kNt As Integer
    ''' <summary>
    ''' p-value of the covariate test; showResTable sets it and sayComments reads it.
    ''' </summary>
    Private dPcov As Double
    ''' <summary>
    ''' p-value of the adjusted between-level test; findFfromAdjustedSS sets it, and showResTable
    ''' and sayComments read it, so findFfromAdjustedSS must run first.
    ''' </summary>
    Private dProb As Double

    ''' <summary>
    ''' Within-level corrected cross-products, one per level; SCwt is their sum and SCt is the same
    ''' quantity computed over all pairs at once.
    ''' </summary>
    Private SCw() As Double
    Private SCwt As Double
    Private SCt As Double

    ''' <summary>
    ''' rt and rw are the total and pooled within-level correlations of X and Y; bw is the pooled
    ''' within-level slope used to adjust the Y means.
    ''' </summary>
    Private rt As Double
    Private rtSq As Double
    Private rw As Double
    Private rwSq As Double
    Private bw As Double
    Private aMeanY() As Double  'Adjusted Means of Y

    ''' <summary>
    ''' Row and column sums, counts and means filled by findSumMean; declareArraySize sizes them to
    ''' Ja1Su and Ja2Su.
    ''' </summary>
    Private dRowSum() As Double
    Private dColSum() As Double
    Private dTotalSum As Double
    Private dRowMean() As Double
    Private dColMean() As Double
    Private dTotalMean As Double

    '=== For Box-and-Whisker Plot
    Private dYmin As Double
    ''' <summary>
    ''' Y range over all levels, used as one shared scale so every box plot lines up on the same
    ''' axis.
    ''' </summary>
    Private dYmax As Double

    Private iRowElement() As Integer
    Private iColElement() As Integer
    ''' <summary>
    ''' For each level, the largest element count over its columns.
    ''' </summary>
    Private iMaxElementNumberInRow() As Object

    Private bGraphicMode As Boolean   'True if user wants to see the graph

    ''' <summary>
    ''' Cancelling empties sDocu, so any report text pending there is dropped.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        sDocu = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' activateOtherForms is called both here and in the button handlers, so the menu comes back
    ''' however the dialog ends.
    ''' </summary>
    Private Sub dlgANCOVA_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        '--- When the current procedure is closed, let the user get the menu.
        activateOtherForms()
    End Sub

    ''' <summary>
    ''' Centres the dialog in frmMain and labels each radio button with a column name and its first
    ''' two values in level 1. For example, a main height of 800 and a dialog height of 300 give Top
    ''' = 250.
    ''' </summary>
    Private Sub dlgANCOVA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '--- Place the current procedure in the center of MDI Form ---
        Me.MdiParent = frmMain
        With Me
            .Top = CType((frmMain.Height - Me.Height) / 2, Integer)
            .Left = CType((frmMain.Width - Me.Width) / 2, Integer)
        End With

        radioX.Text = sGroup2Name(1) & " { " & CStr(dData2(1, 1, 1)) & "  " & CStr(dData2(1, 1, 2)) & " ... }"
        radioY.Text = sGroup2Name(2) & " { " & CStr(dData2(1, 2, 1)) & "  " & CStr(dData2(1, 2, 2)) & " ... }"
        ' The default makes column 2 the dependent variable and column 1 the covariate.
        radioY.Checked = True

        ' The three choices are parsed by readSigLevel; 5% is preselected.
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"    'Default
        End With

        CheckBoxGraphic.Checked = False
    End Sub

    ''' <summary>
    ''' Runs the whole analysis in a fixed order and appends every section to sDocu before the
    ''' results are written and the dialog closes.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim G1 As Integer

        Me.DialogResult = Windows.Forms.DialogResult.OK
        activateOtherForms()

        ' Data that fails the layout check is handed to howOneWayANCOVA instead, and none of the
        ' steps below run.
        If isPairedSets() = False Then  'No Paired Sets. No application for ANCOVA
            howOneWayANCOVA()
            Me.Close()
            Exit Sub
        End If

        ' kX and kY must be set before anything reads dData2, and setInitialValues must set iRow,
        ' iCol, iHigh and kNt before the arrays are sized and summed.
        whichisMainDV()
        readSigLevel()
        setInitialValues()

        declareArraySize()
        findSumMean()
        findMinMax()
        showDataSummary()
        '=== to do regression work:
        drawScatterPlot()
        ' One separate regression of Y on X is printed for each level.
        For G1 = 1 To Ja1Su
            verifyRegression(G1)
        Next G1
        ' X totals, then Y totals, then cross-products, because calcForCovarianceXY needs SumXt
        ' and SumYt. The three adjustments follow because they need SCt, SCwt and the SSx/SSy
        ' fields, and adjustSSby needs both aSSyT and aSSyE.
        calcForCovariateX()
        calcForDependentVariableY()
        calcForCovarianceXY()
        adjustSSty()
        adjustSSwy()
        adjustSSby()
        adjustMeansY()
        '==============================================================
        Call doANOVAforEveryOther(kY)
        ' Must run before the box plots, which use dYmin and dYmax as their common scale.
        findMinMaxForY()
        drawBoxWhiskersEveryOther()
        sayTitle()

        ' findFfromAdjustedSS sets dProb and showResTable sets dPcov; sayComments reads both, so
        ' these three calls keep this order.
        findFfromAdjustedSS()
        showResTable()
        sayComments()

        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()

        ' The graph reuses kX, kY and the ranges set by findMinMax.
        If bGraphicMode = True Then
            frmGraph.Show()      'Call the Graphic Window
            Call graphReady()
            Call makeFrameWithMinMax2(kX, kY, dMinX, dMaxX, dMinY, dMaxY)
            Call makeScatterPlotForAll2(kX, kY, dMinX, dMaxX, dMinY, dMaxY)
            Call makeRegLineForAll2(kX, kY, dMinX, dMaxX, dMinY, dMaxY)
        End If

    End Sub

    ''' <summary>
    ''' Copies the factor sizes into the shared iRow and iCol, finds iHigh (the largest cell count
    ''' over all levels and columns) and derives kNt. For example, cell counts 5, 5, 7, 7 give iHigh
    ''' = 7.
    ''' </summary>
    Private Sub setInitialValues()
        Dim G1, G2 As Integer

        iRow = Ja1Su  'Number of levels for Factor 1
        iCol = Ja2Su  'Number of levels for Factor 2
        iRowCol = jElement

        iHigh = 0
        For G1 = 1 To iRow
            For G2 = 1 To iCol
                If iRowCol(G1, G2) > iHigh Then iHigh = iRowCol(G1, G2)
            Next G2
        Next G1

        ' With an even iTotalElement such as 20 this gives kNt = 10.
        kNt = CInt(iTotalElement / 2)     'Number of total elements
        iPairedSet = CInt(iGroupSu / 2)
    End Sub

    ''' <summary>
    ''' ReDim without Preserve gives fresh zero-filled arrays, so the per-row and per-column
    ''' counters in findSumMean start from zero.
    ''' </summary>
    Private Sub declareArraySize()
        iRow = Ja1Su
        iCol = Ja2Su
        ReDim dRowSum(iRow), dColSum(iCol), dRowMean(iRow), dColMean(iCol)
        ReDim iRowElement(iRow), iColElement(iCol), iMaxElementNumberInRow(iRow)
    End Sub
    ''' <summary>
    ''' Returns True only when there are exactly two columns, at least two levels, and every level
    ''' has the same count in both columns. Counts (5,5), (4,4) pass; a single level, or (5,4) at
    ''' any level, fails. The equal counts are what let later code pair X and Y values by position.
    ''' </summary>
    Public Function isPairedSets() As Boolean
        isPairedSets = False
        Dim G0 As Integer
        '==========================================================
        '=== Check if Ja2Su is equal to two.
        '==========================================================
        If Ja2Su = 2 Then
            ' Side effect: iPairedSet takes the number of levels.
            isPairedSets = True
            iPairedSet = Ja1Su
        Else
            isPairedSets = False
            Exit Function
        End If
        '==========================================================
        '=== Check if every numbers of each level are equal
        '==========================================================
        If iPairedSet < 2 Then
            isPairedSets = False
            Exit Function
        End If
        For G0 = 1 To Ja1Su
            If jElement(G0, 1) = jElement(G0, 2) Then
                isPairedSets = True
            Else
                isPairedSets = False
                Exit Function
            End If
        Next G0
    End Function
    ''' <summary>
    ''' Checking the Y radio button means column 2 is the dependent variable (kY = 2) and column 1
    ''' the covariate.
    ''' </summary>
    Private Sub whichisMainDV()
        If radioY.Checked = True Then
            kX = 1
            kY = 2
        Else
            kX = 2
            kY = 1
        End If
    End Sub
    ''' <summary>
    ''' Passes 0.05 as the fallback to changePercent2Decimal. A choice of "1%" giving 0.01 then
    ''' yields sPercent = 100 - 1 = 99.
    ''' </summary>
    Private Sub readSigLevel()
        sSigLevel = changePercent2Decimal(CStr(cboSigLevel.Text), CSng(0.05))
        dSigLevel = CDbl(sSigLevel)

        sPercent = CSng(100 - sSigLevel * 100)
        dPercent = CDbl(sPercent)
    End Sub

    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        If CheckBoxGraphic.Checked = True Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If
    End Sub
    ''' <summary>
    ''' Accumulates row, column and grand sums and counts over every cell position up to iHigh. A
    ''' value of exactly 0 is skipped, so it adds neither to a sum nor to a count.
    ''' </summary>
    Private Sub findSumMean()
        Dim sErrMsg As String = ""
        Dim G1, G2, G3 As Integer 'For the row numbers; column numbers; a location in each cell
        Dim G4, G5 As Integer


        For G1 = 1 To iRow
            For G2 = 1 To iCol
                For G3 = 1 To iHigh
                    If dData2(G1, G2, G3) <> 0 Then

                        dRowSum(G1) = CDbl(dRowSum(G1) + dData2(G1, G2, G3))     'Sum of each row
                        iRowElement(G1) = iRowElement(G1) + 1     'Numbers in each row
                        dColSum(G2) = CDbl(dColSum(G2) + dData2(G1, G2, G3))   'Sum of each column
                        iColElement(G2) = iColElement(G2) + 1     'Numbers in each column
                        dTotalSum = dTotalSum + dData2(G1, G2, G3)  'Total Sum

                    End If
                Next G3
            Next G2
        Next G1

        '=== To find mean of each level of Factor 1
        For G1 = 1 To iRow
            ' A row or column with no counted values gets mean 0 instead of dividing by zero.
            If iRowElement(G1) > 0 Then
                dRowMean(G1) = CDbl(dRowSum(G1) / iRowElement(G1))
            Else
                dRowMean(G1) = 0
            End If
        Next G1
        For G2 = 1 To iCol
            If iColElement(G2) > 0 Then
                dColMean(G2) = CDbl(dColSum(G2) / iColElement(G2))
            Else
                dColMean(G2) = 0
            End If
        Next G2
        If iTotalElement > 0 Then
            ' The grand mean divides by iTotalElement, not by the number of nonzero values counted
            ' above.
            dTotalMean = CDbl(dTotalSum / iTotalElement)
        Else
            dTotalMean = 0
        End If
        ' Starts from column 1's count and keeps the larger count of each later column.
        For G4 = 1 To iRow
            iMaxElementNumberInRow(G4) = jElement(G4, 1)
            For G5 = 1 To iCol
                If jElement(G4, G5) > iMaxElementNumberInRow(G4) Then iMaxElementNumberInRow(G4) = jElement(G4, G5)
            Next G5
        Next G4
    End Sub
    ''' <summary>
    ''' Seeds every extreme with the first value of level 1, then scans each level up to its own
    ''' count, so the extremes come only from real observations.
    ''' </summary>
    Private Sub findMinMax()
        Dim G1, G2 As Integer

        dMinX = dData2(1, kX, 1)
        dMaxX = dData2(1, kX, 1)
        dMinY = dData2(1, kY, 1)
        dMaxY = dData2(1, kY, 1)
        For G1 = 1 To Ja1Su
            For G2 = 1 To jElement(G1, kX)
                If dData2(G1, kX, G2) < dMinX Then dMinX = dData2(G1, kX, G2)
                If dData2(G1, kX, G2) > dMaxX Then dMaxX = dData2(G1, kX, G2)
            Next G2
            For G2 = 1 To jElement(G1, kY)
                If dData2(G1, kY, G2) < dMinY Then dMinY = dData2(G1, kY, G2)
                If dData2(G1, kY, G2) > dMaxY Then dMaxY = dData2(G1, kY, G2)
            Next G2
        Next G1
    End Sub
    ''' <summary>
    ''' Prints one line per level from the precomputed dSpotMean and dSpotSD, then a key mapping
    ''' treatment numbers to names and which column is the covariate.
    ''' </summary>
    Private Sub showDataSummary()
        Dim G1 As Integer
        Dim s1 As String = ""

        s1 = s1 & "SUMMARY OF DATA" & vbCrLf & vbCrLf
        s1 = s1 & "             |        Covariate           Dependent Var." & vbCrLf
        s1 = s1 & "  Treatments | -----------------------------------------" & vbCrLf
        s1 = s1 & "             |        Mean      SD        Mean      SD  " & vbCrLf
        s1 = s1 & "  -----------+------------------------------------------" & vbCrLf

        For G1 = 1 To Ja1Su
            s1 = s1 & writeIntegerRight(9, G1) & "    |"
            s1 = s1 & writeDAR(12, dSpotMean(G1, kX)) & writeDAR(8, dSpotSD(G1, kX))
            s1 = s1 & writeDAR(12, dSpotMean(G1, kY)) & writeDAR(8, dSpotSD(G1, kY)) & vbCrLf
        Next G1
        s1 = s1 & "  -----------+------------------------------------------" & vbCrLf
        s1 = s1 & vbCrLf
        For G1 = 1 To Ja1Su
            s1 = s1 & "    Treatment " & CStr(G1) & ": " & sGroupName(G1) & vbCrLf
        Next G1
        s1 = s1 & vbCrLf
        s1 = s1 & "    Covariate: " & sGroup2Name(kX) & vbCrLf
        s1 = s1 & "    Dependent Variable: " & sGroup2Name(kY) & vbCrLf
        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf

        sDocu = sDocu & s1

    End Sub
    ''' <summary>
    ''' Builds a 25-row by 61-column character grid. A point goes to column floor((x - dMinX) / f)
    ''' and row floor((y - dMinY) / h), where f is the X range / 60 and h is the Y range / 24. For
    ''' example, X from 10 to 70 gives f = 1, so x = 40.5 lands in column 30.
    ''' </summary>
    Private Sub drawScatterPlot()


        Dim s1 As String = ""

        Dim e As Double, f As Double, g As Double, h As Double
        Dim G1, G2, H1, H2 As Integer
        Const m1 As Integer = 24, m2 As Integer = 60
        Dim sgMap(m1, m2) As String
        Dim iw, iv As Integer
        For G1 = 0 To m1
            For G2 = 0 To m2
                sgMap(G1, G2) = " "
            Next G2
        Next G1
        e = CDbl(dMaxX - dMinX)  'Range of X value
        f = CDbl(e / m2)
        g = CDbl(dMaxY - dMinY)  'Range of Y value
        h = CDbl(g / m1)
        For G1 = 1 To Ja1Su
            '=== Determining "Map Number for each point" ===
            For G2 = 1 To jElement(G1, kX)
                ' When all X values are equal the range is 0, so every point is put in the middle
                ' column instead of dividing by zero; the same applies to rows below.
                If f = 0 Then
                    H1 = CInt(m2 / 2)  'When the number of data is one and max=min
                Else
                    H1 = CInt(Int((dData2(G1, kX, G2) - dMinX) / f))
                End If

                If h = 0 Then
                    H2 = CInt(m1 / 2)  'When the number of data is one and max=min
                Else
                    H2 = CInt(Int((dData2(G1, kY, G2) - dMinY) / h))
                End If
                ' The maximum value maps exactly to 60 or 24; the clamp keeps indexes inside the
                ' grid.
                If H1 > m2 Then H1 = m2
                If H2 > m1 Then H2 = m1

                ' The first point in a cell shows its level number; any later point in the same
                ' cell, even from the same level, turns it into "*".
                If sgMap(H2, H1) = " " Then
                    sgMap(H2, H1) = CStr(G1)
                Else
                    sgMap(H2, H1) = "*"
                End If
            Next G2
        Next G1

        ' Spells the Y name down the left margin. With "Score" (kK = 5), sTem(4) = "S" through
        ' sTem(0) = "e", and since rows print from 24 down to 0 the name reads top to bottom in
        ' the lowest five rows. Names longer than 24 characters keep only their first 24.
        Dim sTem(m1) As String, kK As Object
        kK = Len(sGroup2Name(kY))
        If kK > m1 Then kK = m1
        ReDim sTem(m1)
        For G1 = 0 To m1
            If G1 < kK Then
                sTem(G1) = Mid(sGroup2Name(kY), CInt(kK - G1), 1)
            Else
                sTem(G1) = " "
            End If
        Next G1

        s1 = s1 & "SCATTER PLOT (" & sGroup2Name(kX) & " vs. " & sGroup2Name(kY) & ")" & vbCrLf & vbCrLf
        s1 = s1 & "     +--------------+--------------+--------------+--------------+ " & vbCrLf
        For iw = m1 To 0 Step -1
            s1 = s1 & "  " & sTem(iw)
            ' Every sixth row (0, 6, 12, 18, 24) gets a "+" tick and a Y label dMinY + 6*h*kT. For
            ' example, Y from 0 to 48 gives h = 2, so row 12 is labelled 24.
            If Int(iw / 6) = iw / 6 Then
                s1 = s1 & " +"
            Else
                s1 = s1 & " |"
            End If
            For iv = 0 To m2
                s1 = s1 & sgMap(iw, iv)
            Next iv
            If Int(iw / 6) = iw / 6 Then
                Dim kT As Integer
                kT = CInt(Int(iw / 6))
                s1 = s1 & "+ " & writeDFL(dMinY + h * 6 * kT) & vbCrLf
            Else
                s1 = s1 & "|" & vbCrLf
            End If
        Next iw

        s1 = s1 & "     +--------------+--------------+--------------+--------------+ " & vbCrLf
        s1 = s1 & "     "
        ' X labels every 15 columns from dMinX + 0 up to dMinX + 60*f, which equals dMaxX.
        For iv = 0 To 4
            s1 = s1 & writeDAL(15, dMinX + f * 15 * iv)
        Next
        s1 = s1 & vbCrLf
        s1 = s1 & "     " & sGroup2Name(kX) & vbCrLf
        s1 = s1 & vbCrLf
        For iv = 1 To Ja1Su
            s1 = s1 & "    " & CStr(iv) & "'s represent scatter plot of " & sGroupName(iv) & vbCrLf
        Next iv
        s1 = s1 & vbCrLf
        s1 = s1 & "    * shows point occupied two or more numbers." & vbCrLf
        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1
    End Sub
    ''' <summary>
    ''' Least-squares fit of Y on X within one level, then a one-way F test with 1 and n - 2 degrees
    ''' of freedom. For x = 1, 2, 3 and y = 2, 4, 6: n = 3, sums 6 and 12, SumXY = 28, SumXX = 14,
    ''' so b1 = (84 - 72) / (42 - 36) = 2 and b0 = 0.
    ''' </summary>
    Private Sub verifyRegression(ByVal kG As Integer)
        Dim b0 As Double, b1 As Double
        Dim yH() As Double  'predicted Value of Y
        Dim F As Double
        Dim iObs, iDFmodel, iDFresidue, iDFtotal As Integer
        ' n comes from column 1 but serves both columns; isPairedSets guarantees equal counts per
        ' level.
        Dim n As Integer = jElement(kG, 1)
        Dim dSumX, dSumY, dSumXY, SSSSE, dSSSSR, dMSresidue, dMSmodel, p, SSSST, dSumXX As Double
        Dim s1 As String
        dSumX = 0
        dSumY = 0
        dSumXY = 0
        dSumXX = 0

        For iObs = 1 To n
            dSumX = dSumX + dData2(kG, kX, iObs)
            dSumY = dSumY + dData2(kG, kY, iObs)
            dSumXY = dSumXY + dData2(kG, kX, iObs) * dData2(kG, kY, iObs)
            dSumXX = dSumXX + (dData2(kG, kX, iObs)) ^ 2
        Next iObs
        b1 = CDbl((n * dSumXY - dSumX * dSumY) / (n * dSumXX - dSumX ^ 2))
        b0 = CDbl((dSumY - b1 * dSumX) / n)
        ReDim yH(n)
        For iObs = 1 To n
            yH(iObs) = CDbl(b0 + b1 * dData2(kG, kX, iObs))  'predicted Value of Y
        Next iObs
        SSSST = 0   'Sum of Square total
        SSSSE = 0   'Sum of Square explained by the model
        For iObs = 1 To n
            ' The total SS is taken around the level's Y mean and the model SS around the same
            ' mean; the residual SS is their difference.
            SSSST = CDbl(SSSST + (dData2(kG, kY, iObs) - dSpotMean(kG, kY)) ^ 2)
            SSSSE = CDbl(SSSSE + (yH(iObs) - dSpotMean(kG, kY)) ^ 2)
        Next iObs
        dSSSSR = CDbl(SSSST - SSSSE)
        iDFtotal = CInt(n - 1)  'Degree of Freedom for total
        iDFmodel = 1       'Degree of Freedom for model
        iDFresidue = CInt((n - 2))    'Degree of Freedom for residue
        dMSmodel = CDbl(SSSSE / iDFmodel)
        dMSresidue = CDbl(dSSSSR / iDFresidue)
        F = CDbl(dMSmodel / dMSresidue)
        p = findRightFromF(F, iDFmodel, iDFresidue)

        s1 = ""
        s1 = s1 & "Hypothesis Test on the Regression Model of " & sGroupName(kG) & ": " & vbCrLf & vbCrLf
        s1 = s1 & "    " & sGroup2Name(kY) & " = " & writeDD(b0) & " + " & writeDD(b1) & " * " & sGroup2Name(kX) & vbCrLf
        s1 = s1 & vbCrLf
        s1 = s1 & "    Source             SS    DF          MS         F     P(>F)" & vbCrLf
        s1 = s1 & "    -----------------------------------------------------------" & vbCrLf
        s1 = s1 & "    Model    " & writeDAR(12, SSSSE) & writeIntegerRight(6, iDFmodel) & writeDAR(12, dMSmodel) & writeDAR(10, F) & writeProbRight(10, p) & vbCrLf
        s1 = s1 & "    Residual " & writeDAR(12, dSSSSR) & writeIntegerRight(6, iDFresidue) & writeDAR(12, dMSresidue) & vbCrLf
        s1 = s1 & "    -----------------------------------------------------------" & vbCrLf
        s1 = s1 & "    Total    " & writeDAR(12, SSSST) & writeIntegerRight(6, iDFtotal) & vbCrLf
        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1
    End Sub

    ''' <summary>
    ''' Computes and prints the covariate's sums of squares. Only the first and last value of each
    ''' level are shown in the printed formulas. For levels X = {1, 3} and {5, 7}: MeanXt = 16 / 4 =
    ''' 4, level means 2 and 6, SSxG = 2*4 + 2*4 = 16, SSxE = 4, SSxT = 20 = 16 + 4.
    ''' </summary>
    Private Sub calcForCovariateX()
        Dim G1, G2 As Integer
        Dim s1 As String = ""
        s1 = s1 & "  Calculations for the Covariate X: " & sGroup2Name(kX) & vbCrLf & vbCrLf

        For G1 = 1 To Ja1Su
            s1 = s1 & "    nX" & CStr(G1) & " = " & CStr(jElement(G1, kX)) & vbCrLf
        Next G1
        s1 = s1 & vbCrLf

        For G1 = 1 To Ja1Su
            s1 = s1 & "    SumX" & CStr(G1) & " = " & CStr(dData2(G1, kX, 1)) & " + ... + " & CStr(dData2(G1, kX, jElement(G1, kX))) & " = " & CStr(dSpotSum(G1, kX)) & vbCrLf
        Next G1

        ' SumXt adds the precomputed per-level sums in dSpotSum, not the raw values.
        SumXt = 0
        For G1 = 1 To Ja1Su
            SumXt = SumXt + dSpotSum(G1, kX)
        Next G1

        s1 = s1 & "    SumXt = " & CStr(dSpotSum(1, kX)) & " + ... + " & CStr(dSpotSum(Ja1Su, kX)) & " = " & CStr(SumXt) & vbCrLf
        s1 = s1 & vbCrLf
        For G1 = 1 To Ja1Su
            s1 = s1 & "    MeanX" & CStr(G1) & " = " & CStr(dSpotSum(G1, kX)) & " / " & CStr(jElement(G1, kX)) & " = " & writeDD(dSpotMean(G1, kX)) & vbCrLf
        Next G1
        MeanXt = CDbl(SumXt / kNt)
        s1 = s1 & "    MeanXt = " & CStr(SumXt) & " / " & CStr(kNt) & " = " & writeDD(MeanXt) & vbCrLf
        s1 = s1 & vbCrLf

        For G1 = 1 To Ja1Su
            s1 = s1 & "    SumSqX" & CStr(G1) & " = " & CStr(dData2(G1, kX, 1)) & "^2 + ... + " & CStr(dData2(G1, kX, jElement(G1, kX))) & "^2 = "
            s1 = s1 & writeDD(dSpotSS(G1, kX)) & vbCrLf
        Next G1
        s1 = s1 & vbCrLf
        For G1 = 1 To Ja1Su
            s1 = s1 & "    SS_X" & CStr(G1) & " = (" & CStr(dData2(G1, kX, 1)) & " - " & writeDD(dSpotMean(G1, kX)) & ")^2 + ... + ("
            s1 = s1 & CStr(dData2(G1, kX, jElement(G1, kX))) & " - " & writeDD(dSpotMean(G1, kX)) & ")^2 = " & writeDD(dSpotSSD(G1, kX)) & vbCrLf
        Next G1
        s1 = s1 & vbCrLf

        SSxT = 0
        SSxG = 0
        SSxE = 0
        For G1 = 1 To Ja1Su
            SSxG = CDbl(SSxG + jElement(G1, kX) * (dSpotMean(G1, kX) - MeanXt) ^ 2)
            For G2 = 1 To jElement(G1, kX)
                SSxT = CDbl(SSxT + (dData2(G1, kX, G2) - MeanXt) ^ 2)      'Total Sum of Square
                SSxE = CDbl(SSxE + (dData2(G1, kX, G2) - dSpotMean(G1, kX)) ^ 2)  'Error Sum of Square
            Next G2
        Next G1
        s1 = s1 & "    SSxT = (" & CStr(dData2(1, kX, 1)) & " - " & writeDD(MeanXt) & ")^2 + ... + ("
        s1 = s1 & CStr(dData2(Ja1Su, kX, jElement(Ja1Su, kX))) & " - " & writeDD(MeanXt) & ")^2 = " & writeDD(SSxT) & vbCrLf

        s1 = s1 & "    SSxG = " & CStr(jElement(1, kX)) & " * (" & writeDD(dSpotMean(1, kX)) & " - " _
        & writeDD(MeanXt) & ")^2 + ... + " & CStr(jElement(Ja1Su, kX)) & " * (" & writeDD(dSpotMean(Ja1Su, kX)) & " - " _
        & writeDD(MeanXt) & ")^2 = " & writeDD(SSxG) & vbCrLf

        s1 = s1 & "    SSxE = (" & CStr(dData2(1, kX, 1)) & " - " & writeDD(dSpotMean(1, kX)) & ")^2 + ... + ("
        s1 = s1 & CStr(dData2(Ja1Su, kX, jElement(Ja1Su, kX))) & " - " & writeDD(dSpotMean(Ja1Su, kX)) & ")^2 = " & writeDD(SSxE) & vbCrLf

        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1
    End Sub
    ''' <summary>
    ''' Same computation as for the covariate, applied to column kY. MeanYt stays local, but SumYt
    ''' is kept for calcForCovarianceXY.
    ''' </summary>
    Private Sub calcForDependentVariableY()
        Dim MeanYt As Double
        Dim G1, G2 As Integer

        Dim s1 As String = ""
        s1 = s1 & "  Calculations for the Dependent Variable Y: " & sGroup2Name(kY) & vbCrLf & vbCrLf

        For G1 = 1 To Ja1Su
            s1 = s1 & "    nY" & CStr(G1) & " = " & CStr(jElement(G1, kY)) & vbCrLf
        Next G1
        s1 = s1 & vbCrLf
        For G1 = 1 To Ja1Su
            s1 = s1 & "    SumY" & CStr(G1) & " = " & CStr(dData2(G1, kY, 1)) & " + ... + " & CStr(dData2(G1, kY, jElement(G1, kY))) & " = " & CStr(dSpotSum(G1, kY)) & vbCrLf
        Next G1
        SumYt = 0
        For G1 = 1 To Ja1Su
            SumYt = SumYt + dSpotSum(G1, kY)
        Next G1
        s1 = s1 & "    SumYt = " & CStr(dSpotSum(1, kY)) & " + ... + " & CStr(dSpotSum(Ja1Su, kY)) & " = " & CStr(SumYt) & vbCrLf
        s1 = s1 & vbCrLf
        For G1 = 1 To Ja1Su
            s1 = s1 & "    MeanY" & CStr(G1) & " = " & CStr(dSpotSum(G1, kY)) & " / " & CStr(jElement(G1, kY)) & " = " & writeDD(dSpotMean(G1, kY)) & vbCrLf
        Next G1
        MeanYt = CDbl(SumYt / kNt)
        s1 = s1 & "    MeanYt = " & CStr(SumYt) & " / " & CStr(kNt) & " = " & writeDD(MeanYt) & vbCrLf
        s1 = s1 & vbCrLf

        For G1 = 1 To Ja1Su
            s1 = s1 & "    SumSqY" & CStr(G1) & " = " & CStr(dData2(G1, kY, 1)) & "^2 + ... + " & CStr(dData2(G1, kY, jElement(G1, kY))) & "^2 = "
            s1 = s1 & writeDD(dSpotSS(G1, kY)) & vbCrLf
        Next G1
        s1 = s1 & vbCrLf

        For G1 = 1 To Ja1Su
            s1 = s1 & "    SS_Y" & CStr(G1) & " = (" & CStr(dData2(G1, kY, 1)) & " - " & writeDD(dSpotMean(G1, kY)) & ")^2 + ... + ("
            s1 = s1 & CStr(dData2(G1, kY, jElement(G1, kY))) & " - " & writeDD(dSpotMean(G1, kY)) & ")^2 = " & writeDD(dSpotSSD(G1, kY)) & vbCrLf
        Next G1
        s1 = s1 & vbCrLf
        SSyT = 0
        SSyG = 0
        SSyE = 0
        For G1 = 1 To Ja1Su
            SSyG = CDbl(SSyG + jElement(G1, kY) * (dSpotMean(G1, kY) - MeanYt) ^ 2)     'Sum of Square between groups
            For G2 = 1 To jElement(G1, kY)
                SSyT = CDbl(SSyT + (dData2(G1, kY, G2) - MeanYt) ^ 2)
                SSyE = CDbl(SSyE + (dData2(G1, kY, G2) - dSpotMean(G1, kY)) ^ 2)
            Next G2
        Next G1

        s1 = s1 & "    SSyT = (" & CStr(dData2(1, kY, 1)) & " - " & writeDD(MeanYt) & ")^2 + ... + ("
        s1 = s1 & CStr(dData2(Ja1Su, kY, jElement(Ja1Su, kY))) & " - " & writeDD(MeanYt) & ")^2 = " & writeDD(SSyT) & vbCrLf

        s1 = s1 & "    SSyG = " & CStr(jElement(1, kY)) & " * (" & writeDD(dSpotMean(1, kY)) & " - " & writeDD(MeanYt) & ")^2 + ... + " _
        & CStr(jElement(Ja1Su, kY)) & " * (" & writeDD(dSpotMean(Ja1Su, kY)) & " - " & writeDD(MeanYt) & ")^2 = " & writeDD(SSyG) & vbCrLf

        s1 = s1 & "    SSyE = (" & CStr(dData2(1, kY, 1)) & " - " & writeDD(dSpotMean(1, kY)) & ")^2 + ... + ("
        s1 = s1 & CStr(dData2(Ja1Su, kY, jElement(Ja1Su, kY))) & " - " & writeDD(dSpotMean(Ja1Su, kY)) & ")^2 = " & writeDD(SSyE) & vbCrLf

        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1
    End Sub
    ''' <summary>
    ''' Pairs X and Y by position within each level. SCw per level is SumXY - SumX * SumY / n; for X
    ''' = {1, 3} and Y = {2, 6}: 20 - 4 * 8 / 2 = 4.
    ''' </summary>
    Private Sub calcForCovarianceXY()
        Dim G1, G2 As Integer

        Dim s1 As String = ""

        '=== Calculations for Covariance
        ReDim SumXY(Ja1Su)
        For G1 = 1 To Ja1Su
            SumXY(G1) = 0
        Next G1
        SumXYt = 0
        For G1 = 1 To Ja1Su
            For G2 = 1 To jElement(G1, kX)
                SumXY(G1) = SumXY(G1) + dData2(G1, kX, G2) * dData2(G1, kY, G2)
            Next G2
            SumXYt = SumXYt + SumXY(G1)
        Next G1

        s1 = s1 & "  Calculations for the Covariance X and Y" & vbCrLf & vbCrLf
        For G1 = 1 To Ja1Su
            G2 = jElement(G1, kX)
            s1 = s1 & "    SumXY" & CStr(G1) & " = "
            s1 = s1 & CStr(dData2(G1, kX, 1)) & " * " & CStr(dData2(G1, kY, 1)) & " + ... + "
            s1 = s1 & CStr(dData2(G1, kX, G2)) & " * " & CStr(dData2(G1, kY, G2)) & " = " & writeDD(SumXY(G1)) & vbCrLf
        Next G1
        s1 = s1 & "    SumXYt = " & writeDD(SumXY(1)) & " + ... + " & writeDD(SumXY(Ja1Su)) & " = " & writeDD(SumXYt) & vbCrLf

        '=== Calculations for the Sum of Cross-Product (SCw) and t (SCt)
        s1 = s1 & vbCrLf
        ReDim SCw(Ja1Su)
        SCwt = 0
        For G1 = 1 To Ja1Su
            SCw(G1) = CDbl(SumXY(G1) - dSpotSum(G1, kX) * dSpotSum(G1, kY) / jElement(G1, kX))
            SCwt = SCwt + SCw(G1)
            s1 = s1 & "    SCw" & CStr(G1) & " = " & CStr(SumXY(G1)) & " - " & CStr(dSpotSum(G1, kX)) & " * " & CStr(dSpotSum(G1, kY))
            s1 = s1 & " / " & CStr(jElement(G1, kX)) & " = " & writeDD(SCw(G1)) & vbCrLf
        Next G1
        s1 = s1 & "    SCwt = " & writeDD(SCw(1)) & " + ... + " & writeDD(SCw(Ja1Su)) & " = " & writeDD(SCwt) & vbCrLf

        ' The total cross-product uses the grand sums from the two earlier steps and kNt as N.
        SCt = CDbl(SumXYt - SumXt * SumYt / kNt)
        s1 = s1 & "    SCt = " & writeDD(SumXYt) & " - " & writeDD(SumXt) & " * " & writeDD(SumYt) & " / " & CStr(kNt) & " = " & writeDD(SCt) & vbCrLf

        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1
    End Sub
    ''' <summary>
    ''' Removes from the total Y sum of squares the share explained by the overall X–Y correlation.
    ''' SSyT*(1 - rt^2) equals SSyT - SCt^2 / SSxT, which is why both forms are printed. For SSyT =
    ''' 100, SCt = 30, SSxT = 20: rt^2 = 0.45 and the adjusted value is 55.
    ''' </summary>
    Private Sub adjustSSty()
        Dim s1 As String = ""

        s1 = s1 & "  Adjustment of SSty" & vbCrLf & vbCrLf

        ' If SSxT or SSyT is zero, the Double division gives a non-finite value instead of raising
        ' an error.
        rt = CDbl(SCt / Math.Sqrt(SSxT * SSyT))
        rtSq = rt ^ 2

        s1 = s1 & "    rt = " & writeDD(SCt) & " / sqrt(" & writeDD(SSxT) & " * " & writeDD(SSyT) & ") = " & writeDD(rt) & vbCrLf
        s1 = s1 & "    rt^2 = " & writeDD(rt) & "^2 = " & writeDD(rtSq) & vbCrLf & vbCrLf

        aSSyT = CDbl(SSyT - SSyT * rtSq)

        s1 = s1 & "    Adjusted SSyT = " & writeDD(SSyT) & " - " & writeDD(SSyT) & " * " & writeDD(rtSq) & " = " & writeDD(aSSyT) & "  or" & vbCrLf
        s1 = s1 & "    Adjusted SSyT = " & writeDD(SSyT) & " - " & writeDD(SCt) & "^2 / " & writeDD(SSxT) & " = " & writeDD(aSSyT) & vbCrLf
        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1
    End Sub
    ''' <summary>
    ''' Same adjustment as for the total, using the pooled within-level cross-product SCwt and the
    ''' within sums SSxE and SSyE.
    ''' </summary>
    Private Sub adjustSSwy()

        Dim s1 As String = ""

        s1 = s1 & "  Adjustment of SSyE" & vbCrLf & vbCrLf
        rw = CDbl(SCwt / Math.Sqrt(SSxE * SSyE))
        rwSq = rw ^ 2

        s1 = s1 & "    rw = " & writeDD(SCwt) & " / sqrt(" & writeDD(SSxE) & " * " & writeDD(SSyE) & ") = " & writeDD(rw) & vbCrLf
        s1 = s1 & "    rw^2 = " & writeDD(rw) & "^2 = " & writeDD(rwSq) & vbCrLf & vbCrLf

        aSSyE = CDbl(SSyE - SSyE * rwSq)

        s1 = s1 & "    Adjusted SSwy = " & writeDD(SSyE) & " - " & writeDD(SSyE) & " * " & writeDD(rwSq) & " = " & writeDD(aSSyE) & "  or" & vbCrLf
        s1 = s1 & "    Adjusted SSwy = " & writeDD(SSyE) & " - " & writeDD(SCwt) & "^2 / " & writeDD(SSxE) & " = " & writeDD(aSSyE) & vbCrLf
        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1
    End Sub
    ''' <summary>
    ''' The adjusted between-level SS is what is left of the adjusted total after the adjusted
    ''' within part, for example 55 - 40 = 15.
    ''' </summary>
    Private Sub adjustSSby()

        Dim s1 As String = ""

        s1 = s1 & "  Adjustment of SSby" & vbCrLf & vbCrLf
        aSSyG = CDbl(aSSyT - aSSyE)
        s1 = s1 & "    Adjusted SSby = " & writeDD(aSSyT) & " - " & writeDD(aSSyE) & " = " & writeDD(aSSyG) & vbCrLf
        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1
    End Sub
    ''' <summary>
    ''' Moves each level's Y mean along the pooled within slope bw to where it would be at the grand
    ''' X mean. With bw = 0.5, MeanY1 = 10, MeanX1 = 2 and MeanXt = 4, the adjusted mean is 10 - 0.5
    ''' * (-2) = 11.
    ''' </summary>
    Private Sub adjustMeansY()
        Dim G1 As Integer

        Dim s1 As String = ""

        s1 = s1 & "  Adjustment of the Means of Y" & vbCrLf & vbCrLf
        bw = CDbl(SCwt / SSxE)
        s1 = s1 & "    bw = " & writeDD(SCwt) & " / " & writeDD(SSxE) & " = " & writeDD(bw) & vbCrLf
        s1 = s1 & vbCrLf

        ReDim aMeanY(Ja1Su)
        For G1 = 1 To Ja1Su
            aMeanY(G1) = CDbl(dSpotMean(G1, kY) - bw * (dSpotMean(G1, kX) - MeanXt))
            s1 = s1 & "    adjusted MeanY" & CStr(G1) & " = " & writeDD(dSpotMean(G1, kY)) & " - " & writeDD(bw) & " * ("
            s1 = s1 & writeDD(dSpotMean(G1, kX)) & " - " & writeDD(MeanXt) & ") = " & writeDD(aMeanY(G1)) & vbCrLf
        Next G1

        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1

    End Sub
    ''' <summary>
    ''' The kY parameter shadows the field of the same name; OK_Button_Click passes the field
    ''' itself. SS_t first holds the grand sum, SS_E the total SS and SS_Y the within SS (total
    ''' minus between), while dMS_t and dMS_b are the between and within mean squares.
    ''' </summary>
    Private Sub doANOVAforEveryOther(ByVal kY As Integer)
        Dim G1, G2, G3 As Integer
        Dim kE As Integer      'Number of total element
        Dim kF1, kF2, kF3 As Integer
        Dim SS_E, SS_Y, SS_t, SS_b As Double
        Dim F, P As Double
        Dim dMS_t, dMS_b As Double
        Dim SpotMean As Double = 0
        Dim sRes As String

        '=== the total number the data for treatment kY
        G1 = Ja1Su
        ' kE counts the observations in column kY over all levels.
        kE = 0
        For G2 = 1 To Ja1Su
            kE = kE + jElement(G2, kY)  'Number of total elements
        Next G2

        sRes = ""
        '============================================================================
        '=== Degrees of Freedoms
        '============================================================================
        kF1 = CInt(G1 - 1)  'Degree of Freedom between treatments
        ' With 3 levels of 5 values: between df 2, total df 14, within df 12.
        kF2 = CInt(kE - 1)  'Degree of Freedom for total
        kF3 = CInt(kF2 - kF1)  'Degree of Freedom within treatments

        '============================================================================
        '=== Calculate the sum of square (ss)
        '============================================================================
        SS_t = CDbl(0)
        SS_b = 0
        SS_E = 0
        For G2 = 1 To Ja1Su
            SS_t = SS_t + dSpotSum(G2, kY)
        Next G2
        SpotMean = CDbl(SS_t / kE)

        For G2 = 1 To Ja1Su
            SS_b = SS_b + jElement(G2, kY) * (dSpotMean(G2, kY) - SpotMean) ^ 2
            For G3 = 1 To jElement(G2, kY)
                SS_E = SS_E + (dData2(G2, kY, G3) - SpotMean) ^ 2        'Total Sum of Square
            Next G3
        Next G2
        SS_Y = CDbl(SS_E - SS_b)             'Sum of Square within treatments
        dMS_t = CDbl(SS_b / kF1)
        dMS_b = CDbl(SS_Y / kF3)
        F = CDbl(dMS_t / dMS_b)
        P = findRightFromF(F, kF1, kF3)
        '============================================================================

        sRes = sRes & "ANOVA for " & sGroup2Name(kY) & vbCrLf
        sRes = sRes & "    - without covariate consideration" & vbCrLf
        sRes = sRes & vbCrLf
        sRes = sRes & "  Source     " & writeStringRight(16, "SS") & "    DF" & writeStringRight(16, "MS") & writeStringRight(10, "F")
        sRes = sRes & writeStringRight(10, "P(>F)") & vbCrLf
        sRes = sRes & "  -----------" & writeSymbol(16, "-") & "------" & writeSymbol(16, "-") & writeSymbol(10, "-") & writeSymbol(10, "-") & vbCrLf
        sRes = sRes & "  Between TR " & writeDAR(16, SS_b) & writeIntegerRight(6, kF1) & writeDAR(16, dMS_t) & writeDAR(10, F)
        ' Very small p-values print as "<.0001" rather than as a number.
        If P < 0.0001 Then
            sRes = sRes & writeStringRight(10, "<.0001") & vbCrLf
        Else
            sRes = sRes & writeDoubleRight(10, iDeciP, P) & vbCrLf
        End If

        sRes = sRes & "  Within  TR " & writeDAR(16, SS_Y) & writeIntegerRight(6, kF3) & writeDAR(16, dMS_b) & "   " & vbCrLf
        sRes = sRes & "  -----------" & writeSymbol(16, "-") & "------" & writeSymbol(16, "-") & writeSymbol(10, "-") & writeSymbol(10, "-") & vbCrLf
        sRes = sRes & "  Total      " & writeDAR(16, SS_E) & writeIntegerRight(6, kF2) & vbCrLf
        sRes = sRes & vbCrLf
        sRes = sRes & vbCrLf
        sDocu = sDocu & sRes

    End Sub
    ''' <summary>
    ''' Same scan as the Y half of findMinMax, written into the box-plot range fields.
    ''' </summary>
    Private Sub findMinMaxForY()
        Dim G1, G2 As Integer

        dYmin = dData2(1, kY, 1)
        dYmax = dData2(1, kY, 1)
        For G1 = 1 To Ja1Su
            For G2 = 1 To jElement(G1, kY)
                If dData2(G1, kY, G2) < dYmin Then dYmin = dData2(G1, kY, G2)
                If dData2(G1, kY, G2) > dYmax Then dYmax = dData2(G1, kY, G2)
            Next G2
        Next G1
    End Sub
    ''' <summary>
    ''' Prints the frame top, one three-line box per level on the shared dYmin..dYmax scale, then
    ''' the frame bottom with axis labels.
    ''' </summary>
    Private Sub drawBoxWhiskersEveryOther()
        Dim s1 As String = "", G1 As Integer

        If Ja1Su = 1 Then
            s1 = s1 & "BOX-AND-WHISKER PLOT for " & sGroup2Name(kY) & vbCrLf
        Else
            s1 = s1 & "BOX-AND-WHISKER PLOTS for " & sGroup2Name(kY) & vbCrLf
        End If
        s1 = s1 & vbCrLf
        s1 = s1 & "   +---+-----------+-----------+-----------+-----------+---+" & vbCrLf
        s1 = s1 & "   |                                                       |" & vbCrLf

        sDocu = sDocu & s1
        For G1 = 1 To Ja1Su
            makeOneBoxWithOutlier(G1, dYmin, dYmax)
        Next G1
        drawHorizontalLineLabel(dYmin, dYmax)
    End Sub
    ''' <summary>
    ''' Maps the level's five-number summary onto 49 character columns spanning totalMin..totalMax.
    ''' Column c covers [min + (c - 0.5)*d0, min + (c + 0.5)*d0), which amounts to rounding to the
    ''' nearest column. For 0..96, d0 = 2, so the value 7 lands in column 4.
    ''' </summary>
    Private Sub makeOneBoxWithOutlier(ByVal G1 As Integer, ByVal totalMin As Double, ByVal totalMax As Double)
        Dim G2 As Integer, G3 As Integer, G4 As Integer
        Dim iMedianPosition As Integer
        Dim iZ(48, 3) As String
        Dim iSector(5) As Integer, dIQR As Double
        Dim d0 As Double, d1 As Double, d2 As Double, d3 As Double
        Dim sOutLiers As String = ""
        Dim kMax As Integer = jElement(G1, kY)

        ReDim iZ(48, 3)
        ReDim iSector(5)
        Dim s1 As String = ""

        '48 columns
        '=== Determining the location of five numbers: min, Q1, Med, Q3, and Max
        dIQR = CDbl(dSpotQuartile(G1, kY, 3) - dSpotQuartile(G1, kY, 1))
        ' All levels having a single common value would make d0 zero; 1 is used instead, so the
        ' later divisions stay finite.
        d0 = CDbl((totalMax - totalMin) / 48)
        If d0 = 0 Then d0 = 1

        d3 = CDbl(totalMin)
        For G3 = 0 To 48
            d1 = CDbl(d3 + (G3 - 0.5) * d0)
            d2 = CDbl(d3 + (G3 + 0.5) * d0)
            If dSpotQuartile(G1, kY, 0) >= d1 And dSpotQuartile(G1, kY, 0) < d2 Then iSector(1) = G3 'minimum Point
            If dSpotQuartile(G1, kY, 1) >= d1 And dSpotQuartile(G1, kY, 1) < d2 Then iSector(2) = G3 '25% Quartile
            If dSpotQuartile(G1, kY, 2) >= d1 And dSpotQuartile(G1, kY, 2) < d2 Then iSector(3) = G3 '50% Median
            If dSpotQuartile(G1, kY, 3) >= d1 And dSpotQuartile(G1, kY, 3) < d2 Then iSector(4) = G3 '75% Quartile
            If dSpotQuartile(G1, kY, 4) >= d1 And dSpotQuartile(G1, kY, 4) < d2 Then iSector(5) = G3 'maximum point
            ' iMedianPosition holds the column of the level mean (dSpotMean), which is marked "*"
            ' on the middle line.
            If dSpotMean(G1, kY) >= d1 And dSpotMean(G1, kY) < d2 Then
                iMedianPosition = G3
            End If
        Next G3


        '=== Placing marks on the line
        For G2 = 0 To 48
            For G3 = 1 To 3
                iZ(G2, G3) = " "
            Next G3
        Next G2

        '=== Place the horizontal center lines on the boxes
        For G2 = iSector(2) To iSector(4)
            ' Rows 1 and 3 draw the top and bottom edges of the box from Q1 to Q3.
            iZ(G2, 1) = "-"
            iZ(G2, 3) = "-"
        Next G2

        '=== Place outliers by the sign O
        sOutLiers = sOutLiers & "  " & sGroupName(G1) & " Outliers: "
        ' Walks dData2Sort from index 1, marking values below Q1 - 1.5*IQR with "o" and listing
        ' them. At the first value that is not below, it sets the lower whisker end to that
        ' value's column and stops. With Q1 = 10 and Q3 = 20 the fences are -5 and 35.
        For G4 = 1 To kMax
            ' CInt rounds to the nearest column, and the clamp keeps the result in 0..48.
            G2 = CInt((dData2Sort(G1, kY, G4) - d3) / d0)
            If G2 < 0 Then G2 = 0
            If G2 > 48 Then G2 = 48
            If dData2Sort(G1, kY, G4) < dSpotQuartile(G1, kY, 1) - 1.5 * dIQR Then
                iZ(G2, 2) = "o"
                sOutLiers = sOutLiers & CStr(dData2Sort(G1, kY, G4)) & " "
            Else
                iSector(1) = G2
                Exit For
            End If
        Next

        ' This loop visits every value. Values above the upper fence become "o"; every other value
        ' resets iSector(5), so the last one visited sets the upper whisker end.
        For G4 = 1 To kMax
            G2 = CInt((dData2Sort(G1, kY, G4) - d3) / d0)
            If G2 < 0 Then G2 = 0
            If G2 > 48 Then G2 = 48
            If dData2Sort(G1, kY, G4) > dSpotQuartile(G1, kY, 3) + 1.5 * dIQR Then
                iZ(G2, 2) = "o"
                sOutLiers = sOutLiers & CStr(dData2Sort(G1, kY, G4)) & " "
            Else
                iSector(5) = G2
            End If
        Next
        sOutLiers = sOutLiers & vbCrLf

        '=== Place the horizontal line on the box
        For G2 = iSector(1) To iSector(2)
            ' Whisker dashes on the middle row run from the low end to Q1 and from Q3 to the high
            ' end.
            iZ(G2, 2) = "-"
        Next G2
        For G2 = iSector(4) To iSector(5)
            iZ(G2, 2) = "-"
        Next G2

        '=== Place the end of whiskers by the sign +
        For G2 = 2 To 4
            ' "+" goes on all three rows at the Q1, median and Q3 columns. The following writes
            ' overwrite this on the middle row with "|", and then the mean's column with "*", so
            ' later marks win.
            For G3 = 1 To 3
                iZ(iSector(G2), G3) = "+"
            Next G3
        Next G2

        '=== Place the vertical bars connecting minimum and 25% Q and Max and 75% Q
        For G2 = 1 To 5
            iZ(iSector(G2), 2) = "|"
        Next G2
        iZ(iMedianPosition, 2) = "*"

        '=== Write the three lines of the box
        For G3 = 1 To 3
            ' Each row is a 7-character left border, the 49 plot columns, then a right border;
            ' only the middle row carries the level name.
            s1 = s1 & "   |   "
            For G2 = 0 To 48
                s1 = s1 & iZ(G2, G3)
            Next G2
            s1 = s1 & "   |"
            If G3 = 2 Then
                s1 = s1 & " " & sGroupName(G1) & vbCrLf
            Else
                s1 = s1 & vbCrLf
            End If
        Next G3
        sDocu = sDocu & s1
    End Sub

    ''' <summary>
    ''' Prints five evenly spaced axis labels from min to max, for example 0, 24, 48, 72, 96 for a
    ''' 0..96 range. Each label takes 12 characters (an 8-wide field plus four spaces), matching the
    ''' frame ticks, which fall every 12 plot columns.
    ''' </summary>
    Private Sub drawHorizontalLineLabel(ByVal dMinT As Double, ByVal dMaxT As Double)
        Dim s1 As String = ""
        Dim d0 As Double
        Dim dData(4) As Double
        Dim G1 As Integer

        d0 = dMaxT - dMinT
        d0 = CDbl(d0 / 4)
        s1 = s1 & "   |                                                       |" & vbCrLf
        s1 = s1 & "   +---+-----------+-----------+-----------+-----------+---+" & vbCrLf

        '=== Display Numbers below the Horizontal Line  
        dData(0) = dMinT
        dData(1) = CDbl(dMinT + d0)
        dData(2) = CDbl(dMinT + 2 * d0)
        dData(3) = CDbl(dMinT + 3 * d0)
        dData(4) = dMaxT
        For G1 = 0 To 4
            s1 = s1 & writeDAR(8, dData(G1)) & "    "
        Next G1
        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1
    End Sub
    ''' <summary>
    ''' States the two hypotheses that sayComments later resolves: Ho1 for the covariate and Ho2 for
    ''' the adjusted level difference.
    ''' </summary>
    Private Sub sayTitle()
        Dim sOut As String = ""

        sOut = sOut & "ANALYSIS OF COVARIANCE (ANCOVA)" & vbCrLf
        sOut = sOut & "    - adjusting for the covariate" & vbCrLf
        sOut = sOut & vbCrLf
        sOut = sOut & "    Ho1: Covariate (" & sGroup2Name(kX) & ") is not significant in predicting "
        sOut = sOut & "the dependent variable (" & sGroup2Name(kY) & ")" & vbCrLf
        sOut = sOut & "    Ha1: Covariate (" & sGroup2Name(kX) & ") is significant in predicting "
        sOut = sOut & "the dependent variable (" & sGroup2Name(kY) & ")" & vbCrLf
        sOut = sOut & vbCrLf
        sOut = sOut & "    Ho2: There is not a significant difference on " & sGroup2Name(kY) & " after controlling for " & sGroup2Name(kX) & "." & vbCrLf
        sOut = sOut & "    Ha2: There is a significant difference on " & sGroup2Name(kY) & " after controlling for " & sGroup2Name(kX) & "." & vbCrLf
        sOut = sOut & vbCrLf
        sOut = sOut & vbCrLf
        sDocu = sDocu & sOut
    End Sub
    ''' <summary>
    ''' Tests the adjusted between-level effect. The within df loses one more than usual for the
    ''' fitted slope: 3 levels and 15 pairs give df 2 and 11. With aSSyG = 15 and aSSyE = 40, F =
    ''' 7.5 / 3.636, about 2.06. Stores the p-value in dProb and prints the critical F for
    ''' dSigLevel.
    ''' </summary>
    Private Sub findFfromAdjustedSS()
        Dim sOut As String = "", dDF1 As Integer, dDF2 As Integer
        Dim F As Double

        F = 0
        dDF1 = CInt(Ja1Su - 1)
        dDF2 = CInt(kNt - Ja1Su - 1)
        F = CDbl(aSSyG / dDF1 / (aSSyE / dDF2))

        sOut = sOut & "    DFby = " & CStr(Ja1Su) & " - 1 = " & CStr(dDF1) & vbCrLf
        sOut = sOut & "    adjusted DFwy = " & CStr(kNt) & " - " & CStr(Ja1Su) & " - 1 = " & CStr(dDF2) & vbCrLf
        sOut = sOut & vbCrLf
        sOut = sOut & "    F = (" & writeDD(aSSyG) & " / " & CStr(dDF1) & ") / " _
            & "(" & writeDD(aSSyE) & " / " & CStr(dDF2) & ") = " & writeDD(F) & vbCrLf
        dProb = findRightFromF(F, dDF1, dDF2)
        sOut = sOut & "    P (>F) = " & writeDD(dProb) & vbCrLf
        sOut = sOut & vbCrLf
        Dim Fcri As Double = findFfromRight(dSigLevel, dDF1, dDF2)
        sOut = sOut & "    Critical value: F(" & wSS(sSigLevel) & ", " & CStr(dDF1) & ", " & CStr(dDF2) & ") = " & writeDD(Fcri) & vbCrLf
        sOut = sOut & vbCrLf
        sOut = sOut & vbCrLf
        sDocu = sDocu & sOut
    End Sub

    ''' <summary>
    ''' Builds the final table. The covariate SS is SSyT - aSSyE - SSyG, tested with 1 and dDF2
    ''' degrees of freedom, and its p-value is stored in dPcov. For SSyT = 100, aSSyE = 40 and SSyG
    ''' = 30 it is 30. Total(Y) shows aSSyT with kNt - 2 df; Total adds the three component SS. The
    ''' "*" and "**" marks tie rows to Ho1 and Ho2.
    ''' </summary>
    Private Sub showResTable()

        Dim msg1 As String = ""
        Dim dDF1, dDF2, dDFtotal As Integer
        Dim dMSG, dMSeY, dFG As Double
        Dim SScov As Double, dFcov As Double

        dDF1 = CInt(Ja1Su - 1)
        dDF2 = CInt(kNt - Ja1Su - 1)
        dDFtotal = kNt - 1
        dMSG = CDbl(aSSyG / dDF1)
        dMSeY = CDbl(aSSyE / dDF2)

        dFG = CDbl(dMSG / dMSeY)

        SScov = CDbl(SSyT - aSSyE - SSyG)   'adjusted SSc value 

        ' With 1 degree of freedom the covariate's mean square equals its SS, which is also why
        ' SScov fills the MS column.
        dFcov = CDbl(SScov / dMSeY / 1)

        dPcov = findRightFromF(dFcov, 1, dDF2)
        Dim SStotal As Double
        SStotal = CDbl(SScov + aSSyG + aSSyE)

        msg1 = msg1 & "    Source            Adj SS    DF          MS           F     P(>F)" & vbCrLf
        msg1 = msg1 & "    ----------------------------------------------------------------" & vbCrLf
        '=== Covariates
        msg1 = msg1 & "    Covariate(X)" & writeDAR(12, SScov) & writeIntegerRight(6, 1) & writeDAR(12, SScov) & writeDAR(12, dFcov) & writeProbRight(10, dPcov) & " * " & vbCrLf
        '=== Between Groups of Dependent Variable
        msg1 = msg1 & "    Between(Y)  " & writeDAR(12, aSSyG) & writeIntegerRight(6, dDF1) & writeDAR(12, dMSG) & writeDAR(12, dFG) & writeProbRight(10, dProb) & " ** " & vbCrLf
        '=== Error Variable
        msg1 = msg1 & "    Within(Y)   " & writeDAR(12, aSSyE) & writeIntegerRight(6, dDF2) & writeDAR(12, dMSeY) & vbCrLf

        msg1 = msg1 & "    ----------------------------------------------------------------" & vbCrLf
        msg1 = msg1 & "    Total(Y)    " & writeDAR(12, aSSyT) & writeIntegerRight(6, CInt(dDFtotal - 1)) & vbCrLf
        msg1 = msg1 & "    Total       " & writeDAR(12, SStotal) & writeIntegerRight(6, dDFtotal) & vbCrLf
        msg1 = msg1 & vbCrLf
        msg1 = msg1 & "    X: " & sGroup2Name(kX) & vbCrLf
        msg1 = msg1 & "    Y: " & sGroup2Name(kY) & vbCrLf
        msg1 = msg1 & vbCrLf
        msg1 = msg1 & vbCrLf

        sDocu = sDocu & msg1

    End Sub

    ''' <summary>
    ''' Rejects each null hypothesis only when its p-value is strictly below dSigLevel. A p-value of
    ''' exactly 0.05 at the 5% level fails to reject.
    ''' </summary>
    Private Sub sayComments()
        Dim msg1 As String = ""

        If dPcov < dSigLevel Then
            msg1 = msg1 & "    * Reject the Ho1 at the " & CStr(sSigLevel) & " significance level." & vbCrLf
            msg1 = msg1 & "      Covariate (" & sGroup2Name(kX) & ") is significant in predicting "
            msg1 = msg1 & "the dependent variable (" & sGroup2Name(kY) & ")" & vbCrLf
        Else
            msg1 = msg1 & "    * Fail to reject the Ho1 at the " & CStr(sSigLevel) & " significance level." & vbCrLf
            msg1 = msg1 & "      Covariate (" & sGroup2Name(kX) & ") is not significant in predicting "
            msg1 = msg1 & "the dependent variable (" & sGroup2Name(kY) & ")" & vbCrLf
        End If
        msg1 = msg1 & vbCrLf

        If dProb < dSigLevel Then
            msg1 = msg1 & "   ** Reject the Ho2 at the " & CStr(sSigLevel) & " significance level." & vbCrLf
            msg1 = msg1 & "      There is a significant difference on " & sGroup2Name(kY) & " after controlling for " & sGroup2Name(kX) & "." & vbCrLf
        Else
            msg1 = msg1 & "   ** Fail to reject the Ho2 at the " & CStr(sSigLevel) & " significance level." & vbCrLf
            msg1 = msg1 & "      There is not a significant difference on " & sGroup2Name(kY) & " after controlling for " & sGroup2Name(kX) & "." & vbCrLf
        End If
        msg1 = msg1 & vbCrLf
        msg1 = msg1 & vbCrLf
        sDocu = sDocu & msg1
    End Sub

End Class
