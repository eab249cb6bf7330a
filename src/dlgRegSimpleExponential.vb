' Fits Ln(Y - m) = A + B·X by least squares on data columns 1 (X) and 2 (Y), where m is a
' user-entered lower limit, and appends a text report to sDocu. Load fills the range boxes from
' the data's extremes. OK reads the boxes, log-transforms Y, then runs the shared regression steps
' in order (means, X'X, X'Y, inverse, beta, predictions). It then writes the equation, a character
' plot, the predicted values, ANOVA and coefficient tests. It closes early after writing results
' if m is not below the smallest Y, if X'X has no inverse, or if the fit is perfect; with the
' graphic box checked it also draws the fitted curve afterwards.
#Region " Imports " 

Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

#End Region

Public Class dlgRegSimpleExponential
    ''' <summary>
    ''' dLower holds the lower limit m subtracted from every Y before the log; dVar receives MSE
    ''' when coefficient standard errors are computed.
    ''' </summary>
    Dim dVar, dLower As Double
    Dim bGraphicMode As Boolean
    ''' <summary>
    ''' Window bounds for both plots; readValues widens them so they always contain every data
    ''' value.
    ''' </summary>
    Dim dMinX, dMaxX, dMinY, dMaxY As Double

    Dim kBlack As New Pen(Color.Black, 1)
    Dim kBlue As New Pen(Color.Blue, 1)
    Dim kLightBlue As New Pen(Color.LightBlue, 1)
    Dim kRed As New Pen(Color.Red, 1)

    ''' <summary>
    ''' Font, brush and format that graphGraph uses for the title text.
    ''' </summary>
    Dim dFont As New Font("Courier New", 10)
    Dim dColor As New SolidBrush(Color.Black)
    Dim dBlack As New SolidBrush(Color.Black)
    Dim dFormat As New StringFormat

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgRegExponential_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dDelta As Double

        dDelta = (dMax(2) - dMin(2)) * 0.05

        ' Centres the dialog over the main form.
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' Index 1 of dMin/dMax is the X column and index 2 the Y column.
        TextBoxMinX.Text = wDD(dMin(1))
        TextBoxMaxX.Text = wDD(dMax(1))
        TextBoxMinY.Text = wDD(dMin(2))
        TextBoxMaxY.Text = wDD(dMax(2))

        ' A lower limit of 0 makes the model plain Ln(Y) = A + BX.
        TextBoxLowerLimit.Text = 0
        CheckBoxGraphic.Checked = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Dim iPerfect As Boolean

        DialogResult = System.Windows.Forms.DialogResult.OK
        ' Two coefficients, intercept A and slope B; this must be set before copyDataForReg, which
        ' sizes its arrays from it.
        iBetaSu = 2

        readValues()

        copyDataForReg()

        ' Y - m must be positive for every point; if m is at or above the smallest Y, for example
        ' m = 3 with minimum Y 3, the log is undefined for at least one point.
        If (dLower >= dMin(2)) Then
            sDocu = sDocu + "THEORETICAL MININUM WAS SET TOO HIGH." & vbCrLf

            Call writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        ' The means and labels need dDataForReg already filled; X'X and X'Y need the matrices
        ' sized and initialised first.
        Call findMeanOfDataForReg()
        Call makeVarName()
        Call makeTitle()

        Call setMatrixDimension()
        Call setMatrixInitialValues()

        Call findXtX()
        Call findXtY()

        ' Inverting the 2x2 X'X; isExistInverse is checked immediately afterwards.
        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)

        If (isExistInverse = False) Then
            sDocu = sDocu + "ERROR IN FINDING INVERSE MATRIX" & vbCrLf

            Call writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        ' dYp holds the fitted values on the log scale, A + B·x, not on the original Y scale.
        Call findBeta()
        Call makeYp()

        Call writeExponentialRegEq()
        Call drawRegPlotsAndExponential()

        Call showDataAndPredict()

        ' A perfect fit stops before ANOVA and the t tests, where MSE would be zero and each t
        ' ratio would divide by a zero standard error.
        iPerfect = isPerfectRegression()
        If (iPerfect = True) Then
            sDocu = sDocu + "PERFECT REGRESSION!" & vbCrLf
            Call writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        Call testValidityOfModelWithANOVA()
        Call testCoefficients()

        Call writeTheResults()

        Me.Close()
        frmDocu.richText.Focus()

        ' The graph is drawn after the report is written and the dialog closed; findYHat refills
        ' dYHat on the original Y scale just before graphResidual.
        If (bGraphicMode = True) Then
            frmGraph.Show()

            Call graphReady()
            Call graphCommonWithMinMax(dMinX, dMaxX, dMinY, dMaxY)
            Call graphGraph()
            Call findYHat()
            Call graphResidual()
        End If
    End Sub

    Private Sub readValues()

        Try
            ' Unparsable text that raises an exception falls back to the data's own extremes for
            ' all four bounds.
            dMinX = Val(numCP(TextBoxMinX.Text))
            dMaxX = Val(numCP(TextBoxMaxX.Text))
            dMinY = Val(numCP(TextBoxMinY.Text))
            dMaxY = Val(numCP(TextBoxMaxY.Text))
        Catch ex As Exception
            dMinX = dMin(1)
            dMaxX = dMax(1)
            dMinY = dMin(2)
            dMaxY = dMax(2)
        End Try

        ' User bounds may widen but never narrow the window: entering MinX 5 when the smallest X
        ' is 2 keeps 2.
        If (dMinX > dMin(1)) Then dMinX = dMin(1)
        If (dMaxX < dMax(1)) Then dMaxX = dMax(1)
        If (dMinY > dMin(2)) Then dMinY = dMin(2)
        If (dMaxY < dMax(2)) Then dMaxY = dMax(2)

        dLower = Val(numCP(TextBoxLowerLimit.Text))

        If (CheckBoxGraphic.Checked = True) Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If
    End Sub

    Private Sub copyDataForReg()

        Dim i As Integer

        ' Row 1 holds X and row 2 holds ln(Y - m), with columns 1 to iLess.
        ReDim dDataForReg(iBetaSu, iLess)
        ReDim dMeanOfDataForReg(iBetaSu)

        dLower = Val(numCP(TextBoxLowerLimit.Text))

        For i = 1 To iLess
            dDataForReg(1, i) = dData(1, i)

            ' The first point with Y - m not above zero writes a note, calls writeTheResults and
            ' leaves the loop, so later columns stay unfilled.
            If (dData(2, i) - dLower > 0) Then
                ' Example: Y = 10 and m = 2 store ln 8 ≈ 2.079.
                dDataForReg(2, i) = Math.Log(dData(2, i) - dLower)
            Else
                sDocu = sDocu + "y values in group 2 must be positive." & vbCrLf & vbCrLf

                Call writeTheResults()
                Exit Sub
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Averages X and the transformed Y over iLess points.
    ''' </summary>
    Private Sub findMeanOfDataForReg()

        Dim i, j As Integer
        Dim dTemp(iBetaSu) As Double

        For i = 1 To iBetaSu
            dTemp(i) = 0

            For j = 1 To iLess
                dTemp(i) = dTemp(i) + dDataForReg(i, j)
            Next j

            dMeanOfDataForReg(i) = dTemp(i) / iLess
        Next i

    End Sub

    ''' <summary>
    ''' sVariables(0) is the model label used in the test headings; entry 1 stays blank until
    ''' writeExponentialRegEq sets it to "Y".
    ''' </summary>
    Private Sub makeVarName()

        ReDim sVariables(iBetaSu)

        sVariables(0) = "LN(Y-m) = A + BX"
        sVariables(1) = ""
        sVariables(2) = "X"
    End Sub

    Private Sub makeTitle()
        sDocu = sDocu + "SIMPLE EXPONENTIAL REGRESSION" & vbCrLf & vbCrLf

    End Sub

    Private Sub makeRegPlots()
        Call drawScatterPlot(1, 2, "x", "y")
    End Sub

    ''' <summary>
    ''' Column 2 of dX supplies each X, so dYp(i,1) = A + B·x.
    ''' </summary>
    Private Sub makeYp()

        Dim i As Integer

        For i = 1 To iLess
            dYp(i, 1) = dBeta(1, 1)
            dYp(i, 1) = dYp(i, 1) + dBeta(2, 1) * dX(i, 2)
        Next i
    End Sub

    ''' <summary>
    ''' Prints four equivalent forms: Ln(Y - m) = A + BX, Y = m + e^(A + BX), Y = m + e^A·(e^B)^X
    ''' and Y = m + e^A·e^(BX). Example: A = 1, B = 0.5 and m = 0 give Y = 2.718 * 1.649 ^ X.
    ''' </summary>
    Private Sub writeExponentialRegEq()
        Dim sTemp As String

        sTemp = ""

        sVariables(1) = "Y"
        sVariables(2) = "X"

        sTemp = sTemp + "  Simple Exponential Regression Equation" & vbCrLf & vbCrLf

        sTemp = sTemp + "    Ln(" & sVariables(1)

        ' The sign is folded into the text, so m = -2 prints Ln(Y + 2).
        If (dLower < 0) Then
            sTemp = sTemp & " + " & writeDD(Math.Abs(dLower)) & ")"
        ElseIf (dLower > 0) Then
            sTemp = sTemp & " - " & writeDD(dLower) & ")"
        Else

            sTemp = sTemp & ")"

        End If

        sTemp = sTemp & " = " & writeDD(dBeta(1, 1))

        ' The sign of B is written separately and its absolute value printed, so a negative slope
        ' shows as "- 0.3X" rather than "+ -0.3X".
        If (dBeta(2, 1) >= 0) Then
            sTemp = sTemp & " + "
        Else
            sTemp = sTemp & " - "
        End If

        sTemp = sTemp & writeDD(Math.Abs(dBeta(2, 1))) & sVariables(2) & "   or"
        sTemp = sTemp & vbCrLf

        If (dLower = 0) Then
            sTemp &= "    " & sVariables(1) & " = e ^ (" & writeDD(dBeta(1, 1))
        Else
            sTemp &= "    " & sVariables(1) & " = " & writeDD(dLower) & " + e ^ (" & writeDD(dBeta(1, 1))
        End If

        If (dBeta(2, 1) >= 0) Then
            sTemp = sTemp & " + "
        Else
            sTemp = sTemp & " - "
        End If

        sTemp = sTemp & writeDD(Math.Abs(dBeta(2, 1))) & sVariables(2) & ")   or"

        sTemp = sTemp & vbCrLf

        If (dLower = 0) Then
            sTemp &= "    " & sVariables(1) & " = " & writeDD(2.718281828459045# ^ dBeta(1, 1)) & " * "
        Else
            sTemp &= "    " & sVariables(1) & " = " & writeDD(dLower) & " + " & writeDD(2.718281828459045# ^ dBeta(1, 1)) & " * "
        End If

        sTemp &= writeDD(2.718281828459045# ^ dBeta(2, 1)) & " ^ " & sVariables(2) & "   or"

        sTemp = sTemp & vbCrLf

        If (dLower = 0) Then
            sTemp &= "    " & sVariables(1) & " = " & writeDD(2.718281828459045# ^ dBeta(1, 1)) & " * e ^ ("
        Else
            sTemp &= "    " & sVariables(1) & " = " & writeDD(dLower) & " + " & writeDD(2.718281828459045# ^ dBeta(1, 1)) & " * e ^ ("
        End If

        ' Only a minus is added here; a positive B follows "(" directly, with no plus sign.
        If (dBeta(2, 1) < 0) Then
            sTemp &= " - "
        End If

        sTemp = sTemp & writeDD(Math.Abs(dBeta(2, 1))) & sVariables(2) & ")" & vbCrLf

        sTemp = sTemp & vbCrLf

        sTemp = sTemp & "      X: " & sGroupName(1) & vbCrLf
        sTemp = sTemp & "      Y: " & sGroupName(2) & vbCrLf

        sTemp = sTemp & vbCrLf & vbCrLf

        sDocu = sDocu + sTemp
    End Sub

    ''' <summary>
    ''' Builds a text plot of 25 rows by 61 columns: x counts the points falling in each cell and y
    ''' holds the character shown there.
    ''' </summary>
    Private Sub drawRegPlotsAndExponential()

        Dim i, j As Integer
        Dim sTemp As String
        Dim dTemp As Double

        Dim x(,) As Integer
        Dim y(,) As String

        Dim m As Integer = 24
        Dim n As Integer = 60

        Dim k, l As Integer

        Dim iRegionSize As Integer
        Dim dRegionSizeX As Double
        Dim dRegionSizeY As Double

        Dim dIntervalX As Double
        Dim dIntervalY As Double

        sTemp = ""


        ReDim x(m, n)

        ReDim y(m, n)

        ' Only as many points as the shorter of the two columns are plotted.
        l = iElement(1)

        If (iElement(2) < l) Then l = iElement(2)

        For k = 0 To m Step 1
            For i = 0 To n
                x(k, i) = 0
            Next i
        Next k

        dRegionSizeX = dMaxX - dMinX
        dIntervalX = dRegionSizeX / n

        dRegionSizeY = dMaxY - dMinY
        dIntervalY = dRegionSizeY / m

        For i = 1 To l
            ' Cell index from distance to the lower bound: MinX 0 and MaxX 60 give an interval of
            ' 1, so x = 12.7 lands in column 12. A zero Y range puts every point in row 0.
            j = Int((dData(1, i) - dMinX) / dIntervalX)
            k = If(dIntervalY > 0, Int((dData(2, i) - dMinY) / dIntervalY), 0)

            ' Any point beyond the last column or row is counted in the top-right corner cell.
            If (j > n Or k > m) Then
                j = n
                k = m
            End If
            x(k, j) = x(k, j) + 1
        Next i

        For k = 0 To m
            For j = 0 To n
                ' Empty cells show a blank, 1 to 9 points show the count, and 10 or more show "*".
                If (x(k, j) = 0) Then
                    y(k, j) = " "
                ElseIf (x(k, j) > 9) Then
                    y(k, j) = "*"
                Else
                    y(k, j) = CStr(x(k, j))
                End If
            Next j
        Next k

        ' Evaluates m + e^(A + Bx) at the left edge of each column, rounds it to a row and marks
        ' "-" only in blank cells, so point counts stay visible.
        For j = 0 To n
            dTemp = dBeta(1, 1) + (dMinX + j * dIntervalX) * dBeta(2, 1)
            dTemp = dLower + 2.718281828459045# ^ dTemp
            i = If(dIntervalY > 0, CInt((dTemp - dMinY) / dIntervalY), 0)

            If (i >= 0 And i <= m) Then
                If (y(i, j) = " ") Then
                    y(i, j) = "-"
                End If
            End If


        Next j

        sTemp = sTemp & "EXPONENTIAL REGRESSION CURVE " & vbCrLf & vbCrLf

        sTemp = sTemp & "     +--------------+--------------+--------------+--------------+ " & vbCrLf
        ' Rows print top down; every sixth row (24, 18, ..., 0) gets a "+" tick and the Y value
        ' dMinY + k·dIntervalY.
        For k = m To 0 Step -1
            If (Int(k / 6) = k / 6) Then
                sTemp = sTemp & "    +"
            Else
                sTemp = sTemp & "    |"
            End If

            For j = 0 To n
                sTemp = sTemp & (y(k, j))
            Next j

            If (Int(k / 6) = k / 6) Then
                sTemp = sTemp & "+ " & writeDFL(dMinY + dIntervalY * 6 * (k / 6)) & vbCrLf
            Else
                sTemp = sTemp & "|" & vbCrLf
            End If
        Next k

        sTemp = sTemp & "     +--------------+--------------+--------------+--------------+ " & vbCrLf
        sTemp = sTemp & "     "
        ' Five X labels, one every 15 columns, line up with the "+" marks in the border.
        For j = 0 To 4
            sTemp = sTemp & writeDAL(15, (dMinX + dIntervalX * 15 * j))
        Next j

        sTemp = sTemp & vbCrLf & vbCrLf & vbCrLf

        sDocu = sDocu + sTemp
    End Sub

    Private Sub testCoefficients()

        Dim sTemp As String
        Dim dT As Double
        Dim ddf As Integer
        Dim dse() As Double   'This is for standard error of the estimate of coefficients 
        Dim ds() As Double    'This is for Student's T
        Dim db() As Double    'This is for coefficients
        Dim dP() As Double    'This is for probability at the right tail
        Dim i As Integer
        Dim bBool As Boolean

        sTemp = ""

        ' Residual degrees of freedom are n - 2 for intercept and slope.
        ddf = iLess - iBetaSu

        ReDim dse(iBetaSu)
        ReDim ds(iBetaSu)
        ReDim db(iBetaSu)
        ReDim dP(iBetaSu)
        bBool = False

        dVar = MSE   '; This is for S. E. of the esimator

        For i = 1 To iBetaSu
            db(i) = dBeta(i, 1)
            ' SE = sqrt(MSE · (X'X)^-1 at the diagonal), t = b / SE, and the two-sided p doubles
            ' the right tail at |t|.
            dse(i) = (dVar * dXtXinverse(i, i)) ^ 0.5
            ds(i) = db(i) / dse(i)
            dP(i) = findRightFromT(Math.Abs(ds(i)), ddf) * 2
        Next i

        sTemp = sTemp & "  TEST FOR THE COEFFICIENTS OF " & sVariables(0)
        sTemp = sTemp & vbCrLf & vbCrLf

        ' After the heading, entry 1 is relabelled so the intercept row reads "Constant".
        sVariables(1) = "Constant"

        sTemp = sTemp & "               |          Coef            SE         T   P(>|T|) " & vbCrLf
        sTemp = sTemp & "    -----------+-------------------------------------------------" & vbCrLf

        For i = 1 To iBetaSu
            sTemp = sTemp & writeStringRight(14, sVariables(i)) & " |"
            sTemp = sTemp & writeDAR(14, db(i))
            sTemp = sTemp & writeDAR(14, dse(i))
            sTemp = sTemp & writeDAR(10, ds(i))
            sTemp = sTemp & writeDoubleRight(10, iDeciP, dP(i))

            ' Coefficients with p above 0.05 are starred, and the footnote is printed only if at
            ' least one is starred.
            If (dP(i) > 0.05) Then
                sTemp = sTemp & " *"
                bBool = True
            Else
                sTemp = sTemp & "  "
            End If

            sTemp = sTemp & vbCrLf
        Next i
        sTemp = sTemp & vbCrLf
        If (bBool = True) Then sTemp = sTemp & "    Alpha = 0.05 (*)" & vbCrLf
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf

        Dim dt025 As Double

        sTemp = sTemp & "  95 PERCENT CONFIDENCE INTERVAL FOR COEFFICIENTS" & vbCrLf & vbCrLf

        ' Interval b ± t·SE with t at right tail 0.025: b = 1.2, SE = 0.1 and t = 2.306 at df 8
        ' give (0.969, 1.431).
        dt025 = findTfromRight(iLess - iBetaSu, 0.025)
        For i = 1 To iBetaSu
            sTemp = sTemp & writeStringRight(12, sVariables(i)) & ": ("
            sTemp = sTemp & writeDD(db(i) - dt025 * dse(i)) & ", "
            sTemp = sTemp & writeDD(db(i) + dt025 * dse(i)) & ")" & vbCrLf
        Next i

        sTemp = sTemp & vbCrLf & vbCrLf
        sDocu = sDocu + sTemp
    End Sub

    ''' <summary>
    ''' Lists each observation's raw X and Y beside the prediction, back-transformed as m + e^Yp.
    ''' </summary>
    Private Sub showDataAndPredict()

        Dim i As Integer
        Dim sTemp As String

        sTemp = ""

        sTemp = sTemp & "  PREDICTED VALUES" & vbCrLf & vbCrLf
        sTemp = sTemp & "     Obs"

        For i = 2 To iBetaSu
            sTemp = sTemp & writeStringRight(12, sVariables(i))
        Next i

        sTemp = sTemp & writeStringRight(13, sVariables(1)) & writeStringRight(15, "Yp") & vbCrLf

        sTemp = sTemp & "    ----"
        For i = 1 To iBetaSu
            sTemp = sTemp & writeSymbol(12, "-")
        Next i

        sTemp = sTemp & writeSymbol(17, "-") & vbCrLf

        For i = 1 To iLess
            sTemp = sTemp & "    " & writeIntegerRight(4, i)
            sTemp = sTemp & writeStringRight(12, dData(1, i).ToString) & " "
            sTemp = sTemp & writeStringRight(12, dData(2, i).ToString)
            sTemp = sTemp & writeDAR(16, dLower + 2.718281828459045# ^ dYp(i, 1)) & vbCrLf
        Next i

        sTemp = sTemp & "    ----"
        For i = 1 To iBetaSu
            sTemp = sTemp & writeSymbol(12, "-")
        Next i

        sTemp = sTemp & writeSymbol(17, "-") & vbCrLf
        sTemp = sTemp & "    Mean"
        ' dMean gives the means of the raw columns, not of the log-transformed Y.
        sTemp = sTemp & writeDAR(12, dMean(1)) & " "
        sTemp = sTemp & writeDAR(12, dMean(2))

        sTemp = sTemp & vbCrLf & vbCrLf

        sDocu = sDocu + sTemp
    End Sub

    ''' <summary>
    ''' Keeps bGraphicMode in step with the box; readValues sets it again on OK.
    ''' </summary>
    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        If (CheckBoxGraphic.Checked = True) Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If
    End Sub

    ''' <summary>
    ''' Draws the title, then samples the curve at 361 X values across a 360 by 360 pixel area
    ''' offset 80 right and 50 down.
    ''' </summary>
    Private Sub graphGraph()
        Dim BB, CC, YY As Double
        Dim DeltaX, DeltaY As Double
        Dim i As Integer
        Dim j, k As Integer

        Dim tx, ty, td As String

        tx = "SIMPLE EXPONENTIAL REGRESSION"
        g.DrawString(tx, dFont, dColor, 40, 10, dFormat)

        j = 80
        k = 50

        DeltaY = dMaxY - dMinY
        DeltaX = dMaxX - dMinX

        CC = DeltaX / 360

        For i = 0 To 360
            BB = dMinX + i * CC
            YY = dLower + 2.718281828459045# ^ (dBeta(1, 1) + dBeta(2, 1) * BB)

            ' Example: BB halfway between MinX and MaxX gives j = 180, drawn at pixel 260.
            j = CInt(((BB - dMinX) / DeltaX) * 360)
            k = CInt(((YY - dMinY) / DeltaY) * 360)

            ' Samples outside the window are skipped, so the curve is clipped where it leaves the
            ' Y range.
            If (j >= 0 And j <= 360) Then
                If (k >= 0 And k <= 360) Then

                    j = j + 80
                    ' Screen y grows downward, so the row is flipped to put larger Y higher.
                    k = 360 - k + 50

                    g.FillEllipse(Brushes.Blue, j, k, 2, 2)
                End If
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Fitted values on the original scale, m + e^(A + Bx); the local dX here is a single X value.
    ''' </summary>
    Private Sub findYHat()
        Dim i As Integer
        Dim dX As Double

        ReDim dYHat(iLess)

        For i = 1 To iLess
            dX = dData(1, i)
            dYHat(i) = dLower + 2.718281828459045# ^ (dBeta(1, 1) + dBeta(2, 1) * dX)
        Next i
    End Sub
End Class
