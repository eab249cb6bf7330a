' Fits a linear regression by the normal equations and appends the equation, ANOVA, coefficient
' tests, intervals and a text surface map to the shared report string sDocu. Predictor rows
' 1..iBetaSu-1 and a response row iBetaSu of dDataForReg flow through makeRegEquation into X, X'X,
' its inverse, dBeta and the fitted values dYp, all held in shared arrays. The ANOVA routines then
' derive SST, SSR, SSE and MSE from dY and dYp and copy MSE into dVar. testCoefficients and the Yp
' interval routines read those values together with dXtXinverse, so the fit and an ANOVA pass must
' run before them. For two predictors, makeRegressionPlane renders the fitted surface on a 25 by
' 61 character grid.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VB = Microsoft.VisualBasic
Module modRegMulti
    ''' <summary>
    ''' Fitted response on a grid: row i steps X2 from dMin(2) to dMax(2) in 24 equal steps, column
    ''' j steps X1 from dMin(1) to dMax(1) in 60 steps.
    ''' </summary>
    Dim dYhigh(24, 60) As Double
    ''' <summary>
    ''' Same grid as text: a band digit 0..9 from findiYhigh, replaced by "*" or "-" where an
    ''' observation falls.
    ''' </summary>
    Dim sYhigh(24, 60) As String
    ''' <summary>
    ''' Set True by findiYhigh when the grid cannot be banded; makeRegressionPlane then prints an
    ''' error and draws nothing.
    ''' </summary>
    Dim isNoEquation As Boolean = False
    Dim dYHighMax As Double
    Dim dYHighMin As Double
    Dim d95LowHigh(,) As Double
    ''' <summary>
    ''' Copy of MSE from the last ANOVA pass; testCoefficients builds coefficient standard errors
    ''' from it.
    ''' </summary>
    Dim dVar As Double
    ''' <summary>
    ''' Filled at the end of testCoefficients; for iWhich = 2 this holds A = e^ln A, not the fitted
    ''' log value.
    ''' </summary>
    Dim dIntercept As Double
    Dim dSlope As Double

    ''' <summary>
    ''' Averages each row of dDataForReg over the first iLess observations;
    ''' dMeanOfDataForReg(iBetaSu) is the mean of Y, which the ANOVA sums use. For example, Y values
    ''' 2, 4, 6 give a mean of 4. An iLess of zero divides by zero.
    ''' </summary>
    Sub findMeanOfDataForReg()
        Dim dSum(iBetaSu) As Double
        Dim i, j As Integer

        For i = 1 To iBetaSu
            dSum(i) = 0.0#
            For j = 1 To iLess
                dSum(i) = dSum(i) + dDataForReg(i, j)
            Next

            dMeanOfDataForReg(i) = dSum(i) / iLess
        Next

    End Sub


    ''' <summary>
    ''' Solves beta = (X'X)^-1 X'Y. The steps must run in this order because each one reads the
    ''' arrays the previous one filled. If the inverse fails, dBeta and dYp are left as freshly
    ''' zeroed arrays.
    ''' </summary>
    Sub makeRegEquation()
        setMatrixDimension()
        setMatrixInitialValues()
        findXtX()
        findXtY()
        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)
        If isExistInverse = False Then
            sDocu &= "ERROR IN FINDING INVERSE MATRIX" & vbCrLf
            Exit Sub
        End If
        findBeta()
        makeYp()

    End Sub


    ''' <summary>
    ''' All arrays are used 1-based, so index 0 of every dimension stays unused; ReDim also clears
    ''' any earlier fit.
    ''' </summary>
    Sub setMatrixDimension()
        ReDim dX(iLess, iBetaSu)
        ReDim dXt(iBetaSu, iLess)
        ReDim dXtX(iBetaSu, iBetaSu)
        ReDim dXtXinverse(iBetaSu, iBetaSu)
        ReDim dY(iLess, 1)
        ReDim dXtY(iBetaSu, 1)
        ReDim dBeta(iBetaSu, 1)
        ReDim dYp(iLess, 1)
        ReDim d95LowHigh(iLess, 2)
    End Sub


    ''' <summary>
    ''' Row 1 of X' is all ones, so dBeta(1) becomes the intercept. Rows 2..iBetaSu copy predictor
    ''' rows 1..iBetaSu-1, and Y is taken from row iBetaSu. With one predictor, row 1 of dDataForReg
    ''' is x and row 2 is y.
    ''' </summary>
    Sub setMatrixInitialValues()
        Dim i, j As Integer

        For j = 1 To iLess
            dXt(1, j) = 1
        Next

        For i = 2 To iBetaSu
            For j = 1 To iLess
                dXt(i, j) = dDataForReg(i - 1, j)
            Next
        Next

        For i = 1 To iBetaSu
            For j = 1 To iLess
                dX(j, i) = dXt(i, j)
            Next
        Next

        For i = 1 To iLess
            dY(i, 1) = dDataForReg(iBetaSu, i)
        Next

    End Sub


    ''' <summary>
    ''' Plain triple loop for the iBetaSu by iBetaSu product X'X; each entry sums over the iLess
    ''' observations.
    ''' </summary>
    Sub findXtX()
        Dim i, j, k As Integer

        For i = 1 To iBetaSu
            For j = 1 To iBetaSu
                dXtX(i, j) = 0.0F
                For k = 1 To iLess
                    dXtX(i, j) = dXtX(i, j) + dXt(i, k) * dX(k, j)
                Next
            Next
        Next

    End Sub


    ''' <summary>
    ''' Column vector X'Y, which findBeta multiplies by the inverse.
    ''' </summary>
    Sub findXtY()
        Dim i, j As Integer

        For i = 1 To iBetaSu
            dXtY(i, 1) = 0
            For j = 1 To iLess
                dXtY(i, 1) = dXtY(i, 1) + dXt(i, j) * dY(j, 1)
            Next
        Next

    End Sub


    ''' <summary>
    ''' Gives findXtXinverse its starting matrix: the row operations it applies to dXtX are mirrored
    ''' on dXtXinverse, so the result is the inverse only if dXtXinverse starts as the identity.
    ''' </summary>
    Sub setInverseAsIdentity()
        Dim i, j As Integer

        For i = 1 To iBetaSu
            For j = 1 To iBetaSu
                If i = j Then
                    dXtXinverse(i, j) = 1.0#
                Else
                    dXtXinverse(i, j) = 0.0#
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Gauss-Jordan elimination done in place. It turns dXtX into the identity, destroying X'X, and
    ''' turns dXtXinverse into the inverse. Worked example: [[2,1],[1,1]] first becomes
    ''' [[1,0.5],[0,0.5]], then the identity, while the mirrored side ends as [[1,-1],[-1,2]], which
    ''' is the inverse.
    ''' </summary>
    Sub findXtXinverse()
        Dim Diag As Double
        Dim multipl As Double
        Dim iLine As Integer
        Dim iRow As Integer
        Dim j As Integer

        For iLine = 1 To iBetaSu
            ' A zero pivot is repaired by adding the first later row that has a nonzero entry in
            ' this column; if no such row exists, the pivot stays zero.
            If dXtX(iLine, iLine) = 0.0# Then
                For j = iLine + 1 To iBetaSu
                    If dXtX(j, iLine) <> 0.0# Then
                        For iRow = 1 To iBetaSu
                            dXtX(iLine, iRow) = dXtX(iLine, iRow) + dXtX(j, iRow)
                            dXtXinverse(iLine, iRow) = dXtXinverse(iLine, iRow) + dXtXinverse(j, iRow)
                        Next
                        Exit For
                    End If
                Next
            End If

            ' Divides the row by its pivot so the pivot becomes 1.
            Diag = dXtX(iLine, iLine)
            For iRow = 1 To iBetaSu
                dXtX(iLine, iRow) = dXtX(iLine, iRow) / Diag
                dXtXinverse(iLine, iRow) = dXtXinverse(iLine, iRow) / Diag
            Next

            ' Re-read after normalising, so Diag is 1 here, and each other row becomes row minus
            ' multipl times the pivot row, which zeroes this column.
            Diag = dXtX(iLine, iLine)
            For iRow = 1 To iBetaSu
                If iRow = iLine Then
                Else
                    multipl = dXtX(iRow, iLine)
                    For j = 1 To iBetaSu
                        dXtX(iRow, j) = Diag * dXtX(iRow, j) - multipl * dXtX(iLine, j)
                        dXtXinverse(iRow, j) = Diag * dXtXinverse(iRow, j) - multipl * dXtXinverse(iLine, j)
                    Next
                End If
            Next

        Next

        isExistInverse = True

        ' A zero left on the diagonal means the matrix is singular, so isExistInverse is set
        ' False. Otherwise each row is divided by its diagonal again, which leaves rows that are
        ' already normalised unchanged.
        For iLine = 1 To iBetaSu
            If dXtX(iLine, iLine) = 0 Then
                isExistInverse = False
                Exit Sub
            End If
            Diag = dXtX(iLine, iLine)
            For j = 1 To iBetaSu
                dXtX(iLine, j) = dXtX(iLine, j) / Diag
                dXtXinverse(iLine, j) = dXtXinverse(iLine, j) / Diag
            Next
        Next

    End Sub

    ''' <summary>
    ''' beta = (X'X)^-1 * X'Y, taken one row at a time.
    ''' </summary>
    Sub findBeta()
        Dim i, j As Integer
        Dim add As Double

        For i = 1 To iBetaSu
            dBeta(i, 1) = 0.0#
            For j = 1 To iBetaSu
                add = dXtXinverse(i, j) * dXtY(j, 1)
                dBeta(i, 1) = dBeta(i, 1) + add
            Next
        Next

    End Sub

    ''' <summary>
    ''' Signs are written separately and the coefficients as absolute values, so a slope of -2 reads
    ''' "- 2 * name" instead of "+ -2". The second form lists every coefficient, the intercept
    ''' included, in scientific "E" notation.
    ''' </summary>
    Private Sub writeRegEq()
        Dim i As Integer
        Dim sBuf As String

        sBuf = ""
        sBuf = sBuf + "REGRESSION EQUATION:" & vbCrLf & vbCrLf
        sBuf = sBuf + " y = " & writeDouble(iDeci, dBeta(1, 1))
        For i = 2 To iBetaSu
            If dBeta(i, 1) >= 0.0# Then
                sBuf = sBuf + " + "
            Else
                sBuf = sBuf + " - "
            End If

            sBuf = sBuf & writeDouble(iDeci, Abs(dBeta(i, 1))) & " * " & sVariables(i)
        Next
        sBuf = sBuf + " or " & vbCrLf
        sBuf = sBuf + " y ="
        For i = 1 To iBetaSu
            If dBeta(i, 1) >= 0.0# Then
                sBuf = sBuf + " + "
            Else
                sBuf = sBuf + " - "
            End If
            sBuf = sBuf + Abs(dBeta(i, 1)).ToString("E") & " " & sVariables(i)
        Next

        sBuf = sBuf + vbCrLf + vbCrLf + vbCrLf

        sDocu = sDocu + sBuf
    End Sub

    ''' <summary>
    ''' Model ln(M/y - 1) = b0 + b1 x, where M is dMaxofYInSigmoidReg. Solving for y gives M / (1 +
    ''' e^(b0 + b1 x)), which equals M / (1 + K * A^x) with K = e^b0 and A = e^b1. For example, b0 =
    ''' ln 2 gives K = 2.
    ''' </summary>
    Private Sub writeRegEqForSigmoid()
        Dim sBuf As String
        Dim dMaxofRand, dKof, dAofb As Double

        sBuf = ""
        sBuf = sBuf + "SIGMOID REGRESSION EQUATION:" & vbCrLf & vbCrLf
        dMaxofRand = dMaxofYInSigmoidReg
        dKof = Math.E ^ dBeta(1, 1)
        dAofb = Math.E ^ dBeta(2, 1)

        sBuf = sBuf & "  ln(" & writeDouble(iDeci, dMaxofRand)
        sBuf = sBuf & " / y - 1) = " & writeDouble(iDeci, dBeta(1, 1))
        ' Only a positive slope gets " + ". Otherwise just a space is written before the number.
        If dBeta(2, 1) > 0.0# Then
            sBuf = sBuf + " + "
        Else
            sBuf = sBuf + " "
        End If
        sBuf = sBuf & writeDouble(iDeci, dBeta(2, 1)) & "x  or " & vbCrLf

        sBuf = sBuf + "  y = "
        ' A positive dConstForSigmoid is printed as a subtracted offset in front of the sigmoid
        ' term.
        If dConstForSigmoid > 0.0# Then
            sBuf = sBuf & "-" & writeDouble(iDeci, dConstForSigmoid) & " + "
        End If

        sBuf = sBuf & writeDouble(iDeci, dMaxofRand) & " / (1 + e ^ (" & writeDouble(iDeci, dBeta(1, 1))
        If dBeta(2, 1) > 0.0# Then
            sBuf = sBuf + " + "
        Else
            sBuf = sBuf + " "
        End If
        sBuf = sBuf & writeDouble(iDeci, dBeta(2, 1)) & " x)"

        sBuf = sBuf + " or " & vbCrLf
        sBuf = sBuf + "  y = "
        If dConstForSigmoid > 0.0# Then
            sBuf = sBuf & "-" & writeDouble(iDeci, dConstForSigmoid) & " + "
        End If
        sBuf = sBuf & writeDouble(iDeci, dMaxofRand) & " / (1 + " & writeDouble(iDeci, dKof) & " * " & writeDouble(iDeci, dAofb) & " ^ x)"
        sBuf = sBuf + vbCrLf + vbCrLf + vbCrLf

        sDocu = sDocu & sBuf
    End Sub

    ''' <summary>
    ''' Model ln y = b0 + b1 x, printed three ways: the log form, y = e^(b0 + b1 x), and y = K * A^x
    ''' with K = e^b0 and A = e^b1. For example, b0 = ln 3 and b1 = ln 2 print as y = 3 * 2^x.
    ''' </summary>
    Private Sub writeRegEqForExp()
        Dim sBuf As String
        Dim dKof, dAofb, dAofBforln, dBforln As Double

        sBuf = ""
        sBuf = sBuf + "REGRESSION EQUATION:" & vbCrLf & vbCrLf
        dKof = Math.E ^ dBeta(1, 1)
        dAofb = Math.E ^ dBeta(2, 1)
        dAofBforln = dBeta(2, 1) / Math.Log(2.0#)
        dBforln = dBeta(2, 1)
        sBuf = sBuf + " ln(y) = " & writeDouble(iDeci, dBeta(1, 1))
        If dBeta(2, 1) > 0.0# Then
            sBuf = sBuf + " + "
        Else
            sBuf = sBuf + " - "
        End If
        sBuf = sBuf & writeDouble(iDeci, Math.Abs(dBeta(2, 1))) & " x   or" & vbCrLf

        sBuf = sBuf & "  y = e ^ (" & writeDouble(iDeci, dBeta(1, 1))
        If dBeta(2, 1) > 0.0# Then
            sBuf = sBuf + " + "
        Else
            sBuf = sBuf + " - "
        End If
        sBuf = sBuf & writeDouble(iDeci, Math.Abs(dBeta(2, 1))) & " x)   or" & vbCrLf

        sBuf = sBuf & "  y = " & writeDouble(iDeci, dKof)
        If dAofb > 0.0# Then
            sBuf = sBuf + " * "
        Else
            sBuf = sBuf + " - "
        End If
        sBuf = sBuf & writeDouble(iDeci, Math.Abs(dAofb)) & "^x" & vbCrLf


        sBuf = sBuf + vbCrLf + vbCrLf
        sDocu = sDocu & sBuf
    End Sub
    ''' <summary>
    ''' The fitted value for each observation. Column 1 of X is the constant 1, so the loop starts
    ''' at j = 2 after seeding the sum with the intercept.
    ''' </summary>
    Private Sub makeYp()
        Dim i, j As Integer

        For i = 1 To iLess
            dYp(i, 1) = dBeta(1, 1)
            For j = 2 To iBetaSu
                dYp(i, 1) = dYp(i, 1) + dBeta(j, 1) * dX(i, j)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Needs at least two predictors (iBetaSu &gt;= 3) because the grid spans X1 and X2. Each step
    ''' reads what the one before it produced: grid values, then their range, then the digits, the
    ''' markers, the drawing and the legend.
    ''' </summary>
    Sub makeRegressionPlane()

        If iBetaSu < 3 Then
            Exit Sub
        End If
        Call finddYhigh()
        Call findMaxMin()
        Call findiYhigh()
        If isNoEquation = True Then
            sDocu &= "Error in running multiple linear regression" & vbCrLf
            Exit Sub
        End If
        Call insertRealObs()
        Call drawRegressionPlane()
        Call sayYpRange()
    End Sub


    Private Sub finddYhigh()
        Dim dUnitX1 As Double
        Dim dUnitX2 As Double
        Dim i, j As Integer

        ' X1 is split into 60 column steps and X2 into 24 row steps. For example, X1 from 0 to 120
        ' gives steps of 2 per column.
        dUnitX1 = (dMax(1) - dMin(1)) / 60 : dUnitX2 = (dMax(2) - dMin(2)) / 24

        For i = 0 To 24
            For j = 0 To 60
                dYhigh(i, j) = dBeta(1, 1) + dBeta(2, 1) * (dMin(1) + j * dUnitX1) + dBeta(3, 1) * (dMin(2) + i * dUnitX2)
                ' With exactly four coefficients, the fourth is treated as an X1*X2 interaction
                ' term.
                If iBetaSu = 4 Then
                    dYhigh(i, j) = dYhigh(i, j) + dBeta(4, 1) * (dMin(1) + j * dUnitX1) * (dMin(2) + i * dUnitX2)
                End If
            Next
        Next
    End Sub


    Private Sub findMaxMin()
        Dim i, j As Integer

        ' Seeded from cell (0,0) so the scan needs no sentinel values.
        dYHighMax = dYhigh(0, 0) : dYHighMin = dYhigh(0, 0)
        For i = 0 To 24
            For j = 0 To 60
                If dYhigh(i, j) > dYHighMax Then
                    dYHighMax = dYhigh(i, j)
                End If
                If dYhigh(i, j) < dYHighMin Then
                    dYHighMin = dYhigh(i, j)
                End If
            Next
        Next

    End Sub


    ''' <summary>
    ''' Maps each grid value to a band digit Int(10 * (y - min) / (max - min)), clamped to 0..9. The
    ''' maximum would give 10, so it is clamped to 9, and a value three tenths of the way up gives
    ''' 3. When max equals min the quotient is NaN, converting it to Integer raises an error, and
    ''' control goes to ErrorFound.
    ''' </summary>
    Private Sub findiYhigh()
        Dim dUnit As Double
        Dim i, j As Integer
        Dim iBuf As Integer

        On Error GoTo ErrorFound
        dUnit = dYHighMax - dYHighMin
        For i = 0 To 24
            For j = 0 To 60
                iBuf = Int((dYhigh(i, j) - dYHighMin) / dUnit * 10.0#)
                If iBuf > 9 Then iBuf = 9
                If iBuf < 0 Then iBuf = 0
                ' With Option Strict Off the Integer is stored as its digit text.
                sYhigh(i, j) = iBuf
            Next
        Next i

        isNoEquation = False
        Exit Sub

ErrorFound:
        isNoEquation = True
        Debug.Print(isNoEquation)
    End Sub


    ''' <summary>
    ''' Marks each observation in the grid cell holding its (X1, X2). Int truncates, so a value in
    ''' the interior of a step falls into the cell at its lower grid point, and dMax maps to index
    ''' 24 or 60. The "*" or "-" choice compares observed Y (dData row 3) with the fitted value at
    ''' that grid point. When several points share a cell, the last one decides the marker.
    ''' </summary>
    Private Sub insertRealObs()
        Dim sYObs(24, 60) As String
        Dim i, j, k As Integer
        Dim i24 As Integer
        Dim i60 As Integer

        For i = 0 To 24
            For j = 0 To 60
                sYObs(i, j) = " "
            Next j
        Next i

        For k = 1 To iLess
            ' The row index comes from X2 and the column index from X1, matching the dYhigh
            ' layout. A value at the midpoint of X2 gives row 12.
            i24 = Int(24.0# * (dData(2, k) - dMin(2)) / (dMax(2) - dMin(2)))
            i60 = Int(60.0# * (dData(1, k) - dMin(1)) / (dMax(1) - dMin(1)))
            If dData(3, k) >= dYhigh(i24, i60) Then
                sYObs(i24, i60) = "*"
            Else
                sYObs(i24, i60) = "-"
            End If
        Next k

        For i = 0 To 24
            For j = 0 To 60
                ' Only cells that hold an observation overwrite the band digit; every other cell
                ' keeps its digit.
                If sYObs(i, j) = "*" Or sYObs(i, j) = "-" Then
                    sYhigh(i, j) = sYObs(i, j)
                End If
            Next j
        Next i
    End Sub


    Private Sub drawRegressionPlane()

        Dim i, j As Integer
        Dim str As String

        str = ""
        str = str & "REGRESSION SURFACE" & vbCrLf
        str = str & vbCrLf
        str = str + "     +--------------+--------------+--------------+--------------+  X2" & vbCrLf

        ' Rows are written from i = 24 down to 0, so larger X2 appears at the top. Rows 0, 6, 12,
        ' 18 and 24 get '+' borders and an X2 label; the other rows get '|'.
        For i = 24 To 0 Step -1
            If i Mod 6 = 0 Then
                str = str & "    +"
            Else
                str = str & "    |"
            End If
            For j = 0 To 60
                str = str & sYhigh(i, j)
            Next j
            If i Mod 6 = 0 Then
                str = str & "+ " & writeDFL(dMin(2) + (dMax(2) - dMin(2)) * i / 24.0#)
            Else
                str = str & "| "
            End If
            str = str + vbCrLf
        Next i
        str = str + "     +--------------+--------------+--------------+--------------+ " + vbCrLf

        str = str & "     "
        ' Five X1 labels, one every 15 columns (0, 15, 30, 45, 60), each 15 characters wide so
        ' they sit under the '+' marks of the border.
        For i = 0 To 4
            str = str & writeDAL(15, dMin(1) + (dMax(1) - dMin(1)) * i * 15.0# / 60.0#)
        Next
        str = str + vbCrLf
        str = str & "     X1" & vbCrLf
        str = str & vbCrLf

        str = str & "     *, - : actual spots of observed data" & vbCrLf
        str = str & "     (* is above the regression surface and - is below the surface.)" & vbCrLf
        str = str & vbCrLf

        sDocu = sDocu + str
    End Sub


    ''' <summary>
    ''' Legend for the digits: band i covers [min + i*w, min + (i+1)*w] with w = (max - min)/10. For
    ''' a range 0..100, digit 3 covers (30, 40).
    ''' </summary>
    Private Sub sayYpRange()
        Dim i As Integer
        Dim str As String
        Dim dLow, dHigh As Double

        str = ""
        For i = 0 To 9
            dLow = dYHighMin + (dYHighMax - dYHighMin) / 10.0# * i
            dHigh = dYHighMin + (dYHighMax - dYHighMin) / 10.0# * (i + 1)
            str = str & "     " & i & ": (" & writeDouble(iDeci, dLow) & " ," & writeDouble(iDeci, dHigh) & ")" & vbCrLf
        Next i

        str = str & vbCrLf & vbCrLf

        sDocu = sDocu + str
    End Sub

    ''' <summary>
    ''' SST measures observed Y around its mean and SSR measures fitted Y around that same mean. SSE
    ''' is taken as their difference instead of being summed from the residuals. The results go to
    ''' the shared SST/SSR/SSE/MS* values, which later routines read.
    ''' </summary>
    Sub testValidityOfModel(ByVal sVAl As Single)
        Dim dRight As Double
        Dim [iN], iP, iPminusone As Integer
        Dim i As Integer
        Dim dFstatistics As Double
        Dim str As String

        str = ""

        SST = 0.0#
        For i = 1 To iLess
            SST = SST + (dY(i, 1) - dMeanOfDataForReg(iBetaSu)) ^ 2.0#
        Next

        SSR = 0.0#
        For i = 1 To iLess
            SSR = SSR + (dYp(i, 1) - dMeanOfDataForReg(iBetaSu)) ^ 2.0#
        Next

        SSE = SST - SSR

        ' Degrees of freedom: total n-1, regression p = iBetaSu-1, error n-1-p. For example, 10
        ' observations with two predictors give 9, 2 and 7. A zero in any of them would make a
        ' mean square divide by zero, so the table is skipped.
        [iN] = iLess - 1 : iP = iBetaSu - 1 : iPminusone = [iN] - iP
        If [iN] * iP * iPminusone = 0 Then
            sDocu &= "ANOVA table cannot be constructed." & vbCrLf
            Exit Sub
        End If
        MSR = SSR / iP
        MSE = SSE / iPminusone
        MST = SST / [iN]
        dVar = MSE

        dFstatistics = MSR / MSE

        ' Right-tail probability of the F statistic with (p, n-1-p) degrees of freedom, which is
        ' the p-value.
        dRight = findRightFromF(dFstatistics, iP, iPminusone)

        str = str & vbCrLf
        str = str & "TEST FOR THE VALIDITY OF THE MODEL" & vbCrLf & vbCrLf
        str = str & "    Ho: All coefficients are equal to zero." & vbCrLf
        str = str & "    Ha: At least one coefficient is not equal to zero." & vbCrLf
        str = str & "        (Significance Level = " & sVAl & ")" & vbCrLf
        str = str & vbCrLf
        str = str & vbCrLf
        str = str & "  ANOVA TABLE" & vbCrLf & vbCrLf
        str = str & "   Source     |              SS   DF              MS           F     P(>F) " & vbCrLf
        str = str & "  ------------+------------------------------------------------------------" & vbCrLf
        str = str & "   Regression |" & writeDAR(16, SSR) & writeIntegerRight(5, iP)
        str = str & writeDAR(16, MSR) & writeDAR(12, dFstatistics)
        ' Very small p-values print as "<.0001" so the fixed-width column never shows a long run
        ' of zeros.
        If dRight < 0.0001 Then
            str = str & writeStringRight(10, "<.0001") & vbCrLf
        Else
            str = str & writeDoubleRight(10, iDeciP, dRight) & vbCrLf
        End If
        str = str & "   Error      |" & writeDAR(16, SSE) & writeIntegerRight(5, iPminusone)
        str = str & writeDAR(16, MSE) & vbCrLf
        str = str & "   Total      |" & writeDAR(16, SST) & writeIntegerRight(5, [iN]) & vbCrLf


        str = str & vbCrLf
        str = str & "    F = " & writeDD(dFstatistics) & vbCrLf
        str = str & "    P(>F) = " & writeDD(dRight) & vbCrLf & vbCrLf
        ' The decision rule compares the p-value with the significance level the caller passes in.
        If dRight < sVAl Then
            str = str & "    Reject the null hypothesis at the " & sVAl & " significance level." & vbCrLf
            str = str & "    At least one coefficient is not equal to zero." & vbCrLf
        Else
            str = str & "    Fail to reject the null hypothesis at the " & sVAl & " significance level." & vbCrLf
            str = str & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        str = str & vbCrLf
        str = str + vbCrLf

        sDocu = sDocu & str
    End Sub

    ''' <summary>
    ''' doANOVA must run first, because showCoefDetermination reads the MSE, SSE, SST and MST it
    ''' leaves behind.
    ''' </summary>
    Sub testValidityOfModelWithANOVA()
        Call doANOVA()
        Call showCoefDetermination()
    End Sub

    ''' <summary>
    ''' Same sums, degrees of freedom and F test as testValidityOfModel, including setting dVar. It
    ''' prints only the table and the p-value, with no hypothesis statement or decision.
    ''' </summary>
    Private Sub doANOVA()
        Dim dRight As Double
        Dim [iN], iP, iPminusone As Integer
        Dim i As Integer
        Dim dFstatistics As Double
        Dim str As String

        str = ""

        SST = 0.0#
        For i = 1 To iLess
            SST = SST + (dY(i, 1) - dMeanOfDataForReg(iBetaSu)) ^ 2.0#
        Next

        SSR = 0.0#
        For i = 1 To iLess
            SSR = SSR + (dYp(i, 1) - dMeanOfDataForReg(iBetaSu)) ^ 2.0#
        Next

        SSE = SST - SSR

        [iN] = iLess - 1 : iP = iBetaSu - 1 : iPminusone = [iN] - iP
        If [iN] * iP * iPminusone = 0 Then
            sDocu &= "ANOVA table cannot be constructed." & vbCrLf
            Exit Sub
        End If
        MSR = SSR / iP
        MSE = SSE / iPminusone
        MST = SST / [iN]
        dVar = MSE

        dFstatistics = MSR / MSE

        dRight = findRightFromF(dFstatistics, iP, iPminusone)

        str = str & vbCrLf
        str = str & "  TEST FOR THE VALIDITY OF THE MODEL" & vbCrLf & vbCrLf
        str = str & "    ANOVA TABLE" & vbCrLf & vbCrLf
        str = str & "     Source     |              SS   DF              MS           F     P(>F) " & vbCrLf
        str = str & "    ------------+------------------------------------------------------------" & vbCrLf
        str = str & "     Regression |" & writeDAR(16, SSR) & writeIntegerRight(5, iP)
        str = str & writeDAR(16, MSR) & writeDAR(12, dFstatistics)
        If dRight < 0.0001 Then
            str = str & writeStringRight(10, "<.0001") & vbCrLf
        Else
            str = str & writeDoubleRight(10, iDeciP, dRight) & vbCrLf
        End If
        str = str & "     Error      |" & writeDAR(16, SSE) & writeIntegerRight(5, iPminusone)
        str = str & writeDAR(16, MSE) & vbCrLf
        str = str & "     Total      |" & writeDAR(16, SST) & writeIntegerRight(5, [iN]) & vbCrLf

        str = str & vbCrLf
        str = str & "    P(>F) = " & writeDD(dRight) & vbCrLf & vbCrLf
        str = str + vbCrLf

        sDocu &= str

    End Sub
    ''' <summary>
    ''' R Sq = 1 - SSE/SST, and adjusted R Sq scales both sums by their degrees of freedom. For
    ''' example, SSE 20 and SST 100 with 7 and 9 degrees of freedom give 80.0% and 74.3%. SE is the
    ''' residual standard deviation, sqrt(MSE).
    ''' </summary>
    Private Sub showCoefDetermination()
        Dim str As String
        Dim dSE, dRsq, dAdjRsq As Double

        str = ""

        dSE = MSE ^ 0.5
        dRsq = 1.0# - SSE / SST
        dAdjRsq = 1.0# - MSE / MST
        str = str & "    SE = " & writeDD(dSE)
        str = str & "    R Sq = " & Format(dRsq, "0.0%")
        str = str & "    Adj R Sq = " & Format(dAdjRsq, "0.0%")
        str = str & vbCrLf
        str = str & vbCrLf
        str = str & vbCrLf

        sDocu = sDocu + str
    End Sub
    ''' <summary>
    ''' Each SE is sqrt(dVar times the diagonal entry of (X'X)^-1), and t = b/SE. The p-value is
    ''' twice the right tail of |t| with n - iBetaSu degrees of freedom. This needs the fit and an
    ''' ANOVA pass first, since dVar comes from the ANOVA.
    ''' </summary>
    Sub testCoefficients(ByVal iWhich As Integer)
        Dim i, PInt As Integer
        Dim dBetaZero(), dSEbeta(), dTobs(), dLeft() As Double
        Dim str As String
        Dim dMeanForLog, dSEForLog As Double
        Dim dTcri As Double, dCIlow As Double, dCIhigh As Double
        Dim isAnyAlpha As Boolean

        str = ""
        PInt = iLess - iBetaSu

        ReDim dBetaZero(iBetaSu)
        ReDim dSEbeta(iBetaSu)
        ReDim dTobs(iBetaSu)
        ReDim dLeft(iBetaSu)
        isAnyAlpha = False
        For i = 1 To iBetaSu
            dBetaZero(i) = dBeta(i, 1)
            dSEbeta(i) = (dVar * dXtXinverse(i, i)) ^ 0.5
            ' T and its p-value are computed before the iWhich = 2 transform, so for A they test
            ' ln A = 0.
            dTobs(i) = dBetaZero(i) / dSEbeta(i)
            dLeft(i) = findRightFromT(Math.Abs(dTobs(i)), PInt) * 2.0#
        Next

        str &= " TEST FOR THE COEFFICIENTS"
        ' For y = A * e^(Bx) the fitted intercept is ln A, so A is shown as e raised to it, and its
        ' SE as A times the SE of ln A (delta method). The untransformed value and its SE are kept
        ' for the interval below.
        If iWhich = 2 Then
            str &= " FOR Y = A * E^BX"
            dMeanForLog = dBetaZero(1) : dSEForLog = dSEbeta(1)
            dBetaZero(1) = Math.E ^ dBetaZero(1)
            dSEbeta(1) = dBetaZero(1) * dSEbeta(1)
        End If
        str = str & vbCrLf & vbCrLf

        ' Overwrites the shared name of slot 1, so later output that uses sVariables(1) shows
        ' "Constant".
        sVariables(1) = "Constant"
        str = str & "           |          Coef            SE         T   P(>|T}) " & vbCrLf
        str = str & " ----------+-------------------------------------------------" & vbCrLf
        For i = 1 To iBetaSu
            str = str & writeStringRight(10, sVariables(i)) & " |"
            str = str & writeDAR(14, dBetaZero(i))
            str = str & writeDAR(14, dSEbeta(i))
            str = str & writeDAR(10, dTobs(i))
            str = str & writeDoubleRight(10, iDeciP, dLeft(i))
            ' A p-value above 0.10 marks the term with '*' as a candidate for removal, and the
            ' footnote is printed only if some term was marked.
            If dLeft(i) > 0.1 Then
                str = str + " *"
                isAnyAlpha = True
            Else
                str = str + "  "
            End If
            str = str & vbCrLf
        Next i
        str = str & vbCrLf
        If isAnyAlpha = True Then
            str = str & "  alpha to remove = 0.10 (*)" & vbCrLf
        End If
        str = str & vbCrLf
        str = str & vbCrLf

        str = str & " 95 PERCENT CONFIDENCE INTERVAL FOR COEFFICIENTS" & vbCrLf
        ' Two-sided 95% critical t with the same degrees of freedom as the tests.
        dTcri = modProbFunctions.findTfromRight(iLess - iBetaSu, 0.025)
        For i = 1 To iBetaSu
            str = str & writeStringRight(10, sVariables(i)) & ": ("
            ' For A, the endpoints are taken on the log scale and then exponentiated, so the
            ' interval is not symmetric around A.
            If iWhich = 2 And i = 1 Then
                dCIlow = Math.E ^ (dMeanForLog - (dTcri * dSEForLog))
                str = str & writeDouble(iDeci, dCIlow) & ", "
                dCIhigh = Math.E ^ (dMeanForLog + (dTcri * dSEForLog))
                str = str & writeDouble(iDeci, dCIhigh) & ")" & vbCrLf
            Else
                dCIlow = dBetaZero(i) - (dTcri * dSEbeta(i))
                str = str & writeDouble(iDeci, dCIlow) & ", "
                dCIhigh = dBetaZero(i) + (dTcri * dSEbeta(i))
                str = str & writeDouble(iDeci, dCIhigh) & ")" & vbCrLf
            End If
        Next i

        str = str & vbCrLf & vbCrLf
        sDocu = sDocu + str

        dIntercept = dBetaZero(1)
        dSlope = dBetaZero(2)

    End Sub
    ''' <summary>
    ''' Labels the first iBetaSu-1 slots with the predictor names and the last with the group name
    ''' of iGroupSu. It prints the full iBetaSu by iBetaSu table, so each pair appears twice and
    ''' each variable once with itself.
    ''' </summary>
    Sub showCorrelations()
        Dim i, j As Integer
        Dim sX(iBetaSu) As String
        Dim str As String

        str = ""

        For i = 2 To iBetaSu : sX(i - 1) = sVariables(i) : Next
        sX(iBetaSu) = sGroupName(iGroupSu)

        str &= "  CORRELATION COEFFICIENTS" & vbCrLf
        str &= vbCrLf
        For i = 1 To iBetaSu
            For j = 1 To iBetaSu
                str &= "    " & sX(i) & " and " & sX(j) _
                      & " : r = " & writeDD(findCorrelation(i, j)) & vbCrLf
            Next
            str &= vbCrLf
        Next i
        str &= vbCrLf

        sDocu = sDocu + str
    End Sub
    ''' <summary>
    ''' Same table as showCorrelations, but the last slot is labelled "Y", followed by a key naming
    ''' the first two groups as X and Y.
    ''' </summary>
    Sub showCorrelationsXY()
        Dim i, j As Integer
        Dim sX(iBetaSu) As String
        Dim str As String

        str = ""

        For i = 2 To iBetaSu : sX(i - 1) = sVariables(i) : Next
        sX(iBetaSu) = "Y"

        str &= "  CORRELATION COEFFICIENTS" & vbCrLf
        str &= vbCrLf
        For i = 1 To iBetaSu
            For j = 1 To iBetaSu
                str &= "    " & sX(i) & " and " & sX(j) _
                      & " : r = " & writeDD(findCorrelation(i, j)) & vbCrLf
            Next
            str &= vbCrLf
        Next i
        str &= vbCrLf
        str = str & "    X: " & sGroupName(1) & vbCrLf
        str = str & "    Y: " & sGroupName(2) & vbCrLf
        str &= vbCrLf & vbCrLf
        sDocu = sDocu + str
    End Sub

    ''' <summary>
    ''' Confidence half-width for the mean response at each observation: t times sqrt(x0' C x0),
    ''' with C = MSE (X'X)^-1 and x0 = (1, x1, ...). With one predictor this is c11 + x^2 c22 + 2x
    ''' c21.
    ''' </summary>
    Sub find95CIofYp()
        Dim dTcri As Double
        Dim dCovariance(,), dX23(), dY23, dCIYp() As Double
        Dim dFunction, dSum As Double
        Dim i, j, k As Integer
        Dim str As String

        str = ""

        dTcri = findTfromRight(iLess - iBetaSu, 0.025)
        ReDim dCovariance(iBetaSu, iBetaSu)
        ReDim dX23(iBetaSu)
        ReDim dCIYp(iLess)

        For i = 1 To iBetaSu
            For j = 1 To iBetaSu
                ' C is symmetric, so the loop below adds the diagonal terms once and each
                ' lower-triangle term twice instead of visiting both triangles.
                dCovariance(i, j) = MSE * dXtXinverse(i, j)
            Next
        Next

        str &= " 95% CONFIDENCE INTERVAL FOR Yp" & vbCrLf
        str &= vbCrLf
        For i = 2 To iBetaSu
            str &= writeStringRight(iLen(i - 1) + 4, sVariables(i))
        Next i
        str &= writeStringRight(iLen(iBetaSu) + 4, "Y")
        str &= "        95% CI FOR Yp" & vbCrLf
        str &= vbCrLf

        For k = 1 To iLess
            dSum = 0.0#
            For j = 1 To iBetaSu - 1
                ' The point x0 is rebuilt from dData, not dDataForReg, with slot 1 fixed at 1 for
                ' the intercept.
                dX23(j + 1) = dData(j, k)
            Next j
            dX23(1) = 1.0#
            For i = 1 To iBetaSu
                For j = 1 To iBetaSu
                    If i = j Then
                        dFunction = dX23(i) ^ 2.0# * dCovariance(i, i)
                        dSum = dSum + dFunction
                    ElseIf i > j Then
                        dFunction = 2.0# * dX23(i) * dX23(j) * dCovariance(i, j)
                        dSum = dSum + dFunction
                    End If
                Next
            Next
            dCIYp(k) = dTcri * dSum ^ 0.5
        Next

        dSum = 0.0#
        For k = 1 To iLess
            For i = 1 To iBetaSu
                str &= writeStringRight(iLen(i) + 4, dData(i, k).ToString)
            Next
            str &= writeDAR(12, dYp(k, 1))
            str = str & " +- " & writeDouble(iDeci, dCIYp(k))

            Dim dCIPlow As Double
            Dim dCIPhigh As Double
            dCIPlow = dYp(k, 1) - dCIYp(k)
            dCIPhigh = dYp(k, 1) + dCIYp(k)
            str = str & " OR (" & writeDouble(iDeci, dCIPlow) & ", " & writeDouble(iDeci, dCIPhigh) & ")"
            ' Flags with '*' each observation whose own Y lies outside its interval.
            If dData(iBetaSu, k) < dCIPlow Or dData(iBetaSu, k) > dCIPhigh Then
                str = str & " *" & vbCrLf
            Else
                str = str & "  " & vbCrLf
            End If
        Next k

        str = str & vbCrLf & vbCrLf

        sDocu = sDocu + str
    End Sub

    ''' <summary>
    ''' Same interval computation as find95CIofYp, but each printed row shows rows 1 and 3 of
    ''' dDataForReg, in fixed 8-character columns under the headers sVariables(2) and "Y". The '*'
    ''' test reads Y from dDataForReg row iBetaSu.
    ''' </summary>
    Sub find95CIofYp2()
        Dim dTcri As Double
        Dim dCovariance(,), dX23(), dY23, dCIYp() As Double
        Dim dFunction, dSum As Double
        Dim i, j, k As Integer
        Dim str As String

        str = ""

        dTcri = findTfromRight(iLess - iBetaSu, 0.025)
        ReDim dCovariance(iBetaSu, iBetaSu)
        ReDim dX23(iBetaSu)
        ReDim dCIYp(iLess)

        For i = 1 To iBetaSu
            For j = 1 To iBetaSu
                dCovariance(i, j) = MSE * dXtXinverse(i, j)
            Next
        Next

        str &= "95% CONFIDENCE INTERVAL FOR Yp" & vbCrLf & vbCrLf
        str &= writeStringRight(8, sVariables(2))
        str &= writeStringRight(8, "Y")
        str &= "        95% CI FOR Yp" & vbCrLf
        str &= vbCrLf

        For k = 1 To iLess
            dSum = 0.0#
            For j = 1 To iBetaSu - 1
                dX23(j + 1) = dData(j, k)
            Next j
            dX23(1) = 1.0#
            For i = 1 To iBetaSu
                For j = 1 To iBetaSu
                    If i = j Then
                        dFunction = dX23(i) ^ 2.0# * dCovariance(i, i)
                        dSum = dSum + dFunction
                    ElseIf i > j Then
                        dFunction = 2.0# * dX23(i) * dX23(j) * dCovariance(i, j)
                        dSum = dSum + dFunction
                    End If
                Next
            Next
            dCIYp(k) = dTcri * dSum ^ 0.5
        Next

        dSum = 0.0#
        For k = 1 To iLess
            str &= writeStringRight(8, dDataForReg(1, k).ToString)
            str &= writeStringRight(8, dDataForReg(3, k).ToString)
            str &= writeDAR(12, dYp(k, 1))
            str = str & " +- " & writeDouble(iDeci, dCIYp(k))

            Dim dCIPlow As Double
            Dim dCIPhigh As Double
            dCIPlow = dYp(k, 1) - dCIYp(k)
            dCIPhigh = dYp(k, 1) + dCIYp(k)
            str &= " OR (" & writeDouble(iDeci, dCIPlow) & ", " & writeDouble(iDeci, dCIPhigh) & ")"
            If dDataForReg(iBetaSu, k) < dCIPlow Or dDataForReg(iBetaSu, k) > dCIPhigh Then
                str = str & " *" & vbCrLf
            Else
                str = str & "  " & vbCrLf
            End If
        Next k

        str = str & vbCrLf & vbCrLf

        sDocu = sDocu + str
    End Sub
    ''' <summary>
    ''' Copies column 1 of dGroupData into row 1 and column 6 into row 2 of dDataForReg, for
    ''' iHowManyDiffData rows. With iBetaSu = 2, setMatrixInitialValues would read row 2 as Y.
    ''' </summary>
    Sub makeDataForLogistic()
        Dim i As Integer

        For i = 1 To iHowManyDiffData
            dDataForReg(1, i) = dGroupData(i, 1)
            dDataForReg(2, i) = dGroupData(i, 6)
        Next i
    End Sub
End Module
