''' <summary>
''' Fits a logistic curve for a 0/1 response (group 2) against a predictor (group 1) and appends a
''' text report to the shared sDocu string. It groups equal X values into categories and counts the
''' 0s and 1s in each. It turns each category's share of 1s into clamped log odds, then runs an
''' ordinary least-squares regression of log odds on X through the shared matrix helpers.
''' OK_Button_Click fixes the order of the steps, because each step fills the fields that the next
''' one reads. An optional pixel graph is drawn on frmGraph when the checkbox is set, and Cancel
''' clears the pending report.
''' </summary>
Public Class dlgBinaryLogisticReg
    ''' <summary>
    ''' Number of distinct X values in row 1 of dDataSorted, set by howManyCat; the category arrays
    ''' are sized to it and used from index 1.
    ''' </summary>
    Dim iCat As Integer
    Dim dCatData() As Double
    ''' <summary>
    ''' Per category c, i01Su(c,0) counts responses equal to 0 and i01Su(c,1) counts every other
    ''' response value.
    ''' </summary>
    Dim i01Su(,) As Integer
    ''' <summary>
    ''' Share of 1-responses per category, filled by findProb.
    ''' </summary>
    Dim dCatPro() As Double
    ''' <summary>
    ''' Odds per category, which findOdds replaces in place with their natural log.
    ''' </summary>
    Dim dCatOdd() As Double
    ''' <summary>
    ''' Per-row copies of the category proportion and log odds, indexed by position 1..iLess in the
    ''' sorted data.
    ''' </summary>
    Dim dDataPro() As Double
    Dim dDataOdd() As Double
    Dim dVar As Double

    ''' <summary>
    ''' Pens, brushes, font and the shared StringFormat are used only by the pixel graph routines.
    ''' </summary>
    Dim kBlack As New Pen(Color.Black, 1)
    Dim kBlue As New Pen(Color.Blue, 1)
    Dim kLightBlue As New Pen(Color.LightBlue, 1)
    Dim kRed As New Pen(Color.Red, 1)
    Dim dFont As New Font("Courier New", 10)
    Dim dColor As New SolidBrush(Color.Black)
    Dim dBlack As New SolidBrush(Color.Black)
    Dim dFormat As New StringFormat
    ''' <summary>
    ''' The same significance level kept twice: the Single is printed in the text and the Double is
    ''' used in the comparisons.
    ''' </summary>
    Dim sSigLevel As Single
    Dim dSigLevel As Double
    ''' <summary>
    ''' X range used for the text plot and the graph, read from the two text boxes by readMinMax.
    ''' </summary>
    Dim dMinDomain As Double
    Dim dMaxDomain As Double
    Dim bGraphicMode As Boolean

    ''' <summary>
    ''' Filled by testCoefficients with index 1 for the constant and index 2 for the slope;
    ''' sayConclusion and sayCI read them, so they must run after it.
    ''' </summary>
    Dim dCoef() As Double
    Dim dSE() As Double
    Dim dT() As Double
    Dim dP() As Double

    Private Sub dlgBinaryLogisticReg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Makes the dialog a child of frmMain and centres it inside the main window.
        Me.MdiParent = frmMain
        Me.Top = (frmMain.Height - Me.Height) / 2
        Me.Left = (frmMain.Width - Me.Width) / 2

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

        ' Pre-fills the X range with the data's own minimum and maximum so that OK works
        ' unchanged.
        TextBoxMin.Text = wDD(dMin(1))
        TextBoxMax.Text = wDD(dMax(1))

        CheckBoxGraphic.Checked = False
        bGraphicMode = False
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Clearing sDocu keeps any partial report text from being written out later.
        sDocu = "" 'Cancel the result doc if cancel button clicked.

        Me.Close()
    End Sub

    Private Sub dlgBinaryLogisticReg_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        activateOtherForms()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        activateOtherForms()

        ' readMinMax must come before the plots, which scale by dMinDomain and dMaxDomain, and
        ' readSigLevel before the tests and the intervals.
        readMinMax()
        readSigLevel()

        ' Category pipeline: count the categories, size the arrays, list the distinct X values,
        ' count 0s and 1s, then proportions, log odds and per-row values.
        howManyCat()
        makeReDim()
        fillCatData()
        fill01Su()
        findProb()
        findOdds()
        findDataProbOdds()

        ' Two coefficients, a constant and a slope; the copy, mean and matrix routines all size
        ' their arrays from iBetaSu.
        iBetaSu = 2
        copyDataForReg()
        findMeanOfDataForReg()
        makeVarName()
        makeTitle()

        setMatrixDimension()
        setMatrixInitialValues()
        findXtX()
        findXtY()
        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)
        ' When the inverse fails, only an error line is appended and the dialog stays open, so the
        ' user can retry.
        If isExistInverse = False Then
            sDocu = sDocu & "Error in finding inverse matrix!" & vbCrLf
        Else
            findBeta()
            makeYp()

            writeLogisticRegEq()
            drawRegPlotsAndLogistic()
            addComments()
            testValidityOfModel(sSigLevel)

            ' Must precede sayConclusion and sayCI, which read dT, dP, dCoef and dSE.
            testCoefficients()

            sayConclusion()
            sayCI()

            If bGraphicMode = True Then
                frmGraph.Show()
                ' graphReady creates the bitmap and g, which graphLogisticRegression draws on, so
                ' the order matters.
                graphReady()                       'Initialize g for drawing
                graphLogisticRegression()
            End If

            writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
        End If
    End Sub

    Private Sub readSigLevel()
        ' The combo text such as "1%" is converted to a fraction, with 0.05 passed as the fallback
        ' value.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        dSigLevel = sSigLevel
    End Sub

    Private Sub readMinMax()
        ' If either box does not parse, both bounds fall back to the data range of group 1.
        Try
            dMinDomain = strToDouble(TextBoxMin.Text)
            dMaxDomain = strToDouble(TextBoxMax.Text)
        Catch ex As Exception
            dMinDomain = dMin(1)
            dMaxDomain = dMax(1)
        End Try

        ' A reversed range is discarded as a whole rather than swapped.
        If dMaxDomain < dMinDomain Then
            dMinDomain = dMin(1)
            dMaxDomain = dMax(1)
        End If
    End Sub

    Private Sub howManyCat()
        Dim i As Integer

        ' Counts value changes in the sorted X data: 1,1,2,3,3 starts at 1 and changes twice (1→2
        ' and 2→3), giving 3 categories.
        iCat = 1
        For i = 1 To iElement(1) - 1
            If dDataSorted(1, i) <> dDataSorted(1, i + 1) Then
                iCat += 1
            End If
        Next i
    End Sub

    Private Sub makeReDim()
        ' Upper bound iCat makes indices 1..iCat usable; index 0 is left spare.
        ReDim dCatData(iCat)
        ReDim i01Su(iCat, 2)
        ReDim dCatPro(iCat)
        ReDim dCatOdd(iCat)

        ' Per-row arrays follow iLess, the row count that the regression and the plots use.
        ReDim dDataPro(iLess)
        ReDim dDataOdd(iLess)
    End Sub

    Private Sub fillCatData()
        Dim i As Integer
        Dim j As Integer

        ' Walks the same transitions as howManyCat, so j ends at iCat; the two loops must scan
        ' identical data or j overruns the array.
        j = 1
        dCatData(1) = dDataSorted(1, 1)
        For i = 2 To iElement(1)
            If dDataSorted(1, i) <> dDataSorted(1, i - 1) Then
                j += 1
                dCatData(j) = dDataSorted(1, i)
            End If
        Next i
    End Sub

    Private Sub fill01Su()
        Dim iCatCount As Integer
        Dim iDataCount As Integer

        ' Clears the counters, since the array may hold counts from an earlier run in this dialog.
        For iCatCount = 1 To iCat
            i01Su(iCatCount, 0) = 0
            i01Su(iCatCount, 1) = 0
        Next iCatCount

        ' Each category is matched by exact Double equality; for example X=2 paired with responses
        ' 0,1,1 gives i01Su(c,0)=1 and i01Su(c,1)=2.
        For iCatCount = 1 To iCat
            For iDataCount = 1 To iElement(1)
                If dCatData(iCatCount) = dData(1, iDataCount) Then
                    If dData(2, iDataCount) = 0 Then
                        i01Su(iCatCount, 0) += 1
                    Else
                        i01Su(iCatCount, 1) += 1
                    End If
                End If
            Next
        Next iCatCount
    End Sub

    Private Sub findProb()
        Dim i As Integer

        For i = 1 To iCat
            ' Proportion of 1s: with counts 1 and 2 this gives 2/3.
            dCatPro(i) = i01Su(i, 1) / (i01Su(i, 0) + i01Su(i, 1))
        Next i
    End Sub

    Private Sub findOdds()
        Dim i As Integer

        For i = 1 To iCat
            ' An all-zero category gets odds 0.005 (log about -5.30) and an all-one category gets
            ' 200 (log about 5.30), so the log stays finite; counts 1 and 2 give odds 2, log about
            ' 0.693.
            If i01Su(i, 1) = 0 Then
                dCatOdd(i) = 0.005
            ElseIf i01Su(i, 0) = 0 Then
                dCatOdd(i) = 200
            Else
                dCatOdd(i) = i01Su(i, 1) / i01Su(i, 0)
            End If
        Next i

        ' After this loop dCatOdd holds log odds, which become the dependent values of the
        ' regression.
        For i = 1 To iCat
            dCatOdd(i) = Math.Log(dCatOdd(i))
        Next
    End Sub

    Private Sub findDataProbOdds()
        Dim iDataCount As Integer
        Dim iCatCount As Integer

        ' Linear search per row for its category; Exit For stops at the first match, and rows with
        ' no match keep 0.
        For iDataCount = 1 To iLess
            For iCatCount = 1 To iCat
                If dDataSorted(1, iDataCount) = dCatData(iCatCount) Then
                    dDataPro(iDataCount) = dCatPro(iCatCount)
                    dDataOdd(iDataCount) = dCatOdd(iCatCount)
                    Exit For
                End If
            Next
        Next iDataCount
    End Sub

    Private Sub copyDataForReg()
        ' Row 1 holds X and row 2 holds log odds, with columns 1..iLess as the observations.
        ReDim dDataForReg(iBetaSu, iLess)
        ReDim dMeanOfDataForReg(iBetaSu)

        Dim i As Integer
        For i = 1 To iLess
            dDataForReg(1, i) = dDataSorted(1, i)
            dDataForReg(2, i) = dDataOdd(i)
        Next i
    End Sub

    Private Sub findMeanOfDataForReg()
        Dim iRow As Integer
        Dim iColumn As Integer
        Dim dSum() As Double
        ReDim dSum(iBetaSu)

        ' Mean of each row over the iLess observations.
        For iRow = 1 To iBetaSu
            dSum(iRow) = 0

            For iColumn = 1 To iLess
                dSum(iRow) = dSum(iRow) + dDataForReg(iRow, iColumn)
            Next iColumn

            dMeanOfDataForReg(iRow) = dSum(iRow) / iLess
        Next iRow
    End Sub

    Private Sub makeVarName()
        ReDim sVariables(iBetaSu)
        ' Index 0 holds the model text, index 1 a blank slot for the constant and index 2 the X
        ' label; later steps overwrite indices 1 and 2.
        sVariables(0) = "Y = 1 / (1 + e ^ -(A + BX))"
        sVariables(1) = ""
        sVariables(2) = "X"
    End Sub

    Private Sub makeTitle()
        sDocu = sDocu & "BINARY LOGISTIC REGRESSION" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub makeYp()
        Dim i As Integer

        For i = 1 To iLess
            ' dYp is the fitted log odds A + B·X (not a probability), using column 2 of the design
            ' matrix dX.
            dYp(i, 1) = dBeta(1, 1) + dBeta(2, 1) * dX(i, 2)
        Next i
    End Sub

    Private Sub writeLogisticRegEq()
        Dim sString As String = ""
        Dim sDep = sGroupName(2)

        ' Replaces the "X" placeholder with the actual name of group 1.
        sVariables(2) = sGroupName(1)

        sString = sString & "  Simple Logistic Regression Equation:" & vbCrLf
        sString = sString & vbCrLf

        ' The sign comes from the slope and the magnitude is printed with Abs, so B = -0.4 appears
        ' as " - 0.4(X)" rather than " + -0.4(X)".
        sString = sString & "    LN(Y / (1 - Y)) = "
        sString = sString & writeDD(dBeta(1, 1))
        If dBeta(2, 1) >= 0 Then
            sString = sString & " + "
        Else
            sString = sString & " - "
        End If
        sString = sString & writeDD(Math.Abs(dBeta(2, 1))) & "(X)"
        sString = sString & "   or " & vbCrLf

        ' The same fit written as e^(A+BX)/(1+e^(A+BX)) and then as 1/(1+e^-(A+BX)), each with the
        ' sign picked separately.
        sString = sString & "    Y = E ^ (" & writeDD(dBeta(1, 1))
        If dBeta(2, 1) <= 0 Then
            sString = sString & " - "
        Else
            sString = sString & " + "
        End If
        sString = sString & writeDD(Math.Abs(dBeta(2, 1))) & "(X)) / (1 + E ^ (" & writeDD(dBeta(1, 1))
        If dBeta(2, 1) <= 0 Then
            sString = sString & " - "
        Else
            sString = sString & " + "
        End If
        sString = sString & writeDD(Math.Abs(dBeta(2, 1))) & "(X)))" & "   or " & vbCrLf

        sString = sString & "    Y = 1 / (1 + E ^ -(" & writeDD(dBeta(1, 1))
        If dBeta(2, 1) <= 0 Then
            sString = sString & " - "
        Else
            sString = sString & " + "
        End If
        sString = sString & writeDD(Math.Abs(dBeta(2, 1))) & "(X)))" & vbCrLf
        sString = sString & vbCrLf

        sString = sString & "    X: " & sGroupName(1) & vbCrLf
        sString = sString & "    Y: " & sGroupName(2) & vbCrLf
        sString = sString & vbCrLf & vbCrLf

        sDocu = sDocu & sString
    End Sub

    Private Sub drawRegPlotsAndLogistic()
        ' Any runtime error jumps to the label at the end, so no plot text is appended for that
        ' run.
        On Error GoTo ErrorGraphing
        ' The text grid has 61 columns (0..60) and 25 rows (0..24).
        Const cWide As Integer = 60
        Const cHigh As Integer = 24
        Dim iStar(,) As Integer, iPlot(,) As String
        Dim sTemp As String = ""
        Dim iMin As Integer
        Dim fX As Double, fY As Double, fxStep As Double, fyStep As Double
        Dim fYvalue As Double
        Dim i As Integer
        Dim j As Integer
        Dim iYcoor As Integer, iXcoor As Integer

        ReDim iStar(cHigh, cWide)
        ReDim iPlot(cHigh, cWide)
        ' Only indices present in both groups are plotted, up to the smaller count.
        iMin = iElement(1)
        If iElement(2) < iMin Then iMin = iElement(2)
        For j = 0 To cHigh
            For i = 0 To cWide
                iStar(j, i) = 0
            Next i
        Next j
        ' Width per column: a domain of 0..30 gives fxStep = 0.5.
        fX = dMaxDomain - dMinDomain                            ' Max-Min
        fxStep = fX / cWide                                      ' Xstep per grid
        fY = dMax(2) - dMin(2)                                  ' Max-Min
        fyStep = fY / cHigh                                     ' Ystep per Grid

        For i = 1 To iMin
            ' Assigning a Double to an Integer rounds to the nearest integer: x = 7.3 with min 0
            ' and step 0.5 gives 14.6, so column 15.
            iXcoor = (dData(1, i) - dMinDomain) / fxStep
            iYcoor = (dData(2, i) - dMin(2)) / fyStep
            ' A point beyond the grid on either axis is counted in the top-right cell; points left
            ' of dMinDomain are skipped by the next line.
            If iXcoor > cWide Or iYcoor > cHigh Then
                iXcoor = cWide
                iYcoor = cHigh
            End If
            If iXcoor >= 0 Then iStar(iYcoor, iXcoor) = iStar(iYcoor, iXcoor) + 1
        Next i

        For j = 0 To cHigh
            For i = 0 To cWide
                ' A cell shows blank for no points, the digit for 1 to 9 points and "*" for more
                ' than 9; assigning the Integer to the String array converts it to its digit.
                If iStar(j, i) = 0 Then
                    iPlot(j, i) = " "
                Else
                    If iStar(j, i) > 9 Then
                        iPlot(j, i) = "*"
                    Else
                        iPlot(j, i) = iStar(j, i)
                    End If
                End If
            Next
        Next

        For i = 0 To cWide
            ' Logistic value at each column's X. It is scaled from 0 rather than from dMin(2), so
            ' it lines up with the points when the lowest response is 0, and it only fills blank
            ' cells so counts are never hidden.
            fYvalue = 1 / (1 + Math.E ^ (-1 * dBeta(1, 1) - dBeta(2, 1) * (dMinDomain + i * fxStep)))
            iYcoor = (fYvalue - 0) / fyStep
            If iYcoor >= 0 And iYcoor <= cHigh Then
                If iPlot(iYcoor, i) = " " Then
                    iPlot(iYcoor, i) = "-"
                End If
            End If
        Next

        sTemp = sTemp & "  Binary Logistic Regression Curve " & vbCrLf & vbCrLf
        ' Border with a "+" every 15 columns, matching the five X labels printed below.
        sTemp = sTemp & "     +--------------+--------------+--------------+--------------+ " & vbCrLf
        For j = cHigh To 0 Step -1     'vertical
            ' Rows 0, 6, 12, 18 and 24 get "+" marks and a Y value; the "Y" axis label sits on row
            ' 1.
            If j / 6 = Int(j / 6) Then
                sTemp = sTemp & "    +"
            Else
                If j = 1 Then
                    sTemp = sTemp & "  Y |"
                Else
                    sTemp = sTemp & "    |"
                End If
            End If
            For i = 0 To cWide          'horizontal
                sTemp = sTemp & iPlot(j, i)
            Next i
            If j / 6 = Int(j / 6) Then
                ' fyStep*6*(j/6) equals fyStep*j, the response value at that row.
                sTemp = sTemp & "+ " & writeDouble(iDeci, dMin(2) + fyStep * 6 * (j / 6)) & vbCrLf
            Else
                sTemp = sTemp & "|" & vbCrLf
            End If
        Next j
        sTemp = sTemp & "     +--------------+--------------+--------------+--------------+ " & vbCrLf
        sTemp = sTemp & "     "
        ' Labels at columns 0, 15, 30, 45 and 60, each padded to 15 characters so they sit under
        ' the border marks.
        For i = 0 To 4
            sTemp = sTemp & writeDoubleLeft(15, iDeci, dMinDomain + fxStep * 15 * i)
        Next
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & "      X" & vbCrLf
        sTemp = sTemp & vbCrLf

        sDocu = sDocu & sTemp
        ' Exit Sub keeps the normal path from falling into the error label.
        Exit Sub
ErrorGraphing:
    End Sub

    Private Sub addComments()
        sDocu = sDocu & "    The numbers in the box represent the frequency of data." & vbCrLf
        sDocu = sDocu & "    The mark * represent the frequency greater than 9." & vbCrLf
        sDocu = sDocu & "    The - represent the graph of predicted proportion." & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub testCoefficients()
        Dim iCoef As Integer
        Dim iDf As Integer
        Dim sString As String = ""
        Dim bRejectNull As Boolean

        ' Residual degrees of freedom: iLess observations minus 2 coefficients.
        iDf = iLess - iBetaSu
        ReDim dCoef(iBetaSu)
        ReDim dSE(iBetaSu)
        ReDim dT(iBetaSu)
        ReDim dP(iBetaSu)
        bRejectNull = False

        ' SE is the square root of MSE times the matching diagonal entry of the inverse of X'X; t
        ' = coef/SE, and p is twice the right tail of |t|, so coef 1.2 with SE 0.4 gives t = 3.
        dVar = MSE
        For iCoef = 1 To iBetaSu
            dCoef(iCoef) = dBeta(iCoef, 1)
            dSE(iCoef) = (dVar * dXtXinverse(iCoef, iCoef)) ^ 0.5
            dT(iCoef) = dCoef(iCoef) / dSE(iCoef)
            dP(iCoef) = findRightFromT(Math.Abs(dT(iCoef)), iDf) * 2
        Next iCoef

        sString = sString & "TEST OF THE COEFFICIENTS" & " FOR LN(Y / (1 - Y)) = A + BX" & vbCrLf
        sString = sString & vbCrLf
        sString = sString & "    Ho1: Constant(A) is equal to zero." & vbCrLf
        sString = sString & "    Ha1: Constant(A) is not equal to zero." & vbCrLf
        sString = sString & vbCrLf
        sString = sString & "    Ho2: Slope(B) is equal to zero." & vbCrLf
        sString = sString & "    Ha2: Slope(B) is not equal to zero." & vbCrLf
        sString = sString & vbCrLf
        sString = sString & "         (Significance Level = " & sSigLevel & ".)" & vbCrLf

        sString = sString & vbCrLf
        sString = sString & vbCrLf

        'Rewrite SVariables because we miss the Y-Intercept earlier
        sVariables(1) = "Constant" 'miss one element from before
        sVariables(2) = "Slope"

        sString = sString & "              |          Coef            SE         T   P(>|T|) " & vbCrLf
        sString = sString & "    ----------+-------------------------------------------------" & vbCrLf
        For iCoef = 1 To iBetaSu
            sString = sString & writeStringRight(13, sVariables(iCoef)) & " |"
            sString = sString & writeDAR(14, dCoef(iCoef))
            sString = sString & writeDAR(14, dSE(iCoef))
            sString = sString & writeDAR(10, dT(iCoef))

            ' Very small p-values print as "<.0001" instead of rounding to zero.
            If dP(iCoef) < 0.0001 Then
                sString = sString & writeStringRight(10, "<.0001")
            Else
                sString = sString & writeDoubleRight(10, iDeciP, dP(iCoef))
            End If

            sString = sString & vbCrLf
        Next iCoef

        sString = sString & vbCrLf
        sString = sString & vbCrLf
        sDocu = sDocu & sString
    End Sub

    Private Sub sayConclusion()
        Dim sString As String = ""

        sString = sString & "    For Constant(A):" & vbCrLf
        ' sayLess adds the comparison with alpha after the p-value.
        sString = sString & "    T = " & writeDD(dT(1)) & vbCrLf
        sString = sString & "    P(>|T|) = " & writeDD(dP(1)) & sayLess(dP(1)) & vbCrLf
        sString = sString & sayRejectOrNotConstant(dP(1))
        sString = sString & vbCrLf

        sString = sString & "    For Slope(B):" & vbCrLf
        sString = sString & "    T = " & writeDD(dT(2)) & vbCrLf
        sString = sString & "    P(>|T|) = " & writeDD(dP(2)) & sayLess(dP(2)) & vbCrLf
        sString = sString & sayRejectOrNotSlope(dP(2))
        sString = sString & vbCrLf

        sString = sString & vbCrLf
        sDocu = sDocu & sString
    End Sub

    Function sayLess(ByVal dVal As Double) As String
        Dim sString As String = ""

        ' The comparison is strict, so a p-value exactly equal to alpha prints " > " and counts as
        ' fail to reject.
        If dVal < dSigLevel Then
            sString = sString & " < " & sSigLevel
        Else
            sString = sString & " > " & sSigLevel
        End If

        Return sString
    End Function

    Function sayRejectOrNotConstant(ByVal dVal As Double) As String
        Dim sString As String = ""

        If dVal < dSigLevel Then
            sString = sString & "    Reject the null hypothesis 1 at the " & sSigLevel & " significance level." & vbCrLf
            sString = sString & "    The constant(A) is not equal to zero." & vbCrLf
        Else
            sString = sString & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sString = sString & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If

        Return sString
    End Function

    Function sayRejectOrNotSlope(ByVal dVal As Double) As String
        Dim sString As String = ""

        If dVal < dSigLevel Then
            sString = sString & "    Reject the null hypothesis 2 at the " & sSigLevel & " significance level." & vbCrLf
            sString = sString & "    The slope(B) is not equal to zero." & vbCrLf
        Else
            sString = sString & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sString = sString & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If

        Return sString
    End Function

    Private Sub sayCI()
        Dim dTValue As Double
        Dim iCoef As Integer
        Dim sString As String = ""
        Dim dAlpha As Double

        ' Despite its name this is the confidence percentage: alpha 0.05 gives 95.
        dAlpha = (1 - dSigLevel) * 100
        sString = sString & writeDD(dAlpha) & " PERCENT CONFIDENCE INTERVAL FOR COEFFICIENTS" & vbCrLf & vbCrLf

        ' Critical t with alpha/2 in the upper tail and iLess-2 df; each interval is coef ± t·SE,
        ' so coef 1.2, SE 0.4 and t 2.1 give (0.36, 2.04).
        dTValue = findTfromRight(iLess - iBetaSu, dSigLevel / 2)

        For iCoef = 1 To iBetaSu
            sString = sString & "    " & sVariables(iCoef) & ": ("
            sString = sString & writeDD(dCoef(iCoef) - dTValue * dSE(iCoef)) & ", "
            sString = sString & writeDD(dCoef(iCoef) + dTValue * dSE(iCoef)) & ")" & vbCrLf
        Next iCoef

        sString = sString & vbCrLf & vbCrLf
        sDocu = sDocu & sString
    End Sub

    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        ' Keeps bGraphicMode in step with the checkbox, which OK_Button_Click reads.
        If CheckBoxGraphic.Checked = True Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If
    End Sub

    Private Sub graphReady()
        ' The canvas is as wide as the primary screen and 1000 px tall; the old Graphics and
        ' Bitmap are disposed before being replaced on each run.
        frmGraph.PictureBox1.Width = Screen.PrimaryScreen.Bounds.Width
        frmGraph.PictureBox1.Height = 1000
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height)
        g = Graphics.FromImage(b)
        frmGraph.PictureBox1.Image = b
        g.Clear(Color.White)      'Change background color to white
    End Sub

    Private Sub graphLogisticRegression()
        Dim X As Double
        Dim fX As Double, fY As Double, fxStep As Double, fyStep As Double
        Dim fYvalue As Double
        Dim i As Integer
        Dim x2 As Integer, y2 As Integer
        Dim midj As Integer, midi As Integer, midWide As Integer, midBox As Integer
        Dim midXo As Integer, midYo As Integer
        Dim iDistance As Integer

        ' The plot square is 360 px with its origin at (80,40), and the frame adds a 10 px margin
        ' on each side.
        midXo = 80              'modify X-location of graph
        midYo = 40              'modify Y-location of graph
        midWide = 360           'Width and Length of graph
        midi = midXo - 10
        midj = midYo - 10
        midBox = midWide + 20
        g.DrawString("LOGISTIC REGRESSION", dFont, dColor, midi, midj - 25, dFormat)
        g.DrawRectangle(kBlack, midi, midj, midBox, midBox)
        g.DrawString(sGroupName(1), dFont, dColor, midXo + 200, midYo + midWide + 45, dFormat)
        ' dFormat is a shared field, so the vertical flag is set only for the Y label and then
        ' reset before the later DrawString calls.
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(sGroupName(2), dFont, dColor, midXo - 45, midYo + 20, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl

        fX = dMaxDomain - dMinDomain
        fxStep = fX / midWide                                      ' Xstep per grid
        fY = dMax(2) - dMin(2)
        fyStep = fY / midWide                                      ' Ystep per Grid

        ' A zero range would divide by zero, so the step falls back to 1/360.
        If fxStep = 0 Then
            fxStep = 1 / midWide
        End If
        If fyStep = 0 Then
            fyStep = 1 / midWide
        End If

        ' Sample points are 6 px circles; Y is flipped because pixel rows grow downward.
        For i = 1 To iLess            'ploting sample points
            x2 = ((dData(1, i) - dMinDomain) / fxStep)
            y2 = midWide - ((dData(2, i) - dMin(2)) / fyStep)   'Y is upside down figuring pixel to mark
            g.DrawEllipse(kBlack, midXo + x2 - 3, midYo + y2 - 3, 6, 6)
        Next

        ' The curve is sampled once per horizontal pixel, 361 samples over the domain.
        For i = 0 To midWide
            X = dMinDomain + i * fxStep
            fYvalue = 1 / (1 + Math.E ^ (-1 * dBeta(1, 1) - dBeta(2, 1) * X))
            x2 = (X - dMinDomain) / fxStep
            y2 = midWide - ((fYvalue - dMin(2)) / fyStep)   'Y is upside down figuring pixel to mark
            g.FillEllipse(Brushes.Blue, midXo + x2 - 1, midYo + y2 - 1, 2, 2)
        Next

        ' Ticks every 90 px; the right-side labels 1, 0.75, 0.5, 0.25 and 0 assume a response
        ' range of 0..1.
        iDistance = midWide / 4 '0.25 per grid
        For i = 0 To 4
            g.DrawLine(kBlack, midi - 5, midYo + i * iDistance, midi + 5, midYo + i * iDistance)       'axis Y
            g.DrawLine(kBlack, midi + midBox - 5, midYo + i * iDistance, midi + midBox + 5, midYo + i * iDistance)
            g.DrawString(wDD(0.25 * (4 - i)), dFont, dColor, midi + midBox + 10, midYo + i * iDistance - 7, dFormat)
            g.DrawLine(kBlack, midXo + i * iDistance, midj - 5, midXo + i * iDistance, midj + 5)       'axis X
            g.DrawLine(kBlack, midXo + i * iDistance, midj + midBox - 5, midXo + i * iDistance, midj + midBox + 5)
            ' X labels are spaced at quarters of the chosen domain.
            g.DrawString(wDD(dMinDomain + fX / 4 * i), dFont, dColor, midXo + i * iDistance - 5, midj + midBox + 10, dFormat)
        Next
    End Sub

    ''' <summary>
    ''' Second panel drawn 500 px lower (origin Y 540); it scales by the full data range
    ''' dMin(1)..dMax(1) rather than by the text-box domain.
    ''' </summary>
    Private Sub graphLogisticRegressionWithProportion()
        Dim X As Double
        Dim fX As Double, fY As Double, fxStep As Double, fyStep As Double
        Dim fYvalue As Double
        Dim i As Integer
        Dim x2 As Integer, y2 As Integer
        Dim midj As Integer, midi As Integer, midWide As Integer, midBox As Integer
        Dim midXo As Integer, midYo As Integer
        Dim iGrid As Integer
        Dim iDistance As Integer

        Dim iPoint As Integer 'Group data
        Dim iNumber As Integer
        Dim iData(,) As Integer
        Dim iProportion() As Integer

        midXo = 80              'modify X-location of graph
        midYo = 540             'modify Y-location of graph
        midWide = 360           'Width and Length of graph
        midi = midXo - 10
        midj = midYo - 10
        midBox = midWide + 20
        g.DrawString("LOGISTIC REGRESSION WITH PROPORTION", dFont, dColor, midi, midj - 25, dFormat)
        g.DrawRectangle(kBlack, midi, midj, midBox, midBox)
        g.DrawString(sGroupName(1), dFont, dColor, midXo + 200, midYo + midWide + 45, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(sGroupName(2), dFont, dColor, midXo - 45, midYo + 20, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl

        fX = dMax(1) - dMin(1)              ' Max-Min
        fxStep = fX / midWide                                      ' Xstep per grid
        fY = dMax(2) - dMin(2)              ' Max-Min
        fyStep = fY / midWide                                      ' Ystep per Grid

        If fxStep = 0 Then
            fxStep = 1 / midWide
        End If
        If fyStep = 0 Then
            fyStep = 1 / midWide
        End If

        For i = 0 To iLess           'ploting sample points
            x2 = ((dData(1, i) - dMin(1)) / fxStep)
            y2 = midWide - ((dData(2, i) - dMin(2)) / fyStep)   'Y is upside down figuring pixel to mark
            g.DrawEllipse(kBlack, midXo + x2 - 3, midYo + y2 - 3, 6, 6)
        Next

        For i = 0 To midWide
            X = dMin(1) + i * fxStep
            fYvalue = 1 / (1 + Math.E ^ (-1 * dBeta(1, 1) - dBeta(2, 1) * X))
            ' X and the logistic value are mapped by dividing by the full range, which gives the
            ' same pixel as dividing by the step.
            x2 = (X - dMin(1)) / fX * midWide
            y2 = midWide - ((fYvalue - dMin(2)) / fY * midWide)   'Y is upside down figuring pixel to mark
            g.FillEllipse(Brushes.Blue, midXo + x2 - 1, midYo + y2 - 1, 2, 2)
        Next

        iDistance = midWide / 4 '0.25 per grid
        For i = 0 To 4
            g.DrawLine(kBlack, midi - 5, midYo + i * iDistance, midi + 5, midYo + i * iDistance)       'axis Y
            g.DrawLine(kBlack, midi + midBox - 5, midYo + i * iDistance, midi + midBox + 5, midYo + i * iDistance)
            g.DrawString(wDD(0.25 * (4 - i)), dFont, dColor, midi + midBox + 10, midYo + i * iDistance - 7, dFormat)
            g.DrawLine(kBlack, midXo + i * iDistance, midj - 5, midXo + i * iDistance, midj + 5)       'axis X
            g.DrawLine(kBlack, midXo + i * iDistance, midj + midBox - 5, midXo + i * iDistance, midj + midBox + 5)
            g.DrawString(wDD(dMin(1) + fX / 4 * i), dFont, dColor, midXo + i * iDistance - 5, midj + midBox + 10, dFormat)
        Next

        'Grouping data and Proportion curve
        '0 & 1 represent interval & frequency
        iPoint = 6
        ' 360 px split into bins of 6 px gives 60 bins.
        iNumber = midWide / iPoint
        ReDim iData(iNumber, 2)
        For i = 1 To iNumber
            For iGrid = 0 To 1
                iData(i, iGrid) = 0
            Next iGrid
        Next i
        For i = 1 To iLess
            ' Bin index from the normalised X: the minimum goes to bin 0, the midpoint to bin 30
            ' and the maximum to bin 60.
            x2 = (dData(1, i) - dMin(1)) / (dMax(1) - dMin(1)) * iNumber
            y2 = dData(2, i)
            ' A response exactly 0 counts as 0; any other value counts as 1.
            If y2 = 0 Then
                iData(x2, 0) += 1
            Else
                iData(x2, 1) += 1
            End If
        Next i

        ReDim iProportion(iNumber)
        For i = 0 To iNumber
            If iData(i, 1) + iData(i, 0) > 0 Then
                ' The share of 1s is scaled to pixels, so 2 of 3 gives 240 px; empty bins are
                ' marked -1 and not drawn.
                iProportion(i) = iData(i, 1) / (iData(i, 1) + iData(i, 0)) * midWide
            Else
                iProportion(i) = -1
            End If

            If iProportion(i) > -1 Then
                ' A red 4 px square is drawn at the bin's left pixel, at the height of its
                ' proportion.
                g.DrawRectangle(kRed, midXo - 2 + i * iPoint, midYo + midWide - iProportion(i) - 2, 4, 4)
            End If
        Next i

        ' Legend square and caption placed under the frame.
        g.DrawRectangle(kRed, midXo, midj + midBox + 65, 4, 4)
        g.DrawString(": Relative Frequency of 1 in intervals", dFont, dColor, midXo + 8, midj + midBox + 60, dFormat)
    End Sub
End Class
