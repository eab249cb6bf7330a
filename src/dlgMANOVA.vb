''' <summary>
''' Runs a one-way multivariate analysis of variance on the shared table dData2 and appends a
''' plain-text report to sDocu. In dData2 the first index picks an independent-variable group, the
''' second a dependent variable and the third an observation. OK_Button_Click drives a fixed
''' sequence: counts and means, an optional ANOVA per variable, text plots of the means, the T, H
''' and E cross-product matrices, and then the Wilks, Pillai, Hotelling-Lawley and Roy tests, whose
''' results are kept in class fields for a closing summary table. Most steps read arrays or fields
''' that earlier steps filled, so the call order matters. In graphic mode it also draws a scatter
''' matrix and two mean-profile charts stacked down one bitmap shown on frmGraph, with the
''' jStart/jEnd fields passing each chart's position to the next.
''' </summary>
Public Class dlgMANOVA
    ''' <summary>
    ''' Significance level read from the combo box. sAlpha is the Single printed in the decision
    ''' sentences, and dAlpha is the same value as a Double that every p-value comparison uses.
    ''' </summary>
    Dim sAlpha As Single
    Dim dAlpha As Double
    ''' <summary>
    ''' Set only by chkEachANOVA_CheckedChanged. When it is False, the per-variable ANOVA section is
    ''' left out of the report.
    ''' </summary>
    Dim bEachAnova As Boolean

    ''' <summary>
    ''' Running sums with 1-based indexes: dRowSum per group (row), dColSum per dependent variable
    ''' (column) and dSpotSum per cell. ReDim allocates element 0, but no loop reads it.
    ''' </summary>
    Dim dRowSum() As Double
    Dim dColSum() As Double
    Dim dSpotSum(,) As Double
    Dim dTotalSum As Double

    ''' <summary>
    ''' Means made from the sums above divided by the matching counts below. A mean is set to 0 when
    ''' its count is zero, so an empty cell never divides by zero.
    ''' </summary>
    Dim dRowMean() As Double
    Dim dColMean() As Double
    Dim dSpotMean(,) As Double
    Dim dTotalMean As Double

    ''' <summary>
    ''' Counts of nonzero values, built in showDataTable3D2. iSpotElement(i, j) also bounds the
    ''' observation loops in the ANOVA and cross-product code, so those loops read only the leading
    ''' positions of each cell.
    ''' </summary>
    Dim iSpotElement(,) As Integer
    Dim iRowElement() As Integer
    Dim iColElement() As Integer
    ''' <summary>
    ''' Largest cell count in each row. It sets how many observation lines the data table prints for
    ''' that group.
    ''' </summary>
    Dim iMaxElementNumberInRow() As Object

    ''' <summary>
    ''' Total (T), hypothesis (H) and residual (E) sums of squares and cross products, each iCol by
    ''' iCol with 1-based indexes. Each find method must run before its show method and before the
    ''' four tests, which read these matrices.
    ''' </summary>
    Dim dTotCP(,) As Double
    Dim dHypCP(,) As Double
    Dim dResCP(,) As Double

    ''' <summary>
    ''' Column width for printing matrices. It is set in showTotalCrossProduct and reused by the H,
    ''' E, check and inverse printouts, so showTotalCrossProduct has to run before any of them.
    ''' </summary>
    Dim nLen As Integer

    ''' <summary>
    ''' Results kept for showMANOVAresult: the statistic, its two degrees of freedom, F, critical F
    ''' and p-value. The suffix w is Wilks, p is Pillai, h is Hotelling-Lawley and r is Roy.
    ''' </summary>
    Dim dValw, DF1w, DF2w, Fw, FwCrit, Pw As Double
    Dim dValh, DF1h, DF2h, Fh, FhCrit, Ph As Double
    Dim dValp, DF1p, DF2p, Fp, FpCrit, Pp As Double
    Dim dValr, DF1r, DF2r, Fr, FrCrit, Pr As Double

    ''' <summary>
    ''' bGraphicMode follows the graphic checkbox. iHeight and iWidth hold the chart size in pixels
    ''' after readGraphSize has clamped them.
    ''' </summary>
    Dim bGraphicMode As Boolean
    Dim iHeight, iWidth As Integer
    ''' <summary>
    ''' Vertical pixel positions where each of the three charts starts and ends. Each chart begins
    ''' 40 pixels below the end of the one before, so the graph methods must run in order.
    ''' </summary>
    Dim jStart1, jEnd1 As Integer
    Dim jStart2, jEnd2 As Integer
    Dim jStart3, jEnd3 As Integer
    ''' <summary>
    ''' Group colours used by all three charts: group 1 is blue, 2 red, 3 green, 4 magenta, and any
    ''' later group black.
    ''' </summary>
    Dim kBlack As New System.Drawing.Pen(Color.Black, 1)
    Dim kBlue As New System.Drawing.Pen(Color.Blue, 1)
    Dim kGray As New System.Drawing.Pen(Color.Gray, 1)
    Dim kRed As New System.Drawing.Pen(Color.Red, 1)
    Dim kPink As New System.Drawing.Pen(Color.Pink, 1)
    Dim kGreen As New System.Drawing.Pen(Color.Green, 1)
    Dim kMagenta As New System.Drawing.Pen(Color.Magenta, 1)

    Dim dFont As New System.Drawing.Font("Courier New", 10)
    Dim dBlack As New System.Drawing.SolidBrush(Color.Black)
    Dim dBlue As New System.Drawing.SolidBrush(Color.Blue)
    Dim dRed As New System.Drawing.SolidBrush(Color.Red)
    Dim dPink As New System.Drawing.SolidBrush(Color.Pink)
    Dim dGreen As New System.Drawing.SolidBrush(Color.Green)

    ''' <summary>
    ''' Shared by every DrawString call. The graph methods switch it to vertical text and back, so
    ''' the flags left set here affect all later text.
    ''' </summary>
    Dim dFormat As New System.Drawing.StringFormat()

    ''' <summary>
    ''' activateOtherForms runs here as well as in both button handlers, so it also runs when the
    ''' dialog is closed by other means.
    ''' </summary>
    Private Sub dlgMANOVA_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        activateOtherForms()
    End Sub

    ''' <summary>
    ''' Clearing sDocu discards whatever report text had built up in it before the dialog closes.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        sDocu = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' Centres the dialog, offers three significance levels with 5% preselected, and starts with
    ''' graphics off and the size boxes disabled at 240 by 360.
    ''' </summary>
    Private Sub dlgMANOVA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me
            ' Uses only frmMain's height and width, not its position, so the offset is measured
            ' from the screen origin. The halves are Doubles and round when assigned.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

        CheckBoxGraphic.Checked = False
        bGraphicMode = False
        ' Integer defaults are turned into text by assignment. readGraphSize parses them back and
        ' clamps them.
        TextBoxHeight.Text = 240
        TextBoxHeight.Enabled = False
        TextBoxWidth.Text = 360
        TextBoxWidth.Enabled = False

    End Sub

    ''' <summary>
    ''' Fixed pipeline in which each call depends on fields set by earlier ones. It runs
    ''' significance level, sizes, means, report sections, matrices, tests, summary, optional
    ''' charts, and then hands the text on.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()

        ' Must come first, because every test and sayComments compares p-values with dAlpha.
        readSigLevel()

        ' setInitialValues finds iHigh, which bounds the observation loop in showDataTable3D2.
        ' declareArraySize then resets every accumulator to zero, so pressing OK again starts from
        ' clean sums.
        setInitialValues()
        declareArraySize()
        showDataTable3D2()
        showMeans()
        If bEachAnova = True Then showANOVAforEachColumn()
        showGroupMeanVectors()
        showGroupMeanMinusTotalMean()
        showGroupMeanMinusTotalMeanVectors()
        ' The find and show steps alternate. showTotalCrossProduct also sets nLen, which the later
        ' matrix printouts use as their column width.
        findTotalCrossProduct()
        showTotalCrossProduct()
        findHypothesisCrossProduct()
        showHypothesisCrossProduct()
        findResidualCrossProduct()
        showResidualCrossProduct()
        checkTHE()
        sayHypothesis()
        ' Each test stores its results in class fields, which is why showMANOVAresult can only run
        ' after all four tests.
        doWilksLambdaTest()
        doPillaiBarlettTractTest()
        doHotellingLawleyTraceTest()
        doRoysLargestRootTest()

        showMANOVAresult()

        ' readGraphSize must run before graphReady and the plots. The scatter plot sets jEnd1,
        ' which places the mean chart, and the mean chart sets jEnd2, which places the deviation
        ' chart.
        If bGraphicMode = True Then
            readGraphSize()
            graphReady()
            frmGraph.Show()
            graphScatterPlots()
            graphGroupMeanVectors()
            graphGroupMeanMinusTotalVectors()
        End If

        ' Runs after every section has been appended to sDocu.
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()

    End Sub

    ''' <summary>
    ''' Converts the combo text such as "5%" through changePercent2Decimal, with 0.05F passed as its
    ''' second argument.
    ''' </summary>
    Private Sub readSigLevel()
        sAlpha = changePercent2Decimal(cboSigLevel.Text, 0.05F)
        dAlpha = sAlpha
    End Sub

    ''' <summary>
    ''' Takes the group and variable counts from shared values and scans the cell counts for their
    ''' maximum, iHigh. For example, counts 3, 5 and 4 give iHigh = 5.
    ''' </summary>
    Private Sub setInitialValues()

        iRow = Ja1Su
        iCol = Ja2Su
        iRowCol = jElement
        iHigh = 0

        For i = 1 To iRow
            For j = 1 To iCol
                If iRowCol(i, j) > iHigh Then iHigh = iRowCol(i, j)
            Next
        Next

    End Sub

    ''' <summary>
    ''' ReDim with upper bound n makes indexes 0 to n, and the code uses 1 to n. ReDim without
    ''' Preserve fills the arrays with zeros, which the accumulating loops in showDataTable3D2 need.
    ''' </summary>
    Private Sub declareArraySize()

        iRow = Ja1Su
        iCol = Ja2Su

        ReDim dRowSum(iRow)
        ReDim dColSum(iCol)
        ReDim dSpotSum(iRow, iCol)
        ReDim dRowMean(iRow)
        ReDim dColMean(iCol)
        ReDim dSpotMean(iRow, iCol)

        ReDim iRowElement(iRow)
        ReDim iColElement(iCol)
        ReDim iMaxElementNumberInRow(iRow)
        ReDim iSpotElement(iRow, iCol)

        ReDim dTotCP(iCol, iCol)
        ReDim dHypCP(iCol, iCol)
        ReDim dResCP(iCol, iCol)

    End Sub

    ''' <summary>
    ''' Builds every count, sum and mean, then prints the raw data grouped by row with each group's
    ''' cell means and the column means at the bottom.
    ''' </summary>
    Private Sub showDataTable3D2()
        Dim i, j, k As Integer
        Dim sTemp As String = ""

        For i = 1 To iRow
            For j = 1 To iCol
                For k = 1 To iHigh
                    ' A zero is neither summed nor counted, so a recorded 0 looks the same as an
                    ' empty position. For example, a cell holding 4, 0 and 6 gets sum 10, count 2
                    ' and mean 5.
                    If dData2(i, j, k) <> 0 Then
                        dRowSum(i) = dRowSum(i) + dData2(i, j, k)
                        iRowElement(i) = iRowElement(i) + 1
                        dColSum(j) = dColSum(j) + dData2(i, j, k)
                        iColElement(j) = iColElement(j) + 1
                        dSpotSum(i, j) = dSpotSum(i, j) + dData2(i, j, k)
                        iSpotElement(i, j) = iSpotElement(i, j) + 1
                        dTotalSum = dTotalSum + dData2(i, j, k)
                    End If
                Next
            Next
        Next

        For i = 1 To iRow
            For j = 1 To iCol
                ' An empty cell gets mean 0 instead of dividing by a zero count.
                If iSpotElement(i, j) > 0 Then
                    dSpotMean(i, j) = dSpotSum(i, j) / iSpotElement(i, j)
                Else
                    dSpotMean(i, j) = 0
                End If
            Next
        Next

        For i = 1 To iRow
            If iRowElement(i) > 0 Then
                dRowMean(i) = dRowSum(i) / iRowElement(i)
            Else
                dRowMean(i) = 0
            End If
        Next

        For j = 1 To iCol
            If iColElement(j) > 0 Then
                dColMean(j) = dColSum(j) / iColElement(j)
            Else
                dColMean(j) = 0
            End If
        Next

        ' The divisor is the shared iTotalElement, not a count made in this method.
        If iTotalElement > 0 Then
            dTotalMean = dTotalSum / iTotalElement
        Else
            dTotalMean = 0
        End If

        ' Starts from the column 1 count and raises it to the largest in the row. For example,
        ' counts 2, 4 and 3 give 4 lines for that group.
        For i = 1 To iRow
            iMaxElementNumberInRow(i) = iSpotElement(i, 1)
            For j = 1 To iCol
                If iSpotElement(i, j) > iMaxElementNumberInRow(i) Then iMaxElementNumberInRow(i) = iSpotElement(i, j)
            Next
        Next

        sTemp = sTemp & "DATA TABLE (with means)" & vbNewLine & vbNewLine

        ' The header has an 8-character label column, then one iTotLength-wide column per
        ' variable: "DV" is right-aligned in iTotLength-2 characters, followed by a 2-digit
        ' number.
        sTemp = sTemp & "        "
        For j = 1 To iCol
            sTemp = sTemp & writeStringRight(iTotLength - 2, " DV") & writeIntegerRight(2, j)
        Next
        sTemp = sTemp & vbNewLine

        sTemp = sTemp & "        "
        For j = 1 To iCol
            sTemp = sTemp & writeSymbol(iTotLength, "-")
        Next
        sTemp = sTemp & vbNewLine

        For i = 1 To iRow
            sTemp = sTemp & "   IV" & writeIntegerRight(2, i) & " "

            ' Prints one line per observation index k. A cell that is zero at k gets blanks so the
            ' columns stay aligned.
            For k = 1 To iMaxElementNumberInRow(i)
                If k > 1 Then sTemp = sTemp & "        "
                For j = 1 To iCol
                    If dData2(i, j, k) <> 0 Then
                        sTemp = sTemp & writeDAR(iTotLength, dData2(i, j, k))
                    Else
                        sTemp = sTemp & writeSymbol(iTotLength, " ")
                    End If
                Next
                sTemp = sTemp & vbNewLine
            Next

            ' Under each group's observations it prints a short rule, the cell means and then a
            ' full rule.
            sTemp = sTemp & "        "
            For j = 1 To iCol
                sTemp = sTemp & "  " & writeSymbol(iTotLength - 2, "-")
            Next
            sTemp = sTemp & vbNewLine

            sTemp = sTemp & "        "
            For j = 1 To iCol
                sTemp = sTemp & writeDAR(iTotLength, dSpotMean(i, j))
            Next
            sTemp = sTemp & vbNewLine

            sTemp = sTemp & "        "
            For j = 1 To iCol
                sTemp = sTemp & writeSymbol(iTotLength, "-")
            Next
            sTemp = sTemp & vbNewLine

        Next

        ' The Total row shows each variable's mean across all groups.
        sTemp = sTemp & "  Total "
        For j = 1 To iCol
            sTemp = sTemp & writeDAR(iTotLength, dColMean(j))
        Next
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' Prints the cell-mean table with the same layout as the data table, followed by keys naming
    ''' each IV and DV.
    ''' </summary>
    Private Sub showMeans()
        Dim sTemp As String = ""

        sTemp = sTemp & "GROUP MEANS AND TOTAL MEANS" & vbNewLine & vbNewLine

        sTemp = sTemp & "        "
        For j = 1 To iCol
            sTemp = sTemp & writeStringRight(iTotLength - 2, " DV") & writeIntegerRight(2, j)
        Next
        sTemp = sTemp & vbNewLine

        sTemp = sTemp & "        "
        For j = 1 To iCol
            sTemp = sTemp & writeSymbol(iTotLength, "-")
        Next
        sTemp = sTemp & vbNewLine

        For i = 1 To iRow
            sTemp = sTemp & "   IV" & writeIntegerRight(2, i) & " "
            For j = 1 To iCol
                sTemp = sTemp & writeDAR(iTotLength, dSpotMean(i, j))
            Next
            sTemp = sTemp & vbNewLine
        Next

        sTemp = sTemp & "        "
        For j = 1 To iCol
            sTemp = sTemp & writeSymbol(iTotLength, "-")
        Next
        sTemp = sTemp & vbNewLine

        sTemp = sTemp & "  Total "
        For j = 1 To iCol
            sTemp = sTemp & writeDAR(iTotLength, dColMean(j))
        Next
        sTemp = sTemp & vbNewLine

        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        '---------------------------------------------
        sTemp = sTemp & "    IV: Independent Variable" & vbNewLine
        For i = 1 To iRow
            sTemp = sTemp & "      IV " & i & ": " & sGroupName(i) & vbNewLine
        Next

        sTemp = sTemp & vbNewLine
        sTemp = sTemp & "    DV: Dependent Variable" & vbNewLine
        For j = 1 To iCol
            sTemp = sTemp & "      DV " & j & ": " & sGroup2Name(j) & vbNewLine
        Next

        sTemp = sTemp & vbNewLine
        sTemp = sTemp & "    Total: Total mean" & vbNewLine
        '---------------------------------------------

        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' One-way ANOVA for each dependent variable on its own. The model SS weights each cell mean's
    ''' deviation from the column mean by the cell count, and the error SS sums squared deviations
    ''' inside each cell.
    ''' </summary>
    Private Sub showANOVAforEachColumn()
        Dim fDivide, fMS, eMS, fF, fP, eE, eTotal As Double
        Dim rDF, eDF, tDF As Integer
        Dim sTemp As String = ""

        sTemp = sTemp & "ANOVA RESULT FOR INDIVIDUAL VARIABLE" & vbNewLine & vbNewLine

        For j = 1 To iCol
            fMS = 0
            eE = 0
            eTotal = 0
            ' rDF is groups minus 1, tDF is that column's count minus 1, and eDF is the rest. For
            ' example, 3 groups of 5 give rDF 2, tDF 14 and eDF 12.
            rDF = iRow - 1
            tDF = iColElement(j) - 1
            eDF = tDF - rDF

            For i = 1 To iRow
                ' For example, a cell of 5 with mean 8 in a column whose mean is 6 adds 5 × 2² =
                ' 20.
                fMS = fMS + iSpotElement(i, j) * (dSpotMean(i, j) - dColMean(j)) ^ 2
                For k = 1 To iSpotElement(i, j)
                    ' Only positions 1 through the cell's count are read, so a cell's values are
                    ' expected in its leading positions.
                    eE = eE + (dData2(i, j, k) - dSpotMean(i, j)) ^ 2
                Next
            Next

            eTotal = fMS + eE
            ' eMS holds the model mean square and fDivide the error mean square. Their ratio is
            ' the F passed with rDF and eDF to findRightFromF, whose result fills the P(>F)
            ' column.
            eMS = fMS / rDF
            fDivide = eE / eDF
            '----------------------------------
            fF = eMS / fDivide
            fP = findRightFromF(fF, rDF, eDF)
            '----------------------------------

            sTemp = sTemp & "  Dependent Variable: " & sGroup2Name(j) & vbNewLine & vbNewLine

            sTemp = sTemp & "    Source          SS      DF        MS       F     P(>F)" & vbNewLine
            sTemp = sTemp & "    ------------------------------------------------------" & vbNewLine
            ' Fixed widths of 12, 8, 10, 8 and 10 match the header text above.
            sTemp = sTemp & "    Model " & writeDAR(12, fMS) & writeDAR(8, rDF) & writeDAR(10, eMS) & writeDAR(8, fF) & writeProbRight(10, fP) & vbNewLine
            sTemp = sTemp & "    Error " & writeDAR(12, eE) & writeDAR(8, eDF) & writeDAR(10, fDivide) & vbNewLine
            sTemp = sTemp & "    Total " & writeDAR(12, eTotal) & writeDAR(8, tDF) & vbNewLine
            sTemp = sTemp & vbNewLine
            sTemp = sTemp & vbNewLine
        Next

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' Text plot of every cell mean on a 21-row scale shared by all variables. Each variable gets
    ''' its own column 12 characters apart, and each mean is marked by its group number.
    ''' </summary>
    Private Sub showGroupMeanVectors()
        Dim sTemp, gS As String
        Dim sGrid(,), sVec(,) As String
        Dim dMax, dMin, dSpan, iGridScale As Double
        Dim i, j, y, end_i, gZero As Integer
        Dim cEnd As Integer

        sTemp = ""
        end_i = 20
        gZero = 12
        ' For example, 3 variables give cEnd = 25, so grid columns run 0 to 25 and the variables
        ' sit at columns 0, 12 and 24.
        cEnd = (iCol - 1) * gZero + 1
        ReDim sGrid(end_i, cEnd)
        For i = 0 To end_i
            For j = 0 To cEnd
                sGrid(i, j) = " "
            Next
        Next

        ' The minimum and maximum are taken over all cells of all variables, so every column uses
        ' the same vertical scale.
        dMin = dSpotMean(1, 1)
        dMax = dSpotMean(1, 1)

        For j = 1 To iCol
            For i = 1 To iRow
                If dSpotMean(i, j) < dMin Then dMin = dSpotMean(i, j)
                If dSpotMean(i, j) > dMax Then dMax = dSpotMean(i, j)
            Next
        Next

        dSpan = dMax - dMin
        ' Value per grid row. For example, a minimum of 2 and maximum of 12 give a span of 10 and
        ' 0.5 per row.
        iGridScale = dSpan / end_i

        ReDim sVec(iRow, iCol)
        For i = 1 To iRow
            For j = 1 To iCol
                sVec(i, j) = ""
            Next
        Next

        y = 0
        For j = 1 To iCol
            For i = 1 To iRow
                ' Maps a mean to a row between 0 and 20. For example, mean 7 with minimum 2 and
                ' span 10 gives 5/10 × 20 = 10. The clamps keep rounding inside the grid.
                y = CInt((dSpotMean(i, j) - dMin) / dSpan * end_i)
                If y < 0 Then y = 0
                If y > end_i Then y = end_i

                ' If the spot already holds a group number, the later group is not drawn. Instead
                ' it is recorded as "earlier = later" in sVec, which is listed under the plot.
                gS = sGrid(y, (j - 1) * gZero)
                If gS = " " Then
                    sGrid(y, (j - 1) * gZero) = CStr(i)
                Else
                    sVec(i, j) = gS & " = " & CStr(i)
                End If
            Next
        Next

        '-------------------------------------
        '       Show Mean Vector
        '-------------------------------------
        sTemp = sTemp & "GROUP MEAN VECTORS" & vbNewLine & vbNewLine

        sTemp = sTemp & "        --+"
        For j = 1 To iCol - 1
            sTemp = sTemp & writeSymbol(gZero - 1, "-") & "+"
        Next
        sTemp = sTemp & "--" & vbNewLine

        ' Rows print from 20 down to 0, so larger values appear higher. Every fifth row gets a +
        ' tick and its value, dMin + iGridScale × row.
        For i = end_i To 0 Step -1
            If i Mod 5 = 0 Then
                sTemp = sTemp & "       +  "
            Else
                sTemp = sTemp & "       |  "
            End If

            For j = 0 To cEnd
                sTemp = sTemp & sGrid(i, j)
            Next

            If i Mod 5 = 0 Then
                sTemp = sTemp & " + " & writeDouble(iDeci, dMin + iGridScale * i)
            Else
                sTemp = sTemp & " | "
            End If
            sTemp = sTemp & vbNewLine
        Next

        sTemp = sTemp & "        --+"
        For j = 1 To iCol - 1
            sTemp = sTemp & writeSymbol(gZero - 1, "-") & "+"
        Next
        sTemp = sTemp & "--" & vbNewLine

        sTemp = sTemp & "         "
        For j = 1 To iCol
            sTemp = sTemp & writeStringLeft(gZero, "DV " & j)
        Next
        sTemp = sTemp & vbNewLine

        sTemp = sTemp & vbNewLine

        '---------------------------------------------
        sTemp = sTemp & "    DV: Dependent Variable" & vbNewLine
        For j = 1 To iCol
            sTemp = sTemp & "      DV " & j & ": " & sGroup2Name(j) & vbNewLine
        Next
        '---------------------------------------------
        sTemp = sTemp & vbNewLine
        ' Only groups that collided on the grid are listed. The empty If branch skips the rest.
        sTemp = sTemp & "    Numbers represent the independent variables." & vbNewLine
        For j = 1 To iCol
            sTemp = sTemp & "      DV " & j & ": "
            For i = 1 To iRow
                If sVec(i, j) = "" Then
                Else
                    sTemp = sTemp & sVec(i, j) & ",  "
                End If
            Next
            sTemp = sTemp & vbNewLine
        Next
        '---------------------------------------------
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' Each cell mean minus its variable's overall mean, printed with the same table layout and
    ''' keys as showMeans.
    ''' </summary>
    Private Sub showGroupMeanMinusTotalMean()
        Dim sTemp As String = ""
        Dim dTemp(,) As Double
        ReDim dTemp(iRow, iCol)

        For i = 1 To iRow
            For j = 1 To iCol
                dTemp(i, j) = dSpotMean(i, j) - dColMean(j)
            Next
        Next

        sTemp = sTemp & "GROUP MEANS MINUS TOTAL MEANS" & vbNewLine & vbNewLine

        sTemp = sTemp & "        "
        For j = 1 To iCol
            sTemp = sTemp & writeStringRight(iTotLength - 2, " DV") & writeIntegerRight(2, j)
        Next
        sTemp = sTemp & vbNewLine

        sTemp = sTemp & "        "
        For j = 1 To iCol
            sTemp = sTemp & writeSymbol(iTotLength, "-")
        Next
        sTemp = sTemp & vbNewLine

        For i = 1 To iRow
            sTemp = sTemp & "   IV" & writeIntegerRight(2, i) & " "
            For j = 1 To iCol
                sTemp = sTemp & writeDAR(iTotLength, dTemp(i, j))
            Next
            sTemp = sTemp & vbNewLine
        Next

        sTemp = sTemp & "        "
        For j = 1 To iCol
            sTemp = sTemp & writeSymbol(iTotLength, "-")
        Next
        sTemp = sTemp & vbNewLine

        sTemp = sTemp & vbNewLine
        '---------------------------------------------
        sTemp = sTemp & "    IV: Independent Variable" & vbNewLine
        For i = 1 To iRow
            sTemp = sTemp & "      IV " & i & ": " & sGroupName(i) & vbNewLine
        Next

        sTemp = sTemp & vbNewLine
        sTemp = sTemp & "    DV: Dependent Variable" & vbNewLine
        For j = 1 To iCol
            sTemp = sTemp & "      DV " & j & ": " & sGroup2Name(j) & vbNewLine
        Next
        '---------------------------------------------
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine
        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' Same text plot as showGroupMeanVectors, but for deviations from the column means. Tick
    ''' labels are written left-aligned in 12 characters.
    ''' </summary>
    Private Sub showGroupMeanMinusTotalMeanVectors()
        Dim sTemp, gS As String
        Dim sGrid(,), sVec(,) As String
        Dim dTemp(,) As Double
        Dim dMax, dMin, dSpan, iGridScale As Double
        Dim i, j, y, end_i, gZero As Integer
        Dim cEnd As Integer

        sTemp = ""
        end_i = 20
        gZero = 12
        cEnd = (iCol - 1) * gZero + 1
        ReDim sGrid(end_i, cEnd)
        ReDim dTemp(iRow, iCol)

        '----------------
        For i = 1 To iRow
            For j = 1 To iCol
                dTemp(i, j) = dSpotMean(i, j) - dColMean(j)
            Next
        Next
        '----------------

        For i = 0 To end_i
            For j = 0 To cEnd
                sGrid(i, j) = " "
            Next
        Next

        ' Deviations can be negative. The scale runs from the lowest to the highest, for example
        ' −3 to 4 with a span of 7.
        dMin = dTemp(1, 1)
        dMax = dTemp(1, 1)

        For j = 1 To iCol
            For i = 1 To iRow
                If dTemp(i, j) < dMin Then dMin = dTemp(i, j)
                If dTemp(i, j) > dMax Then dMax = dTemp(i, j)
            Next
        Next

        dSpan = dMax - dMin
        iGridScale = dSpan / end_i

        ReDim sVec(iRow, iCol)
        For i = 1 To iRow
            For j = 1 To iCol
                sVec(i, j) = ""
            Next
        Next

        y = 0
        For j = 1 To iCol
            For i = 1 To iRow
                y = CInt((dTemp(i, j) - dMin) / dSpan * end_i)
                If y < 0 Then y = 0
                If y > end_i Then y = end_i

                gS = sGrid(y, (j - 1) * gZero)
                If gS = " " Then
                    sGrid(y, (j - 1) * gZero) = CStr(i)
                Else
                    sVec(i, j) = gS & " = " & CStr(i)
                End If
            Next
        Next

        '-------------------------------------
        '       Show Mean Vector
        '-------------------------------------
        sTemp = sTemp & "GROUP MEAN MINUS TOTAL MEAN VECTORS" & vbNewLine & vbNewLine

        sTemp = sTemp & "        --+"
        For j = 1 To iCol - 1
            sTemp = sTemp & writeSymbol(gZero - 1, "-") & "+"
        Next
        sTemp = sTemp & "--" & vbNewLine

        For i = end_i To 0 Step -1
            If i Mod 5 = 0 Then
                sTemp = sTemp & "       +  "
            Else
                sTemp = sTemp & "       |  "
            End If

            For j = 0 To cEnd
                sTemp = sTemp & sGrid(i, j)
            Next

            If i Mod 5 = 0 Then
                sTemp = sTemp & " + " & writeDoubleLeft(12, iDeci, dMin + iGridScale * i)
            Else
                sTemp = sTemp & " | "
            End If
            sTemp = sTemp & vbNewLine
        Next

        sTemp = sTemp & "        --+"
        For j = 1 To iCol - 1
            sTemp = sTemp & writeSymbol(gZero - 1, "-") & "+"
        Next
        sTemp = sTemp & "--" & vbNewLine

        sTemp = sTemp & "         "
        For j = 1 To iCol
            sTemp = sTemp & writeStringLeft(gZero, "DV " & j)
        Next
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine
        '---------------------------------------------
        sTemp = sTemp & "    DV: Dependent Variable" & vbNewLine
        For j = 1 To iCol
            sTemp = sTemp & "      DV " & j & ": " & sGroup2Name(j) & vbNewLine
        Next
        '---------------------------------------------
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & "    Numbers represent the independent variables." & vbNewLine
        For j = 1 To iCol
            sTemp = sTemp & "      DV " & j & ": "
            For i = 1 To iRow
                If sVec(i, j) = "" Then
                Else
                    sTemp = sTemp & sVec(i, j) & ",  "
                End If
            Next
            sTemp = sTemp & vbNewLine
        Next
        '---------------------------------------------
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' T(k, L) sums, over all groups and observations, the product of the k-th and L-th values'
    ''' deviations from their column means. The diagonal holds each variable's total SS.
    ''' </summary>
    Private Sub findTotalCrossProduct()
        Dim a, b As Integer

        For i = 1 To iCol
            For j = 1 To iCol
                dTotCP(i, j) = 0
            Next
        Next

        For k = 1 To iCol
            For L = 1 To iCol
                For b = 1 To iRow
                    For a = 1 To iSpotElement(b, L)
                        ' For example, with values (5, 3) and means (4, 2), this observation adds
                        ' (1)(1) = 1 to T(1,2). The loop length comes from column L's cell count.
                        dTotCP(k, L) = dTotCP(k, L) + ((dData2(b, k, a)) - dColMean(k)) * ((dData2(b, L, a)) - dColMean(L))
                    Next
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' The printed formula shows only the first and last terms, then prints the full matrix.
    ''' </summary>
    Private Sub showTotalCrossProduct()
        Dim k As Integer
        Dim sTemp As String = "TOTAL SUM OF SQUARES AND CROSS PRODUCTS" & vbNewLine & vbNewLine

        For k = 1 To iCol
            For L = 1 To iCol
                sTemp = sTemp & "  CP" & k & L & " = "
                sTemp = sTemp & "(" & writeDD(dData2(1, k, 1)) & " - " & writeDouble(iDeci, dColMean(k)) & ")"
                sTemp = sTemp & "(" & writeDD(dData2(1, L, 1)) & " - " & writeDouble(iDeci, dColMean(L)) & ") + ... + "
                sTemp = sTemp & "(" & writeDD(dData2(iRow, k, iSpotElement(iRow, L))) & " - " & writeDouble(iDeci, dColMean(k)) & ")"
                sTemp = sTemp & "(" & writeDD(dData2(iRow, L, iSpotElement(iRow, L))) & " - " & writeDouble(iDeci, dColMean(L)) & ") = "
                sTemp = sTemp & writeDouble(iDeci, dTotCP(k, L)) & vbNewLine
            Next
            sTemp = sTemp & vbNewLine
        Next
        sTemp = sTemp & vbNewLine

        ' Width is the number of characters in the rounded integer part of the widest entry,
        ' including any minus sign, plus a point and iDeci decimals. For example, 1234.4 with
        ' iDeci 3 gives 4 + 4 = 8.
        Dim sNum As Integer = 0
        nLen = 0
        For k = 1 To iCol
            For L = 1 To iCol
                sNum = Len(CStr(CInt(dTotCP(k, L))))
                If sNum > nLen Then nLen = sNum
            Next
        Next

        nLen = nLen + (iDeci + 1)

        For k = 1 To iCol
            If k = 1 Then
                sTemp = sTemp & "    T = [  "
            Else
                sTemp = sTemp & "        [  "
            End If
            For L = 1 To iCol
                sTemp = sTemp & writeDoubleRight(nLen, iDeci, dTotCP(k, L)) & "  "
            Next
            sTemp = sTemp & "]" & vbNewLine
        Next

        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' H(k, L) sums, over groups, the cell count times the product of the cell means' deviations
    ''' from the column means. This matches the model SS of the per-variable ANOVA on the diagonal.
    ''' </summary>
    Private Sub findHypothesisCrossProduct()
        Dim b As Integer

        For i = 1 To iCol
            For j = 1 To iCol
                dHypCP(i, j) = 0
            Next
        Next

        For k = 1 To iCol
            For L = 1 To iCol
                For b = 1 To iRow
                    ' For example, a group of 5 with deviations 2 and −1 adds 5 × 2 × (−1) = −10
                    ' to H(1,2).
                    dHypCP(k, L) = dHypCP(k, L) + iSpotElement(b, k) * (dSpotMean(b, k) - dColMean(k)) * (dSpotMean(b, L) - dColMean(L))
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Prints the first and last group terms of each entry, then the H matrix at width nLen.
    ''' </summary>
    Private Sub showHypothesisCrossProduct()
        Dim k As Integer
        Dim sTemp As String = "HYPOTHESIS SUM OF SQUARES AND CROSS PRODUCTS" & vbNewLine & vbNewLine

        For k = 1 To iCol
            For L = 1 To iCol
                sTemp = sTemp & "  CP" & k & L & " = " & iSpotElement(1, k)
                sTemp = sTemp & "(" & writeDouble(iDeci, dSpotMean(1, k)) & " - " & writeDouble(iDeci, dColMean(k)) & ")"
                sTemp = sTemp & "(" & writeDouble(iDeci, dSpotMean(1, L)) & " - " & writeDouble(iDeci, dColMean(L)) & ") + ... + "
                sTemp = sTemp & iSpotElement(iRow, L)
                sTemp = sTemp & "(" & writeDouble(iDeci, dSpotMean(iRow, k)) & " - " & writeDouble(iDeci, dColMean(k)) & ")"
                sTemp = sTemp & "(" & writeDouble(iDeci, dSpotMean(iRow, L)) & " - " & writeDouble(iDeci, dColMean(L)) & ") = "
                sTemp = sTemp & writeDouble(iDeci, dHypCP(k, L)) & vbNewLine
            Next
            sTemp = sTemp & vbNewLine
        Next
        sTemp = sTemp & vbNewLine

        For k = 1 To iCol
            If k = 1 Then
                sTemp = sTemp & "    H = [  "
            Else
                sTemp = sTemp & "        [  "
            End If
            For L = 1 To iCol
                sTemp = sTemp & writeDoubleRight(nLen, iDeci, dHypCP(k, L)) & "  "
            Next
            sTemp = sTemp & "]" & vbNewLine
        Next

        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' E(k, L) sums the products of each observation's deviations from its own cell means. This is
    ''' the within-group part, and its diagonal matches the ANOVA error SS.
    ''' </summary>
    Private Sub findResidualCrossProduct()
        Dim a, b As Integer

        For i = 1 To iCol
            For j = 1 To iCol
                dResCP(i, j) = 0
            Next
        Next

        For k = 1 To iCol
            For L = 1 To iCol
                For b = 1 To iRow
                    For a = 1 To iSpotElement(b, L)
                        ' For example, values (6, 4) in a cell with means (5, 5) add (1)(−1) = −1.
                        dResCP(k, L) = dResCP(k, L) + ((dData2(b, k, a)) - dSpotMean(b, k)) * ((dData2(b, L, a)) - dSpotMean(b, L))
                    Next
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Same printout as for T, with the cell means in place of the column means.
    ''' </summary>
    Private Sub showResidualCrossProduct()
        Dim k As Integer
        Dim sTemp As String = "RESIDUAL (ERROR) SUM OF SQUARES AND CROSS PRODUCTS" & vbNewLine & vbNewLine

        For k = 1 To iCol
            For L = 1 To iCol
                sTemp = sTemp & "  CP" & k & L & " = "
                sTemp = sTemp & "(" & writeDD(dData2(1, k, 1)) & " - " & writeDouble(iDeci, dSpotMean(1, k)) & ")"
                sTemp = sTemp & "(" & writeDD(dData2(1, L, 1)) & " - " & writeDouble(iDeci, dSpotMean(1, L)) & ") + ... + "
                sTemp = sTemp & "(" & writeDD(dData2(iRow, k, iSpotElement(iRow, L))) & " - " & writeDouble(iDeci, dSpotMean(iRow, k)) & ")"
                sTemp = sTemp & "(" & writeDD(dData2(iRow, L, iSpotElement(iRow, L))) & " - " & writeDouble(iDeci, dSpotMean(iRow, L)) & ") = "
                sTemp = sTemp & writeDouble(iDeci, dResCP(k, L)) & vbNewLine
            Next
            sTemp = sTemp & vbNewLine
        Next
        sTemp = sTemp & vbNewLine

        For k = 1 To iCol
            If k = 1 Then
                sTemp = sTemp & "    E = [  "
            Else
                sTemp = sTemp & "        [  "
            End If
            For L = 1 To iCol
                sTemp = sTemp & writeDoubleRight(nLen, iDeci, dResCP(k, L)) & "  "
            Next
            sTemp = sTemp & "]" & vbNewLine
        Next

        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' Prints T, H and E together so a reader can check entry by entry that T equals H plus E. It
    ''' computes no difference itself.
    ''' </summary>
    Private Sub checkTHE()
        Dim sTemp As String = ""

        sTemp = sTemp & "CHECK THE CALCULATION: T = H + E" & vbNewLine
        sTemp = sTemp & vbNewLine

        For k = 1 To iCol
            If k = 1 Then
                sTemp = sTemp & "    T = [  "
            Else
                sTemp = sTemp & "        [  "
            End If
            For L = 1 To iCol
                sTemp = sTemp & writeDoubleRight(nLen, iDeci, dTotCP(k, L)) & "  "
            Next
            sTemp = sTemp & "]" & vbNewLine
        Next
        sTemp = sTemp & vbNewLine

        For k = 1 To iCol
            If k = 1 Then
                sTemp = sTemp & "    H = [  "
            Else
                sTemp = sTemp & "        [  "
            End If
            For L = 1 To iCol
                sTemp = sTemp & writeDoubleRight(nLen, iDeci, dHypCP(k, L)) & "  "
            Next
            sTemp = sTemp & "]" & vbNewLine
        Next
        sTemp = sTemp & vbNewLine

        For k = 1 To iCol
            If k = 1 Then
                sTemp = sTemp & "    E = [  "
            Else
                sTemp = sTemp & "        [  "
            End If
            For L = 1 To iCol
                sTemp = sTemp & writeDoubleRight(nLen, iDeci, dResCP(k, L)) & "  "
            Next
            sTemp = sTemp & "]" & vbNewLine
        Next
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    Private Sub sayHypothesis()
        Dim sTemp As String = ""

        sTemp = sTemp & "HYPOTHESES" & vbNewLine & vbNewLine
        ' The group count comes from iRow.
        sTemp = sTemp & "    Ho: The " & iRow & " independent variables have the same vector of means." & vbNewLine
        sTemp = sTemp & "    Ha: One or more independent variables have an effect on dependent variables." & vbNewLine
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' The Wilks statistic is the result of findDeterminant on E divided by the result on T. It is
    ''' then turned into an approximate F using the variable count p, the group count g and the
    ''' observations per variable.
    ''' </summary>
    Private Sub doWilksLambdaTest()
        Dim a, ee, w, iShape, Detr, Deth As Double
        Dim esqrt, wRoot As Double
        Dim nVar, nGroups, ss As Integer
        Dim DF1, DF2, assDF, Fobt, FCrit, PCrit As Double

        Dim sTemp As String = ""

        Detr = findDeterminant(iCol, dResCP)
        Deth = findDeterminant(iCol, dTotCP)

        w = Detr / Deth

        sTemp = sTemp & "WILK'S LAMBDA TEST" & vbNewLine & vbNewLine
        sTemp = sTemp & "    |E|   = " & writeDD(Detr) & vbNewLine
        sTemp = sTemp & "    |H+E| = " & writeDD(Deth) & vbNewLine & vbNewLine
        sTemp = sTemp & "    Wilk's Lambda = " & writeDD(Detr) & " / " & writeDD(Deth) & " = " & writeDD(w) & vbNewLine
        sTemp = sTemp & vbNewLine

        nVar = iCol                 'p = iCol
        nGroups = iRow              'g = iRow
        ' The total element count divided by the number of variables is assigned to an Integer.
        ' For example, 30 values over 2 variables give 15.
        ss = iTotalElement / iCol   'Sum N

        ' For example, with p = 2, g = 3 and 15 per variable: a = 15 − 3 − (2 − 3 + 2)/2 = 11.5.
        a = ss - nGroups - (nVar - nGroups + 2) / 2

        ' In the same example, ee = 4 × 4 − 4 = 12 and iShape = 4 + 4 − 5 = 3, so esqrt = √4 = 2.
        ee = nVar ^ 2 * (nGroups - 1) ^ 2 - 4

        iShape = nVar ^ 2 + (nGroups - 1) ^ 2 - 5

        ' When iShape is not positive (for example p = 1 and g = 2 give −3), esqrt is set to 1
        ' instead of taking a root of a non-positive ratio.
        If iShape > 0 Then
            esqrt = (ee / iShape) ^ 0.5
        Else
            esqrt = 1
        End If

        ' In the example, DF1 = (4 − 2)/2 = 1, DF2 = 4 and assDF = 11.5 × 2 − 1 = 22. DF2 is the
        ' numerator df and assDF the denominator df.
        DF1 = (nVar * (nGroups - 1) - 2) / 2
        DF2 = nVar * (nGroups - 1)

        assDF = a * esqrt - DF1

        ' For example, a Wilks value of 0.25 gives wRoot 0.5 and F = (0.5/0.5) × 22/4 = 5.5.
        wRoot = w ^ (1 / esqrt)
        Fobt = (1 - wRoot) / wRoot * assDF / DF2

        ' Both library calls take the numerator df first. The stored fields follow that order too,
        ' so DF1w receives DF2.
        FCrit = findFfromRight(dAlpha, DF2, assDF)
        PCrit = findRightFromF(Fobt, DF2, assDF)

        ' These fields feed the Wilks row of the summary table.
        dValw = w
        DF1w = DF2
        DF2w = assDF
        Fw = Fobt
        FwCrit = FCrit
        Pw = PCrit


        sTemp = sTemp & "    Degree of Freedom 1 = " & writeDD(DF2) & vbNewLine
        sTemp = sTemp & "    Degree of Freedom 2 = " & writeDD(assDF) & vbNewLine
        sTemp = sTemp & "    F-critical = " & writeDD(FCrit) & vbNewLine
        sTemp = sTemp & "    Test Statistic F = " & writeDD(Fobt) & vbNewLine
        sTemp = sTemp & "    P-value = " & writeDD(PCrit) & vbNewLine

        sTemp = sTemp & vbNewLine
        sTemp = sTemp & sayComments(PCrit)
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' The Pillai trace is the trace of H times the inverse of T. Both products and inverses come
    ''' from shared matrix helpers, and the trace is converted to an approximate F.
    ''' </summary>
    Private Sub doPillaiBarlettTractTest()
        Dim DF1, DF2, assDF, Fobt, FCrit, PCrit, s As Double : Dim ss As Object : Dim nVar, nGroups, N, b As Integer
        Dim InvT(,), HTindY(,) As Double
        Dim sTemp As String = ""

        ReDim InvT(iCol, iCol)
        ReDim HTindY(iCol, iCol)

        ' The ReDims only give initial shapes, since these assignments replace both arrays with
        ' the returned ones.
        InvT = returnInverseMatrix(iCol, dTotCP)
        HTindY = findSquareMatrixProduct(dHypCP, InvT)

        sTemp = sTemp & "PILLAI-BARLETT TRACE TEST" & vbNewLine & vbNewLine
        For j = 1 To iCol
            If j = 1 Then sTemp = sTemp & "    (H+E)-1 = [  " Else sTemp = sTemp & "              [  "
            For k = 1 To iCol
                sTemp = sTemp & writeDAR(nLen, InvT(j, k)) & "  "
            Next
            sTemp = sTemp & "]" & vbNewLine
        Next
        sTemp = sTemp & vbNewLine

        sTemp = sTemp & vbNewLine
        For j = 1 To iCol
            If j = 1 Then sTemp = sTemp & "    H(H+E)-1 = [  " Else sTemp = sTemp & "               [  "
            For k = 1 To iCol
                sTemp = sTemp & writeDAR(nLen, HTindY(j, k)) & "  "
            Next
            sTemp = sTemp & "]" & vbNewLine
        Next
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        s = 0

        ' Sums the diagonal of H(H+E)⁻¹ to get the trace.
        For j = 1 To iCol
            s = s + HTindY(j, j)
        Next
        sTemp = sTemp & "    Pillai-Barlett Trace: V = " & writeDD(s) & vbNewLine

        sTemp = sTemp & vbNewLine

        N = iTotalElement / iCol

        nVar = iCol
        nGroups = iRow

        ' b is the smaller of p and g − 1. For example, with p = 2, g = 3 and N = 15: b = 2, DF1 =
        ' (|0| − 1)/2 = −0.5, DF2 = (15 − 6)/2 = 4.5, assDF = 2 × (−1 + 3) = 4 and ss = 2 × (9 +
        ' 3) = 24.
        If nVar < nGroups - 1 Then b = nVar Else b = nGroups - 1

        DF1 = (Math.Abs(nVar - nGroups + 1) - 1) / 2
        DF2 = (N - nGroups - nVar - 1) / 2
        assDF = b * (2 * DF1 + b + 1)
        ss = b * (2 * DF2 + b + 1)

        ' For example, V = 0.6 gives F = 0.6/1.4 × 24/4 ≈ 2.571.
        Fobt = (s / (b - s)) * ss / assDF
        FCrit = findFfromRight(dAlpha, assDF, ss)
        PCrit = findRightFromF(Fobt, assDF, ss)

        dValp = s
        DF1p = assDF
        DF2p = ss
        Fp = Fobt
        FpCrit = FCrit
        Pp = PCrit

        sTemp = sTemp & "    Degree of Freedom 1 = " & writeDD(assDF) & vbNewLine
        sTemp = sTemp & "    Degree of Freedom 2 = " & writeDD(ss) & vbNewLine
        sTemp = sTemp & "    F-critical = " & writeDD(FCrit) & vbNewLine
        sTemp = sTemp & "    Test Statistic F = " & writeDD(Fobt) & vbNewLine
        sTemp = sTemp & "    P-value = " & writeDD(PCrit) & vbNewLine
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & sayComments(PCrit)
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' The Hotelling-Lawley trace is the trace of H times the inverse of E, converted to F with the
    ''' same b, DF1 and DF2 as in the Pillai test.
    ''' </summary>
    Private Sub doHotellingLawleyTraceTest()
        Dim DF1, DF2, assDF, Fobt, FCrit, PCrit, s As Double : Dim ss As Object : Dim nVar, nGroups, N, b As Integer
        Dim HTindE(,), InvE(,) As Double
        Dim sTemp As String = ""
        ReDim InvE(iCol, iCol)
        ReDim HTindE(iCol, iCol)

        InvE = returnInverseMatrix(iCol, dResCP)
        HTindE = findSquareMatrixProduct(dHypCP, InvE)

        sTemp = sTemp & "HOTELLING-LAWLEY TRACE TEST" & vbNewLine & vbNewLine
        For j = 1 To iCol

            If j = 1 Then sTemp = sTemp & "    E-1 = [  " Else sTemp = sTemp & "          [  "
            For k = 1 To iCol
                sTemp = sTemp & writeDAR(nLen, InvE(j, k)) & "  "
            Next
            sTemp = sTemp & "]" & vbNewLine
        Next
        sTemp = sTemp & vbNewLine

        sTemp = sTemp & vbNewLine
        For j = 1 To iCol

            If j = 1 Then sTemp = sTemp & "    HE-1 = [  " Else sTemp = sTemp & "           [  "
            For k = 1 To iCol
                sTemp = sTemp & writeDAR(nLen, HTindE(j, k)) & "  "
            Next
            sTemp = sTemp & "]" & vbNewLine
        Next
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        s = 0
        For j = 1 To iCol
            s = s + HTindE(j, j)
        Next
        sTemp = sTemp & "    Hotelling-Lawley Trace: T2 = " & writeDD(s) & vbNewLine

        sTemp = sTemp & vbNewLine

        N = iTotalElement / iCol

        nVar = iCol
        nGroups = iRow

        If nVar < nGroups - 1 Then b = nVar Else b = nGroups - 1

        DF1 = (Math.Abs(nVar - nGroups + 1) - 1) / 2

        DF2 = (N - nGroups - nVar - 1) / 2

        assDF = b * (2 * DF1 + b + 1)
        ' In the Pillai example, ss = 2 × (2 × 4.5 + 1) = 20. A trace of 1.2 then gives F =
        ' (1.2/2) × 20/4 = 3.
        ss = 2 * (b * DF2 + 1)

        Fobt = (s / b) * ss / assDF
        FCrit = findFfromRight(dAlpha, assDF, ss)
        PCrit = findRightFromF(Fobt, assDF, ss)

        dValh = s
        DF1h = assDF
        DF2h = ss
        Fh = Fobt
        FhCrit = FCrit
        Ph = PCrit

        sTemp = sTemp & "    Degree of Freedom 1 = " & writeDD(assDF) & vbNewLine
        sTemp = sTemp & "    Degree of Freedom 2 = " & writeDD(ss) & vbNewLine
        sTemp = sTemp & "    F-critical = " & writeDD(FCrit) & vbNewLine
        sTemp = sTemp & "    Test Statistic F = " & writeDD(Fobt) & vbNewLine
        sTemp = sTemp & "    P-value = " & writeDD(PCrit) & vbNewLine
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & sayComments(PCrit)
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' Builds H times the inverse of E again, passes it to findEigenFromSquareMatrix, and takes
    ''' findMaxFromDiagonal of the result as Roy's statistic.
    ''' </summary>
    Private Sub doRoysLargestRootTest()
        Dim tmpEvalues(,), InvE(,), HTindE(,) As Double
        Dim FCrit As Object : Dim smax, Df1, Df2, Fobt, PCrit As Double
        Dim sTemp As String = ""
        ReDim InvE(iCol, iCol)
        ReDim HTindE(iCol, iCol)

        InvE = returnInverseMatrix(iCol, dResCP)
        HTindE = findSquareMatrixProduct(dHypCP, InvE)

        ReDim tmpEvalues(iCol, iCol)
        tmpEvalues = findEigenFromSquareMatrix(HTindE)
        smax = findMaxFromDiagonal(tmpEvalues)

        sTemp = sTemp & "ROY'S LARGEST ROOT TEST" & vbNewLine & vbNewLine
        sTemp = sTemp & "    Roy's Largest Root = " & writeDD(smax) & vbNewLine

        ' N holds g − 1, and GrTot holds the observations per variable minus the groups. For
        ' example, 15 − 3 = 12.
        Dim N As Object = iRow - 1
        Dim GrTot As Object = iTotalElement / iCol - iRow
        Df1 = iCol
        ' Df1 starts at p and becomes g − 1 only when g − 1 exceeds p.
        If N > Df1 Then Df1 = N
        ' In the example, Df1 = max(2, 2) = 2 and Df2 = 12 − 2 + 2 = 12, so a largest root of 0.8
        ' gives F = 0.8 × 12/2 = 4.8.
        Df2 = GrTot - Df1 + N
        FCrit = findFfromRight(dAlpha, Df1, Df2)
        Fobt = smax * Df2 / Df1
        PCrit = findRightFromF(Fobt, Df1, Df2)

        dValr = smax
        DF1r = Df1
        DF2r = Df2
        Fr = Fobt
        FrCrit = FCrit
        Pr = PCrit

        sTemp = sTemp & "    Degree of Freedom 1 = " & writeDD(Df1) & vbNewLine
        sTemp = sTemp & "    Degree of Freedom 2 = " & writeDD(Df2) & vbNewLine
        sTemp = sTemp & "    F-critical= " & writeDD(FCrit) & vbNewLine
        sTemp = sTemp & "    Test Statistic F = " & writeDD(Fobt) & vbNewLine
        sTemp = sTemp & "    P-value = " & writeDD(PCrit) & vbNewLine
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & sayComments(PCrit)
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' The comparison is strict, so a p-value exactly equal to alpha fails to reject. sAlpha prints
    ''' as a decimal such as 0.05.
    ''' </summary>
    Function sayComments(ByVal Pval As Double) As String
        Dim sTemp As String = ""

        If Pval < dAlpha Then
            sTemp = sTemp & "    Reject the null hypothesis at the " & sAlpha & " significance level." & vbNewLine
            sTemp = sTemp & "    One or more independent variables have an effect on dependent variables." & vbNewLine
        Else

            sTemp = sTemp & "    Fail to reject the null hypothesis at the " & sAlpha & " significance level." & vbNewLine
            sTemp = sTemp & "    There is not enough evidence to support the alternative hypothesis." & vbNewLine
        End If
        sayComments = sTemp

    End Function

    ''' <summary>
    ''' One summary row per test. The Value column uses iDeciP decimals and the others use iDeci,
    ''' and doDecide marks a significant row with **.
    ''' </summary>
    Private Sub showMANOVAresult()
        Dim sTemp As String = ""
        Dim dMinP As Double

        sTemp = sTemp & "MANOVA RESULTS" & vbNewLine & vbNewLine
        sTemp = sTemp & "    Statistic                  Value  Crit Val         F     DF1     DF2     P(>F)" & vbNewLine
        sTemp = sTemp & "    ------------------------------------------------------------------------------" & vbNewLine

        sTemp = sTemp & "    Wilk's Lambda         " & writeDoubleRight(10, iDeciP, dValw) & writeDoubleRight(10, iDeci, FwCrit)
        sTemp = sTemp & writeDoubleRight(10, iDeci, Fw) & writeDAR(8, DF1w) & writeDAR(8, DF2w) & writeProbRight(10, Pw) & doDecide(Pw) & vbNewLine
        sTemp = sTemp & "    Pillai's Trace        " & writeDoubleRight(10, iDeciP, dValp) & writeDoubleRight(10, iDeci, FpCrit)
        sTemp = sTemp & writeDoubleRight(10, iDeci, Fp) & writeDAR(8, DF1p) & writeDAR(8, DF2p) & writeProbRight(10, Pp) & doDecide(Pp) & vbNewLine
        sTemp = sTemp & "    Hotelling-Lawley Trace" & writeDoubleRight(10, iDeciP, dValh) & writeDoubleRight(10, iDeci, FhCrit)
        sTemp = sTemp & writeDoubleRight(10, iDeci, Fh) & writeDAR(8, DF1h) & writeDAR(8, DF2h) & writeProbRight(10, Ph) & doDecide(Ph) & vbNewLine
        sTemp = sTemp & "    Roy's Largest Root    " & writeDoubleRight(10, iDeciP, dValr) & writeDoubleRight(10, iDeci, FrCrit)
        sTemp = sTemp & writeDoubleRight(10, iDeci, Fr) & writeDAR(8, DF1r) & writeDAR(8, DF2r) & writeProbRight(10, Pr) & doDecide(Pr) & vbNewLine

        sTemp = sTemp & vbNewLine

        '----------------------------
        ' Find minimum probability
        '----------------------------
        dMinP = Pw
        ' The overall verdict rejects if any of the four p-values is below alpha. For example, Pw
        ' = 0.08 and Pp = 0.03 at 0.05 lead to rejection.
        If Pp < dMinP Then dMinP = Pp
        If Ph < dMinP Then dMinP = Ph
        If Pr < dMinP Then dMinP = Pr
        '----------------------------

        If dMinP < dAlpha Then
            sTemp = sTemp & "    ** Reject the null hypothesis at the " & sAlpha & " significance level." & vbNewLine
            sTemp = sTemp & "       One or more independent variables have an effect on dependent variables." & vbNewLine
        Else
            sTemp = sTemp & "    Fail to reject the null hypothesis at the " & sAlpha & " significance level." & vbNewLine
            sTemp = sTemp & "    There is not enough evidence to support the alternative hypothesis." & vbNewLine
        End If

        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine

        sDocu = sDocu & sTemp

    End Sub

    ''' <summary>
    ''' Returns " **" only when the p-value is strictly below dAlpha, and otherwise an empty string
    ''' that keeps the row unmarked.
    ''' </summary>
    Function doDecide(ByVal Prob As Double) As String
        Dim sTemp As String = ""
        If Prob < dAlpha Then sTemp = sTemp & " **"
        doDecide = sTemp
    End Function

    ''' <summary>
    ''' Keeps bGraphicMode in step with the box and lets the size fields be edited only when charts
    ''' are requested.
    ''' </summary>
    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        If CheckBoxGraphic.Checked = True Then
            bGraphicMode = True
            TextBoxHeight.Enabled = True
            TextBoxWidth.Enabled = True
        Else
            bGraphicMode = False
            TextBoxHeight.Enabled = False
            TextBoxWidth.Enabled = False
        End If
    End Sub

    Private Sub chkEachANOVA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEachANOVA.CheckedChanged
        If chkEachANOVA.Checked = True Then
            bEachAnova = True
        Else
            bEachAnova = False
        End If
    End Sub

    ''' <summary>
    ''' Clamps the height to 120–360 and the width to 240–600. For example, 100 becomes 120 and 700
    ''' becomes 600. Text that does not parse falls back to 240 by 360.
    ''' </summary>
    Private Sub readGraphSize()

        Try
            iHeight = Integer.Parse(TextBoxHeight.Text)
            iWidth = Integer.Parse(TextBoxWidth.Text)
            If iHeight < 120 Then iHeight = 120
            If iHeight > 360 Then iHeight = 360
            If iWidth < 240 Then iWidth = 240
            If iWidth > 600 Then iWidth = 600
        Catch ex As Exception
            iHeight = 240
            iWidth = 360
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the picture box to 1500 by 3000 so that all three stacked charts fit. It disposes any
    ''' previous g and b, makes a new bitmap with g drawing on it, shows the bitmap and clears it to
    ''' white.
    ''' </summary>
    Private Sub graphReady()
        frmGraph.PictureBox1.Size = New System.Drawing.Size(1500, 3000)
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height)
        g = Graphics.FromImage(b)
        frmGraph.PictureBox1.Image = b
        g.Clear(Color.White)
    End Sub

    ''' <summary>
    ''' Draws a p-by-p scatter matrix. Each diagonal cell holds a variable's name, and each
    ''' off-diagonal cell plots variable j across against variable i up, marked by group.
    ''' </summary>
    Private Sub graphScatterPlots()
        jStart1 = 40
        Dim dMax(), dMin(), Xvalue, Yvalue As Double
        Dim i, j, k As Integer
        Dim x1, y1, x2, y2, xd, yd, ym, xStart, yStart, cHeight, xEnd, yEnd As Integer

        xStart = 40
        yStart = jStart1
        ' Each cell is half the chart height. For example, height 240 gives 120-pixel cells, and 3
        ' variables make a 360-pixel square from (40, 40) to (400, 400).
        cHeight = iHeight / 2
        xEnd = xStart + iCol * cHeight
        yEnd = yStart + iCol * cHeight

        'Draw Column
        For i = 0 To iCol
            x1 = xStart + i * cHeight
            y1 = yStart
            g.DrawLine(kBlack, x1, y1, x1, yEnd)
        Next

        For i = 0 To iCol
            x1 = xStart
            y1 = yStart + i * cHeight
            g.DrawLine(kBlack, x1, y1, xEnd, y1)
        Next

        For i = 1 To iCol
            x1 = xStart + (i - 1) * cHeight + 40
            y1 = yStart + (i - 1) * cHeight + 40
            g.DrawString(sGroup2Name(i), dFont, dBlack, x1 - 30, y1, dFormat)
        Next

        ReDim dMin(iCol)
        ReDim dMax(iCol)

        ' Each variable's minimum and maximum over every group's observations, starting from group
        ' 1's first value. Each variable then scales on its own.
        For j = 1 To iCol
            dMin(j) = dData2(1, j, 1)
            dMax(j) = dData2(1, j, 1)
            For i = 1 To iRow
                For k = 1 To jElement(i, j)
                    If dData2(i, j, k) < dMin(j) Then dMin(j) = dData2(i, j, k)
                    If dData2(i, j, k) > dMax(j) Then dMax(j) = dData2(i, j, k)
                Next
            Next
        Next

        g.DrawString("SCATTER PLOT MATRIX", dFont, dBlack, xStart, yStart - 20, dFormat)

        For i = 1 To iCol   'Variable on Y-axis
            For j = 1 To iCol    'Variable on X-axis

                ' The empty branch leaves diagonal cells holding only the variable name.
                If i = j Then
                Else
                    ' A 5-pixel margin on each side keeps markers inside the cell borders.
                    x1 = xStart + (j - 1) * cHeight + 5
                    x2 = x1 + cHeight - 10
                    xd = x2 - x1
                    y1 = yStart + (i - 1) * cHeight + 5
                    y2 = y1 + cHeight - 10
                    yd = y2 - y1
                    ym = (y1 + y2) / 2
                    For k = 1 To iRow
                        For L = 1 To jElement(k, i)
                            ' A variable with one constant value is placed at the centre, 0.5,
                            ' instead of dividing by a zero range.
                            If dMax(i) = dMin(i) Then
                                Yvalue = 0.5
                            Else
                                Yvalue = (dData2(k, i, L) - dMin(i)) / (dMax(i) - dMin(i))
                            End If

                            If dMax(j) = dMin(j) Then
                                Xvalue = 0.5
                            Else
                                Xvalue = (dData2(k, j, L) - dMin(j)) / (dMax(j) - dMin(j))
                            End If

                            x2 = x1 + CInt(xd * Xvalue)
                            ' Since 2·ym = y1 + y2, this is y2 − yd × Yvalue. The minimum
                            ' therefore sits at the bottom and the maximum at the top, because
                            ' screen y grows downward.
                            y2 = 2 * ym - (y1 + CInt(yd * Yvalue))

                            If k = 1 Then
                                g.DrawEllipse(kBlue, x2 - 2, y2 - 2, 4, 4)
                            ElseIf k = 2 Then
                                g.DrawRectangle(kRed, x2 - 2, y2 - 2, 4, 4)
                            ElseIf k = 3 Then
                                g.FillEllipse(Brushes.Green, x2 - 3, y2 - 3, 6, 6)
                            ElseIf k = 4 Then
                                g.FillRectangle(Brushes.Magenta, x2 - 3, y2 - 3, 6, 6)
                            Else
                                g.DrawEllipse(kBlack, x2 - 2, y2 - 2, 4, 4)
                            End If

                        Next
                    Next
                End If
            Next
        Next

        ' Legend below the grid with one marker and group name every 16 pixels. jEnd1 then records
        ' where it ends.
        For i = 1 To iRow
            x2 = 60
            y2 = 10 + yEnd + i * 16
            If i = 1 Then
                g.DrawEllipse(kBlue, x2, y2, 6, 6)
                g.DrawString(sGroupName(i), dFont, dBlack, x2 + 30, y2 - 5, dFormat)
            ElseIf i = 2 Then
                g.DrawRectangle(kRed, x2, y2, 6, 6)
                g.DrawString(sGroupName(i), dFont, dBlack, x2 + 30, y2 - 5, dFormat)
            ElseIf i = 3 Then
                g.FillEllipse(Brushes.Green, x2, y2, 6, 6)
                g.DrawString(sGroupName(i), dFont, dBlack, x2 + 30, y2 - 5, dFormat)
            ElseIf i = 4 Then
                g.FillRectangle(Brushes.Magenta, x2, y2, 6, 6)
                g.DrawString(sGroupName(i), dFont, dBlack, x2 + 30, y2 - 5, dFormat)
            Else
                g.DrawEllipse(kBlack, x2, y2, 6, 6)
                g.DrawString(sGroupName(i), dFont, dBlack, x2 + 30, y2 - 5, dFormat)
            End If
        Next
        '-----------------------------------------------------------------------------

        jEnd1 = yEnd + iRow * 16
    End Sub

    ''' <summary>
    ''' Profile chart of the cell means. The variables are spaced across the width, a shared value
    ''' scale with five grid lines runs down the right side, and each group is one coloured
    ''' polyline.
    ''' </summary>
    Private Sub graphGroupMeanVectors()
        Dim dMax, dMin, dSpan As Double
        Dim i, j As Integer
        Dim x1, y1, y2 As Object
        Dim cHeight, cWidth, x_end, y_end, iGridWidth, x_right, y_bottom, iScale, cScale As Integer
        Dim xp, yp, xa, ya, xb, yb As Integer

        jStart2 = jEnd1 + 40

        g.DrawString("GROUP MEAN VECTORS", dFont, dBlack, 40, jStart2, dFormat)

        ' For example, with jEnd1 = 500: jStart2 is 540, the plot top y1 is 600, the frame starts
        ' at 576, and cHeight = 240 + 48 = 288, so the frame ends at 864, which becomes jEnd2.
        x1 = 80
        y1 = jStart2 + 60
        y2 = y1
        cWidth = 24
        x_end = x1 - cWidth
        y_end = y1 - cWidth
        cHeight = iHeight + 2 * cWidth
        iGridWidth = iWidth + 2 * cWidth
        x_right = x_end + iGridWidth
        y_bottom = y_end + cHeight
        jEnd2 = y_bottom

        ' With height 240, grid lines fall every 60 pixels. Their labels step down from dMax by a
        ' quarter of the span.
        iScale = iHeight / 4

        dMin = dSpotMean(1, 1)
        dMax = dSpotMean(1, 1)
        For j = 1 To iCol
            For i = 1 To iRow
                If dSpotMean(i, j) < dMin Then dMin = dSpotMean(i, j)
                If dSpotMean(i, j) > dMax Then dMax = dSpotMean(i, j)
            Next
        Next

        dSpan = dMax - dMin
        For i = 0 To 4
            g.DrawLine(kGray, x_end, y1 + i * iScale, x_right, y2 + i * iScale)
            g.DrawString(writeDouble(iDeci, dMax - (dSpan / 4) * i), dFont, dBlack, x_right + 10, y2 - 8 + i * iScale, dFormat)
        Next

        ' For example, width 360 with 3 variables gives 180, placing the variables at x = 80, 260
        ' and 440.
        cScale = iWidth / (iCol - 1)
        ' The vertical flag is set for the tick loop and then replaced with DisplayFormatControl,
        ' which drops vertical text for every later DrawString.
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical

        For j = 1 To iCol
            xp = x1 + (j - 1) * cScale
            yp = y_bottom

            g.DrawLine(kBlack, xp, yp, xp, yp - 5)
        Next

        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl

        '-----------------------------------------------------------------------------
        g.DrawRectangle(kBlack, x_end, y_end, iGridWidth, cHeight)

        Dim iGrid(,) As Integer
        ReDim iGrid(iRow, iCol)

        For i = 1 To iRow
            For j = 1 To iCol
                ' Offset from the top of the plot: the maximum maps to 0 and the minimum to
                ' iHeight. For example, minimum 2, maximum 12 and height 240 put a mean of 7 at
                ' 240 − 120 = 120.
                iGrid(i, j) = iHeight - CInt((dSpotMean(i, j) - dMin) / dSpan * iHeight)
            Next
        Next

        For i = 1 To iRow
            For j = 1 To iCol
                ' The −3 shift centres each 6-pixel marker on its point.
                xp = x1 - 3 + (j - 1) * cScale
                yp = y1 - 3 + iGrid(i, j)
                If i = 1 Then
                    g.DrawEllipse(kBlue, xp, yp, 6, 6)
                ElseIf i = 2 Then
                    g.DrawRectangle(kRed, xp, yp, 6, 6)
                ElseIf i = 3 Then
                    g.FillEllipse(Brushes.Green, xp, yp, 6, 6)
                ElseIf i = 4 Then
                    g.FillRectangle(Brushes.Magenta, xp, yp, 6, 6)
                Else
                    g.DrawEllipse(kBlack, xp, yp, 6, 6)
                End If
            Next
        Next

        ' Joins each group's consecutive variables with lines in that group's colour, forming its
        ' mean profile.
        For i = 1 To iRow
            For j = 1 To iCol - 1
                xa = x1 + (j - 1) * cScale
                ya = y1 + iGrid(i, j)
                xb = x1 + j * cScale
                yb = y1 + iGrid(i, j + 1)
                If i = 1 Then
                    g.DrawLine(kBlue, xa, ya, xb, yb)
                ElseIf i = 2 Then
                    g.DrawLine(kRed, xa, ya, xb, yb)
                ElseIf i = 3 Then
                    g.DrawLine(kGreen, xa, ya, xb, yb)
                ElseIf i = 4 Then
                    g.DrawLine(kMagenta, xa, ya, xb, yb)
                Else
                    g.DrawLine(kBlack, xa, ya, xb, yb)
                End If
            Next
        Next
        '-----------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Same layout as the group mean chart, but it plots each cell mean minus its column mean. It
    ''' adds vertical variable names under the ticks and a legend below the frame.
    ''' </summary>
    Private Sub graphGroupMeanMinusTotalVectors()
        Dim dMax, dMin, dSpan As Double
        Dim i, j As Integer
        Dim x1, y1, y2 As Object
        Dim cHeight, cWidth, x_end, y_end, iGridWidth, x_right, y_bottom, iScale, cScale As Integer
        Dim xp, yp, xa, ya, xb, yb As Integer

        jStart3 = jEnd2 + 40

        g.DrawString("GROUP MEAN MINUS TOTAL VECTORS", dFont, dBlack, 40, jStart3, dFormat)

        x1 = 80
        y1 = 60 + jStart3
        y2 = y1
        cWidth = 24
        x_end = x1 - cWidth
        y_end = y1 - cWidth
        cHeight = iHeight + 2 * cWidth
        iGridWidth = iWidth + 2 * cWidth
        x_right = x_end + iGridWidth
        y_bottom = y_end + cHeight
        jEnd3 = y_bottom

        iScale = iHeight / 4

        'dSpotMinTotalMean
        dMin = dSpotMean(1, 1) - dColMean(1)
        ' The range covers all deviations, which may be negative. The top grid label is the
        ' largest deviation.
        dMax = dSpotMean(1, 1) - dColMean(1)
        For j = 1 To iCol
            For i = 1 To iRow
                If dSpotMean(i, j) - dColMean(j) < dMin Then dMin = dSpotMean(i, j) - dColMean(j)
                If dSpotMean(i, j) - dColMean(j) > dMax Then dMax = dSpotMean(i, j) - dColMean(j)
            Next
        Next

        dSpan = dMax - dMin
        For i = 0 To 4
            g.DrawLine(kGray, x_end, y1 + i * iScale, x_right, y2 + i * iScale)
            g.DrawString(writeDouble(iDeci, dMax - (dSpan / 4) * i), dFont, dBlack, x_right + 10, y2 - 8 + i * iScale, dFormat)
        Next

        cScale = iWidth / (iCol - 1)
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        For j = 1 To iCol
            xp = x1 + (j - 1) * cScale
            yp = y_bottom
            g.DrawLine(kBlack, xp, yp, xp, yp - 5)
            ' Drawn while the vertical flag is set, so the names run downward beneath each tick.
            g.DrawString(sGroup2Name(j), dFont, dBlack, xp - 10, yp + 10, dFormat)
        Next
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl

        '-----------------------------------------------------------------------------
        g.DrawRectangle(kBlack, x_end, y_end, iGridWidth, cHeight)

        Dim iGrid(,) As Integer
        ReDim iGrid(iRow, iCol)

        For i = 1 To iRow
            For j = 1 To iCol
                ' For example, with deviations from −3 to 4 and height 240, a deviation of 0.5
                ' gives 240 − CInt(3.5/7 × 240) = 120.
                iGrid(i, j) = iHeight - CInt((dSpotMean(i, j) - dColMean(j) - dMin) / dSpan * iHeight)
            Next
        Next

        For i = 1 To iRow
            For j = 1 To iCol
                xp = x1 - 3 + (j - 1) * cScale
                yp = y1 - 3 + iGrid(i, j)
                If i = 1 Then
                    g.DrawEllipse(kBlue, xp, yp, 6, 6)
                ElseIf i = 2 Then
                    g.DrawRectangle(kRed, xp, yp, 6, 6)
                ElseIf i = 3 Then
                    g.FillEllipse(Brushes.Green, xp, yp, 6, 6)
                ElseIf i = 4 Then
                    g.FillRectangle(Brushes.Magenta, xp, yp, 6, 6)
                Else
                    g.DrawEllipse(kBlack, xp, yp, 6, 6)
                End If
            Next
        Next

        For i = 1 To iRow
            For j = 1 To iCol - 1
                xa = x1 + (j - 1) * cScale
                ya = y1 + iGrid(i, j)
                xb = x1 + j * cScale
                yb = y1 + iGrid(i, j + 1)
                If i = 1 Then
                    g.DrawLine(kBlue, xa, ya, xb, yb)
                ElseIf i = 2 Then
                    g.DrawLine(kRed, xa, ya, xb, yb)
                ElseIf i = 3 Then
                    g.DrawLine(kGreen, xa, ya, xb, yb)
                ElseIf i = 4 Then
                    g.DrawLine(kMagenta, xa, ya, xb, yb)
                Else
                    g.DrawLine(kBlack, xa, ya, xb, yb)
                End If
            Next
        Next

        ' The legend sits 50 pixels below the frame, one group every 15 pixels, each with a line
        ' segment through its marker to match the profile lines.
        For i = 1 To iRow
            xb = x_end + 20
            yb = y_bottom + 50 + i * 15
            If i = 1 Then
                g.DrawEllipse(kBlue, xb, yb, 6, 6)
                g.DrawLine(kBlue, xb - 20, yb + 3, xb + 20, yb + 3)
                g.DrawString(sGroupName(i), dFont, dBlack, xb + 30, yb - 5, dFormat)
            ElseIf i = 2 Then
                g.DrawRectangle(kRed, xb, yb, 6, 6)
                g.DrawLine(kRed, xb - 20, yb + 3, xb + 20, yb + 3)
                g.DrawString(sGroupName(i), dFont, dBlack, xb + 30, yb - 5, dFormat)
            ElseIf i = 3 Then
                g.FillEllipse(Brushes.Green, xb, yb, 6, 6)
                g.DrawLine(kGreen, xb - 20, yb + 3, xb + 20, yb + 3)
                g.DrawString(sGroupName(i), dFont, dBlack, xb + 30, yb - 5, dFormat)
            ElseIf i = 4 Then
                g.FillRectangle(Brushes.Magenta, xb, yb, 6, 6)
                g.DrawLine(kMagenta, xb - 20, yb + 3, xb + 20, yb + 3)
                g.DrawString(sGroupName(i), dFont, dBlack, xb + 30, yb - 5, dFormat)
            Else
                g.DrawEllipse(kBlack, xb, yb, 6, 6)
                g.DrawLine(kBlack, xb - 20, yb + 3, xb + 20, yb + 3)
                g.DrawString(sGroupName(i), dFont, dBlack, xb + 30, yb - 5, dFormat)
            End If
        Next
        '-----------------------------------------------------------------------------

    End Sub

End Class
