''' <summary>
''' Runs a multiple linear regression of the last variable in dData on the others, appends a text
''' report to sDocu, and can draw a 3D view. OK_Button_Click drives the whole job. It first computes
''' a variance inflation factor for each predictor by regressing that predictor on the rest, using
''' the same shared matrix routines. It then repeats those routines on the full data for the main
''' fit. Because those routines share state (iBetaSu, dDataForReg, dBeta, dYp, dXtXinverse), the VIF
''' pass must finish before the main fit is set up, and the report steps must follow findBeta and
''' makeYp. graphReady and graphData draw only when there are exactly two predictors.
''' </summary>
Public Class dlgRegMultiLinear
    ''' <summary>
    ''' Holds MSE for the coefficient standard errors in testCoefficients; find95CIofYp declares a
    ''' local dVar array that hides this field.
    ''' </summary>
    Private dVar As Double
    Private bGraphicRegPlane As Boolean
    Private bGraphicData As Boolean
    ''' <summary>
    ''' VIF per predictor, indexed 1 to iGroupSu - 1; index 0 is unused.
    ''' </summary>
    Private dVIF() As Double
    Private kBlack As New Pen(Color.Black, 1)
    Private kGray As New Pen(Color.Gray, 1)
    Private kBlue As New Pen(Color.Blue, 1)
    Private kLightBlue As New Pen(Color.LightBlue, 1)
    Private kRed As New Pen(Color.Red, 1)
    Private kOrange As New Pen(Color.Orange, 1)
    Private dFont As New Font("Courier New", 10)
    Private dColor As New SolidBrush(Color.Black)
    ''' <summary>
    ''' Shared by every DrawString in graphData; its flags are switched to vertical for one label
    ''' and then set back.
    ''' </summary>
    Private dFormat As New StringFormat

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub dlgRegMultiLinear_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Offsets the dialog by half the difference in size between frmMain and this dialog.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
        CheckBoxGraphic.Checked = False
        checkBoxData.Checked = False
        ' The 3D graph needs exactly two predictors plus a response, so with any other count both
        ' boxes stay unchecked and disabled, which keeps both graph flags False in
        ' OK_Button_Click.
        If iGroupSu <> 3 Then
            CheckBoxGraphic.Enabled = False
            checkBoxData.Enabled = False
        End If
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Re-reads the checkboxes so the flags match their final state when OK is pressed.
        Call readValues()
        ' findVIF leaves iBetaSu at iGroupSu - 1 and the shared regression arrays holding its last
        ' auxiliary fit, so the next lines reset iBetaSu and rebuild everything for the main
        ' model.
        Call findVIF()

        iBetaSu = iGroupSu
        Call copyDataForReg()
        Call findMeanOfDataForReg()
        Call makeVarName()
        Call makeTitle()
        Call makeRegPlots()
        Call setMatrixDimension()
        Call setMatrixInitialValues()
        Call findXtX()
        Call findXtY()
        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)
        ' A singular X'X, for example one predictor an exact copy of another, stops here; the
        ' error line is written after the title already appended to sDocu.
        If isExistInverse = False Then
            sDocu = sDocu & "ERROR IN FINDING INVERSE MATRIX" & vbNewLine
            Call writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If
        Call findBeta()
        Call makeYp()
        Call writeMultipleLinearRegEq()
        If iGroupSu = 3 Then
            Call makeRegressionPlane()
        End If
        Call showDataAndYp()
        Call testValidityOfModelWithANOVA()
        Call testCoefficients()
        Call showCorrelations()
        Call find95CIofYp()

        ' Only reachable with iGroupSu = 3, since the checkboxes are disabled otherwise; graphData
        ' reads dBeta(3, 1) and dData(3, ...).
        If bGraphicRegPlane = True Or bGraphicData = True Then
            frmGraph.Show()
            Call graphReady()
            Call graphData()
        End If

        Call writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub
    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        If CheckBoxGraphic.Checked = True Then
            bGraphicRegPlane = True
        Else
            bGraphicRegPlane = False
        End If
    End Sub
    Private Sub checkBoxData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxData.CheckedChanged
        If checkBoxData.Checked = True Then
            bGraphicData = True
        Else
            bGraphicData = False
        End If
    End Sub
    Private Sub readValues()
        If CheckBoxGraphic.Checked = True Then
            bGraphicRegPlane = True
        Else
            bGraphicRegPlane = False
        End If
        If checkBoxData.Checked = True Then
            bGraphicData = True
        Else
            bGraphicData = False
        End If
    End Sub
    ''' <summary>
    ''' Copies variable rows 1 to iBetaSu of dData (predictors first, response in the last row), one
    ''' column per observation; dMeanOfDataForReg is only resized here and filled by
    ''' findMeanOfDataForReg.
    ''' </summary>
    Private Sub copyDataForReg()
        ReDim dDataForReg(iBetaSu, iLess)
        ReDim dMeanOfDataForReg(iBetaSu)
        For u = 1 To iBetaSu
            For v = 1 To iLess
                dDataForReg(u, v) = dData(u, v)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Builds placeholder names: index 0 is the equation pattern used as a report heading, index 1
    ''' is the response slot, and predictors become X1, X2, ... from index 2; with iBetaSu = 3 that
    ''' gives X1 and X2.
    ''' </summary>
    Private Sub makeVarName()
        ReDim sVariables(iBetaSu)
        sVariables(0) = "Y = B0 + B1X1 + B2X2 + ..."
        sVariables(1) = ""
        For u = 2 To iBetaSu
            sVariables(u) = "X" & CStr(u - 1)
        Next
    End Sub
    Private Sub makeTitle()
        sDocu = sDocu & "MULTIPLE LINEAR REGRESSION" & vbNewLine & vbNewLine
    End Sub
    Private Sub makeRegPlots()
        ' One scatter plot per predictor against the response row iBetaSu.
        For u = 1 To iBetaSu - 1
            Call drawScatterPlot(u, iBetaSu, sVariables(u + 1), "Y")
        Next
    End Sub
    ''' <summary>
    ''' dBeta(1, 1) is the intercept and dBeta(v, 1) multiplies column v of dX from 2 on. With betas
    ''' 2, 0.5 and -1, and a row whose columns 2 and 3 hold 4 and 3, Yp = 2 + 2 - 3 = 1.
    ''' </summary>
    Private Sub makeYp()
        For u = 1 To iLess
            dYp(u, 1) = dBeta(1, 1)
            For v = 2 To iBetaSu
                dYp(u, 1) = dYp(u, 1) + dBeta(v, 1) * dX(u, v)
            Next
        Next
    End Sub
    Private Sub writeMultipleLinearRegEq()
        Dim sLine As String = ""
        ' Replaces the placeholders with real names: position u holds predictor u - 1, and
        ' position 1 takes the response name, which is the last group.
        For u = 2 To iGroupSu
            sVariables(u) = sGroupName(u - 1)
        Next
        sVariables(1) = sGroupName(iGroupSu)
        sLine = sLine & "  MULTIPLE LINEAR REGRESSION EQUATION:" & vbNewLine & vbNewLine
        sLine = sLine & "    " & sVariables(1) & " = " & writeDD(dBeta(1, 1))
        For u = 2 To iBetaSu
            ' The sign is printed separately and the magnitude with Math.Abs, so -0.5 appears as "
            ' - 0.5(name)" rather than " + -0.5(name)".
            If dBeta(u, 1) >= 0 Then
                sLine = sLine & " + "
            Else
                sLine = sLine & " - "
            End If
            sLine = sLine & writeDD(Math.Abs(dBeta(u, 1))) & "(" & sVariables(u) & ")"
        Next

        sLine = sLine & vbNewLine & vbNewLine & vbNewLine
        sDocu = sDocu & sLine

    End Sub
    Private Sub showDataAndYp()
        Dim u, v As Integer
        Dim sLine As String = ""
        sLine = sLine & "  PREDICTED VALUES" & vbNewLine & vbNewLine
        sLine = sLine & "     Obs"
        ' Columns follow sVariables order: predictors from position 2, then the response from
        ' position 1. This matches dX columns 2 on, dY and dYp below.
        For u = 2 To iBetaSu
            sLine = sLine & writeStringRight(12, sVariables(u))
        Next
        sLine = sLine & writeStringRight(12, sVariables(1)) & writeSymbol(14, " ") & "Yp" & vbNewLine

        sLine = sLine & "    ----"
        For u = 1 To iBetaSu
            sLine = sLine & writeSymbol(12, "-")
        Next
        sLine = sLine & writeSymbol(17, "-") & vbNewLine

        For u = 1 To iLess
            sLine = sLine & "    " & writeIntegerRight(4, u)
            For v = 2 To iBetaSu
                sLine = sLine & writeStringRight(12, dX(u, v).ToString)
            Next
            sLine = sLine & writeStringRight(12, dY(u, 1).ToString) & writeDAR(16, dYp(u, 1)) & vbNewLine
        Next

        sLine = sLine & "    ----"
        For u = 1 To iBetaSu
            sLine = sLine & writeSymbol(12, "-")
        Next
        sLine = sLine & writeSymbol(17, "-") & vbNewLine

        ' Means follow dDataForReg row order, predictors first and the response last, so they line
        ' up under the same columns; the Yp column gets no mean.
        sLine = sLine & "    Mean"
        For u = 1 To iBetaSu
            sLine = sLine & writeDAR(12, dMeanOfDataForReg(u))
        Next
        sLine = sLine & vbNewLine
        sLine = sLine & vbNewLine

        sDocu = sDocu & sLine
    End Sub
    Private Sub testCoefficients()
        Dim sLine As String = ""
        Dim u, v As Integer
        Dim tDist, SumT, SEbeta(), Beta(), TstatBeta(), PValueBeta() As Double
        ' Residual degrees of freedom: observations minus fitted coefficients, intercept included.
        Dim df As Integer = iLess - iBetaSu

        ReDim Beta(iBetaSu), SEbeta(iBetaSu), TstatBeta(iBetaSu), PValueBeta(iBetaSu)
        dVar = MSE
        For u = 1 To iBetaSu
            Beta(u) = dBeta(u, 1)
            ' Each coefficient's standard error is sqrt(MSE times the matching diagonal entry of
            ' (X'X)^-1). The t statistic divides by it, and the two-sided p-value doubles the
            ' right tail at |t|.
            SEbeta(u) = Math.Pow(dVar * dXtXinverse(u, u), 0.5)
            TstatBeta(u) = Beta(u) / SEbeta(u)
            PValueBeta(u) = findRightFromT(Math.Abs(TstatBeta(u)), df) * 2
        Next

        sLine = sLine & "  TEST FOR THE COEFFICIENTS OF " & sVariables(0)
        sLine = sLine & vbNewLine & vbNewLine

        ' Position 1 is relabelled Constant for this table and for later ones.
        sVariables(1) = "Constant"
        sLine = sLine & "               |          Coef            SE         T   P(>|T|)     VIF " & vbNewLine
        sLine = sLine & "    -----------+---------------------------------------------------------" & vbNewLine
        For u = 1 To iBetaSu
            sLine = sLine & writeStringRight(14, sVariables(u)) & " |"
            sLine = sLine & writeDAR(14, Beta(u))
            sLine = sLine & writeDAR(14, SEbeta(u))
            sLine = sLine & writeDAR(10, TstatBeta(u))
            sLine = sLine & writeDoubleRight(10, iDeciP, PValueBeta(u))
            ' The intercept row has no VIF; predictor row u shows dVIF(u - 1).
            If u > 1 Then
                sLine = sLine & writeDoubleRight(8, 2, dVIF(u - 1))
            End If
            sLine = sLine & vbNewLine
        Next
        sLine = sLine & vbNewLine
        sLine = sLine & "    (VIF: Variance Inflation Factor)" & vbNewLine
        sLine = sLine & vbNewLine
        sLine = sLine & vbNewLine
        sLine = sLine & "  95 PERCENT CONFIDENCE INTERVAL FOR COEFFICIENTS" & vbNewLine & vbNewLine

        ' Each interval is beta plus or minus the t value with 2.5 percent in the right tail at
        ' df; for beta 2, SE 0.5 and t 2.1 it is (0.95, 3.05).
        SumT = findTfromRight(iLess - iBetaSu, 0.025)
        For u = 1 To iBetaSu
            sLine = sLine & writeStringRight(12, sVariables(u)) & ": ("
            sLine = sLine & writeDD(Beta(u) - SumT * SEbeta(u)) & ", "
            sLine = sLine & writeDD(Beta(u) + SumT * SEbeta(u)) & ")" & vbNewLine
        Next
        sLine = sLine & vbNewLine & vbNewLine
        sDocu = sDocu & sLine

    End Sub
    Private Sub find95CIofYp()
        Dim sLine As String = ""
        Dim u, v, w As Integer
        Dim MeanY, SumT, SumX, UpperCI, LowerCI As Double
        SumT = findTfromRight(iLess - iBetaSu, 0.025)
        Dim ei, eiXtXiei As Double
        ' Local dVar hides the field and holds the coefficient covariance estimate MSE * (X'X)^-1.
        Dim dVar(iBetaSu, iBetaSu), ei_vector() As Double
        ReDim ei_vector(iBetaSu)
        For u = 1 To iBetaSu
            For v = 1 To iBetaSu
                dVar(u, v) = MSE * dXtXinverse(u, v)
            Next
        Next
        sLine = sLine & "  95% CONFIDENCE INTERVAL FOR Yp" & vbNewLine
        sLine = sLine & vbNewLine

        ' iLen sets each column width; predictor names come first and Y last, matching the values
        ' printed per row below.
        For u = 2 To iBetaSu
            sLine = sLine & writeStringRight(iLen(u - 1) + 4, sVariables(u))
        Next
        sLine = sLine & writeStringRight(iLen(iBetaSu) + 4, "Y")
        sLine = sLine & "        95% CI FOR Yp" & vbNewLine
        sLine = sLine & vbNewLine
        For w = 1 To iLess
            'start to find (x0t)xtXinverse(t,x0)
            SumX = 0
            ' x0 is (1, predictor values of observation w); the leading 1 pairs with the
            ' intercept.
            For u = 1 To iBetaSu - 1
                ei_vector(u + 1) = dData(u, w)
            Next
            ei_vector(1) = 1
            For u = 1 To iBetaSu
                For v = 1 To iBetaSu
                    ' Uses the symmetry of the covariance matrix: diagonal terms count once and
                    ' each lower-triangle term twice, so skipping the upper triangle still gives
                    ' x0' V x0.
                    If u = v Then
                        SumX = SumX + Math.Pow(ei_vector(u), 2) * dVar(u, u)
                    ElseIf u > v Then
                        SumX = SumX + 2 * ei_vector(u) * ei_vector(v) * dVar(u, v)
                    Else
                        'do nothing
                    End If
                Next
            Next
            'finished (x0t)xtXinverse(t,x0) as ei_vector(u) (u,v) ei_vector(v)

            UpperCI = SumT * Math.Pow(SumX, 0.5)
            ' UpperCI now holds the half-width t * sqrt(x0' V x0): with t 2.2 and a quadratic form
            ' of 0.25 it is 1.1, so Yp = 10 prints (8.9, 11.1). SumX is cleared for the next
            ' observation.
            SumX = 0
            ' Prints every variable of observation w, the response included as the last row.
            For u = 1 To iBetaSu
                sLine = sLine & writeStringRight(iLen(u) + 4, dData(u, w).ToString)
            Next
            sLine = sLine & writeDAR(12, dYp(w, 1))

            sLine = sLine & " +- " & writeDouble(iDeci, UpperCI)

            LowerCI = dYp(w, 1) - UpperCI
            UpperCI = dYp(w, 1) + UpperCI
            sLine = sLine & " or (" & writeDouble(iDeci, LowerCI) & ", " & writeDouble(iDeci, UpperCI) & ")"
            ' Marks with * any observation whose observed response lies outside the interval for
            ' its mean fitted value.
            If dData(iBetaSu, w) < LowerCI Or dData(iBetaSu, w) > UpperCI Then
                sLine = sLine & " *" & vbNewLine
            Else
                sLine = sLine & "  " & vbNewLine
            End If
        Next

        sLine = sLine & vbNewLine & vbNewLine
        sDocu = sDocu & sLine
    End Sub
    Private Sub findVIF()
        ' Here iBetaSu counts predictors only; each auxiliary regression uses one predictor as the
        ' response and the other iBetaSu - 1 as regressors, so the real response never enters.
        iBetaSu = iGroupSu - 1
        ReDim dVIF(iBetaSu)

        ReDim dDataForReg(iBetaSu, iLess)
        ReDim dMeanOfDataForReg(iBetaSu)
        Dim u, v, w As Integer
        Dim iSw As Integer = 0
        Dim SSE, dSS, dSSr, Rsq As Double
        SSE = 0
        dSSr = 0
        Rsq = 0
        ' For predictor w, the other predictors fill rows 1 to iBetaSu - 1 in their original order
        ' and predictor w goes to the last row, which the regression routines treat as the
        ' response. With three predictors and w = 2, the rows become predictor 1, predictor 3,
        ' predictor 2.
        For w = 1 To iBetaSu
            For u = 1 To iBetaSu
                If w = u Then
                    For v = 1 To iLess
                        dDataForReg(iBetaSu, v) = dData(u, v)
                    Next
                Else
                    iSw = iSw + 1
                    For v = 1 To iLess
                        dDataForReg(iSw, v) = dData(u, v)
                    Next
                End If
            Next
            ' iSw restarts so the next predictor's copy fills from row 1 again.
            iSw = 0
            Call findMeanOfDataForReg()
            Call setMatrixDimension()
            Call setMatrixInitialValues()
            Call findXtX()
            Call findXtY()
            dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)
            Call findBeta()
            Call makeYp()
            SSE = 0
            dSS = 0
            dSSr = 0
            ' SSE here is the total sum of squares about the auxiliary response's mean and dSS the
            ' regression sum of squares, so Rsq = dSS / SSE is the auxiliary R squared.
            For u = 1 To iLess
                SSE = SSE + (dY(u, 1) - dMeanOfDataForReg(iBetaSu)) ^ 2
                dSS = dSS + (dYp(u, 1) - dMeanOfDataForReg(iBetaSu)) ^ 2
                dSSr = dSSr + (dY(u, 1) - dYp(u, 1)) ^ 2
            Next
            Rsq = dSS / SSE
            ' VIF = 1 / (1 - R squared), so an R squared of 0.8 gives 5; an R squared of exactly 1
            ' divides by zero and yields infinity in Double arithmetic.
            dVIF(w) = 1 / (1 - Rsq)
        Next
    End Sub
    ''' <summary>
    ''' Builds a VIF table with one row per sVariables entry from 1 to iGroupSu, leaving the
    ''' Constant row blank; values use width 5 with 2 decimals.
    ''' </summary>
    Private Sub showVIF()
        Dim sLine As String = ""
        sLine = sLine & "  Variance Inflation Factor (VIF)" & vbNewLine
        sLine = sLine & vbNewLine

        sVariables(1) = "Constant"
        sLine = sLine & "     Variables |   VIF " & vbNewLine
        sLine = sLine & "    -----------+-------" & vbNewLine
        For u = 1 To iGroupSu
            sLine = sLine & writeStringRight(14, sVariables(u)) & " | "
            If u > 1 Then
                sLine = sLine & writeDoubleRight(5, 2, dVIF(u - 1))
            End If
            sLine = sLine & vbNewLine
        Next
        sLine = sLine & vbNewLine
        sLine = sLine & vbNewLine

        sDocu = sDocu & sLine
    End Sub
    Private Sub graphReady()
        frmGraph.PictureBox1.Width = Screen.PrimaryScreen.Bounds.Width
        frmGraph.PictureBox1.Height = 1000
        ' Disposes the previous Graphics and Bitmap before making new ones, so repeated runs do
        ' not keep old GDI objects alive.
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height)
        g = Graphics.FromImage(b)
        frmGraph.PictureBox1.Image = b
        g.Clear(Color.White)
    End Sub
    Private Sub graphData()
        Dim u, v, w, extremePdataPointX, extremePdataPointY As Integer
        Dim dX, dY, dZ As Double
        Dim newX, newY As Integer
        Dim xThirdPoint, yThirdPoint As Integer

        ' Oblique view of a box. The front corner (280, 530) is where both predictors are at their
        ' minimum. The edge to (580, 430) is the first predictor, the edge to (80, 430) is the
        ' second, and the vertical from (80, 430) up to (80, 180) is the response.
        Dim xOriginalPoint As Integer = 280
        Dim yOriginalPoint As Integer = 530
        Dim xFinalPoint As Integer = 580
        Dim yFinalPoint As Integer = 430
        Dim xTheOther As Integer = 80
        Dim yTheOther As Integer = 430
        Dim xThirdGroup As Integer = 80
        Dim yThirdGroup As Integer = 180

        g.DrawLine(kBlack, xThirdGroup, yThirdGroup, xTheOther, yTheOther)
        g.DrawLine(kBlack, xTheOther, yTheOther, xOriginalPoint, yOriginalPoint)
        g.DrawLine(kBlack, xOriginalPoint, yOriginalPoint, xFinalPoint, yFinalPoint)

        g.DrawLine(kBlack, xTheOther, yTheOther, xTheOther + (xFinalPoint - xOriginalPoint), yTheOther + (yFinalPoint - yOriginalPoint))
        g.DrawLine(kBlack, xThirdGroup + (xFinalPoint - xOriginalPoint), yThirdGroup + (yFinalPoint - yOriginalPoint), xTheOther + (xFinalPoint - xOriginalPoint), yTheOther + (yFinalPoint - yOriginalPoint))
        g.DrawLine(kBlack, xTheOther + (xFinalPoint - xOriginalPoint), yTheOther + (yFinalPoint - yOriginalPoint), xFinalPoint, yFinalPoint)

        g.DrawLine(kBlack, xFinalPoint, yFinalPoint, xFinalPoint, yFinalPoint - (yTheOther - yThirdGroup))
        g.DrawLine(kBlack, xOriginalPoint, yOriginalPoint, xOriginalPoint, yOriginalPoint - (yTheOther - yThirdGroup))

        Dim distX, distY, distXtheOther, distYtheOther As Object
        Dim distZ
        Dim xStringThird, yStringThird As Integer
        ' Per-tenth steps along each axis: 30 and 10 pixels for the first predictor, 20 and 10 for
        ' the second, and 25 vertically. They place the eleven tick marks and scale every point
        ' below.
        distX = CInt((xFinalPoint - xOriginalPoint) / 10)
        distY = CInt((yOriginalPoint - yFinalPoint) / 10)
        'graphic value with distX, distY below are used to show the value of X1, X2 under this value
        distXtheOther = CInt((xOriginalPoint - xTheOther) / 10)
        distYtheOther = CInt((yOriginalPoint - yTheOther) / 10)
        distZ = CInt((yTheOther - yThirdGroup) / 10)
        For u = 0 To 10
            Call g.DrawLine(kBlack, xOriginalPoint + u * distX, yOriginalPoint - u * distY, xOriginalPoint + u * distX - 6, yOriginalPoint - u * distY - 3)
            Call g.DrawLine(kBlack, xTheOther + u * distXtheOther, yTheOther + u * distYtheOther, xTheOther + u * distXtheOther + 6, yTheOther + u * distYtheOther - 2)
            Call g.DrawLine(kBlack, xThirdGroup, yThirdGroup + u * distZ, xThirdGroup + 6, yThirdGroup + u * distZ - 2)
        Next

        'drawing regression plane
        Dim Bv(10, 10), Bmax, Bmin As Double
        ' Evaluates the fitted plane on an 11 by 11 grid spanning each predictor's dMin to dMax,
        ' to find the plane's lowest and highest values.
        For u = 0 To 10
            For w = 0 To 10
                dX = dMin(1) + (dMax(1) - dMin(1)) / 10 * u
                dY = dMin(2) + (dMax(2) - dMin(2)) / 10 * w
                Bv(u, w) = dBeta(1, 1) + dBeta(2, 1) * dX + dBeta(3, 1) * dY
            Next
        Next

        Bmax = Bv(0, 0)
        Bmin = Bv(0, 0)
        For u = 0 To 10
            For w = 0 To 10
                If Bv(u, w) > Bmax Then Bmax = Bv(u, w)
                If Bv(u, w) < Bmin Then Bmin = Bv(u, w)
            Next
        Next

        ' Widens the vertical range to include the observed response as well, so both the points
        ' and the plane fit inside the box.
        If dMax(3) > Bmax Then Bmax = dMax(3)
        If dMin(3) < Bmin Then Bmin = dMin(3)

        For u = 1 To iLess
            ' Each predictor is scaled to 0..1 by its own dMin and dMax, and the response by the
            ' plane's Bmin and Bmax, so each pair needs its maximum greater than its minimum.
            ' An equal pair gives NaN, and converting that to a pixel Integer throws.
            xStringThird = xOriginalPoint + (((dData(1, u) - dMin(1)) / (dMax(1) - dMin(1))) * distX * 10)
            yStringThird = yOriginalPoint - (((dData(1, u) - dMin(1)) / (dMax(1) - dMin(1))) * distY * 10)

            extremePdataPointX = xOriginalPoint - (((dData(2, u) - dMin(2)) / (dMax(2) - dMin(2))) * distXtheOther * 10)
            extremePdataPointY = yOriginalPoint - (((dData(2, u) - dMin(2)) / (dMax(2) - dMin(2))) * distYtheOther * 10)

            xThirdPoint = xThirdGroup
            yThirdPoint = yTheOther - (((dData(3, u) - Bmin) / (Bmax - Bmin)) * distZ * 10)

            ' Moves from the first-predictor position back along the second-predictor axis, then
            ' up by the scaled response. With both predictor fractions at 0.5 and a response
            ' fraction of 0.4, xStringThird is 430 and yStringThird 480, giving newX = 430 - 100 =
            ' 330 and newY = 480 - 50 - 100 = 330. The drop line ends at the floor point (330,
            ' 430).
            newX = xStringThird - (xOriginalPoint - extremePdataPointX)
            newY = yStringThird - (yOriginalPoint - extremePdataPointY) - (yTheOther - yThirdPoint)
            ' Observations above their fitted value are hollow red with an orange drop line; all
            ' others, ties included, are filled blue with a light blue line.
            If bGraphicData = True Then
                If dData(3, u) > dYp(u, 1) Then     'data greater than regressed plane
                    g.DrawEllipse(kRed, newX - 3, newY - 3, 6, 6)
                    g.DrawLine(kOrange, newX, newY, newX, yStringThird - (yOriginalPoint - extremePdataPointY))
                Else
                    g.FillEllipse(Brushes.Blue, newX - 3, newY - 3, 6, 6)
                    g.DrawLine(kLightBlue, newX, newY, newX, yStringThird - (yOriginalPoint - extremePdataPointY))
                End If
            End If
        Next


        Dim x1 As Integer
        Dim x2 As Integer
        Dim x3 As Integer
        Dim Bline(10, 10, 2) As Integer
        'Bline(0..10,0..10,1) is x coordinates of point
        'Bline(0..10,0..10,2) is y coordinates of point
        For u = 0 To 10
            For w = 0 To 10
                dX = dMin(1) + (dMax(1) - dMin(1)) / 10 * u
                dY = dMin(2) + (dMax(2) - dMin(2)) / 10 * w
                dZ = dBeta(1, 1) + dBeta(2, 1) * dX + dBeta(3, 1) * dY
                ' Same projection as the data points: u steps along the first predictor, w along
                ' the second, and the plane height is scaled over the same Bmin to Bmax range
                ' across 250 pixels.
                x1 = xOriginalPoint + u * distX - w * distXtheOther
                x2 = yOriginalPoint - u * distY - w * distYtheOther
                x3 = x2 - CInt((dZ - Bmin) / (Bmax - Bmin) * (yTheOther - yThirdGroup))
                Bline(u, w, 1) = x1
                Bline(u, w, 2) = x3


            Next
        Next


        ' Draws the grid as gray polylines, first along the second predictor for each u, then
        ' along the first predictor for each w.
        If bGraphicRegPlane = True Then
            For u = 0 To 10
                For w = 1 To 10
                    g.DrawLine(kGray, Bline(u, w - 1, 1), Bline(u, w - 1, 2), Bline(u, w, 1), Bline(u, w, 2))

                Next
            Next
            For w = 0 To 10
                For u = 1 To 10
                    g.DrawLine(kGray, Bline(u - 1, w, 1), Bline(u - 1, w, 2), Bline(u, w, 1), Bline(u, w, 2))
                Next
            Next
        End If


        g.DrawString("MULTIPLE LINEAR REGRESSION (WITHOUT INTERACTION)", dFont, dColor, xThirdGroup - 30, yThirdGroup - 120, dFormat)
        g.DrawString(sGroupName(1), dFont, dColor, xOriginalPoint + 200, yOriginalPoint - 50, dFormat)
        g.DrawString(writeStringRight(20, sGroupName(2)), dFont, dColor, xOriginalPoint - 300, yOriginalPoint - 50, dFormat)
        ' dFormat is a shared field, so the vertical flag is set only for the response label and
        ' replaced right after.
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(sGroupName(3), dFont, dColor, xThirdGroup - 30, yThirdGroup + 100, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl

        ' Axis end labels use each predictor's data range and, vertically, the widened Bmin to
        ' Bmax range.
        g.DrawString(wDD(dMin(1)), dFont, dColor, xOriginalPoint + 20, yOriginalPoint, dFormat)
        g.DrawString(wDD(dMax(1)), dFont, dColor, xFinalPoint + 20, yFinalPoint, dFormat)
        g.DrawString(wDD(dMin(2)), dFont, dColor, xOriginalPoint - 30, yOriginalPoint + 5, dFormat)
        g.DrawString(wDD(dMax(2)), dFont, dColor, xTheOther - 30, yTheOther + 5, dFormat)
        g.DrawString(wDD(Bmin, 2), dFont, dColor, xTheOther - 65, yTheOther - 10, dFormat)
        g.DrawString(wDD(Bmax, 2), dFont, dColor, xThirdGroup - 65, yThirdGroup - 10, dFormat)

        ' Legend swatches repeat the marker styles used for points above and below the plane.
        g.DrawLine(kOrange, xTheOther + 3, yOriginalPoint + 30, xTheOther + 3, yOriginalPoint + 45)
        g.DrawEllipse(kRed, xTheOther, yOriginalPoint + 27, 6, 6)
        g.DrawString(": data point above the regression surface", dFont, dColor, xTheOther + 10, yOriginalPoint + 30, dFormat)

        g.DrawLine(kLightBlue, xTheOther + 3, yOriginalPoint + 50, xTheOther + 3, yOriginalPoint + 65)
        g.FillEllipse(Brushes.Blue, xTheOther, yOriginalPoint + 47, 6, 6)
        g.DrawString(": data point below the regression surface", dFont, dColor, xTheOther + 10, yOriginalPoint + 50, dFormat)

    End Sub
End Class
