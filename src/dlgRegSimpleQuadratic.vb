''' <summary>
''' Fits y = A + Bx + Cx^2 by least squares to the first two data columns and appends a text report
''' to the shared sDocu string. OK_Button_Click drives a fixed sequence: read plot bounds, build an
''' (x, x^2, y) regression matrix, form XtX and XtY, invert XtX, solve for beta, then write the
''' equation, a character plot, predicted values, ANOVA and coefficient tests. Most working state
''' (iBetaSu, dBeta, dX, dY, dYp, dXtXinverse, sDocu) lives outside the class and is passed
''' implicitly between these calls, so their order matters. A singular XtX or a perfect fit ends the
''' report early.
''' </summary>
Public Class dlgRegSimpleQuadratic

    ''' <summary>
    ''' Residual variance, copied from MSE in testCoefficients and used for every coefficient's
    ''' standard error.
    ''' </summary>
    Private dVar As Double
    ''' <summary>
    ''' Axis bounds used by both the character plot and the graph form; readValues only ever widens
    ''' them to cover the data.
    ''' </summary>
    Private dMinX, dMaxX As Double
    Private dMinY, dMaxY As Double
    Private bGraphicMode As Boolean

    Private kBlack As New Pen(Color.Black, 1.0!)
    Private kBlue As New Pen(Color.Blue, 1.0!)
    Private kLightBlue As New Pen(Color.LightBlue, 1.0!)
    Private kRed As New Pen(Color.Red, 1.0!)
    Private dFont As New Font("Courier New", 10)
    Private dColor As New SolidBrush(Color.Black)
    Private dBlack As New SolidBrush(Color.Black)
    Private dFormat As New StringFormat

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgRegSimpleQuadratic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Each coordinate is half the difference between frmMain's size and this dialog's
            ' size.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' Defaults come from the x column (index 1) and y column (index 2).
        TextBoxMinX.Text = wDD(dMin(1))
        TextBoxMaxX.Text = wDD(dMax(1))
        TextBoxMinY.Text = wDD(dMin(2))
        TextBoxMaxY.Text = wDD(dMax(2))
        CheckBoxGraphic.Checked = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Set before any early exit so the caller sees OK on every path through this handler.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Call readValues()              'Dialog에서 min, max, CheckBoxGraphicckecked values를 읽음

        ' Three betas (constant, x, x^2); copyDataForReg and the matrix setup size their arrays
        ' from this, so it must be set first.
        iBetaSu = 3

        Call copyDataForReg()          'data를 regression matrix (X, Y)로 복사
        Call findMeanOfDataForReg()    'regression data의 mean

        Call makeVarName()             'variable name을 만들어야 함
        Call makeTitle()              'Diary를 위하여 타이틀을 써야 함

        Call setMatrixDimension()      'matrix의 dimension을 결정함
        Call setMatrixInitialValues()  'matrix의 값은 모두 0으로 설정
        Call findXtX()                 'XtX = Xt * X
        Call findXtY()                 'XtY = Xt * Y
        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX) 'return value is not a boolean but the array

        ' Without an inverse no betas can be computed, so only the text written so far is flushed
        ' and the dialog closes.
        If isExistInverse = False Then
            sDocu &= "ERROR IN FINDING INVERSE MATRIX" & vbNewLine
            Call writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        Call findBeta()                'beta hat matrix
        Call makeYp()                  'Yp matrix를 만듬

        Call writeQuadraticRegEq()     'Regression Equation을 씀
        Call drawRegPlotsAndQuadratic()
        Call showDataAndYp()           'Predicted Y를 씀

        ' With zero residuals the standard errors would be zero and the t-scores in
        ' testCoefficients would divide by zero, so the tests are skipped.
        If isPerfectRegression() = True Then
            sDocu &= "PERFECT REGRESSION!" & vbNewLine
            Call writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        Call testValidityOfModelWithANOVA() 'regression의 validity를 테스트

        Call testCoefficients()        'coefficient를 모두 테스트
        ' graphReady must draw the background before the curve, and findYHat must fill dYHat
        ' before graphResidual runs.
        If bGraphicMode = True Then
            frmGraph.Show()             'graph form을 show
            Call graphReady()          'draw graph background
            Call graphCommonWithMinMax(dMinX, dMaxX, dMinY, dMaxY)
            Call graphGraph()          'draw quadratic graph
            Call findYHat()            'find each yHat for each x
            Call graphResidual()       'draw residual plot
        End If

        Call writeTheResults()         'text result를 diary에 씀

        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readValues()
        Try
            ' Any exception falls back to the data's own min and max.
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

        ' Bounds can only widen: with data x in [2, 9], typing MinX 5 becomes 2, while MaxX 12
        ' stays 12.
        If dMinX > dMin(1) Then dMinX = dMin(1)
        If dMaxX < dMax(1) Then dMaxX = dMax(1)
        If dMinY > dMin(2) Then dMinY = dMin(2)
        If dMaxY < dMax(2) Then dMaxY = dMax(2)

        If CheckBoxGraphic.Checked = True Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If
    End Sub

    Private Sub copyDataForReg()
        ' Rows 1 to iBetaSu by observations 1 to iLess; index 0 of each dimension is left unused.
        ReDim dDataForReg(iBetaSu, iLess)        'data를 regression용으로 복사

        'the following two lines are different from the basic version
        ReDim dMeanOfDataForReg(iBetaSu)         'mean for each column data

        ' Example: x = 3, y = 10 gives the column (3, 9, 10); y must come last because the
        ' regression routines read the last row as the response.
        For index As Integer = 1 To iLess
            dDataForReg(1, index) = dData(1, index)
            dDataForReg(2, index) = dData(1, index) ^ 2
            dDataForReg(3, index) = dData(2, index) '3번 째 오는 것은 Y data가 와야 MLR에서 쓸 수 있다
        Next
    End Sub

    Private Sub makeVarName()
        ' Slot 0 is the model label used as the test heading; slot 1 stays blank until
        ' testCoefficients names it "Constant".
        ReDim sVariables(iBetaSu) '1부터 iBeta까지
        sVariables(0) = "Y = A + BX + CX^2"
        sVariables(1) = "" '2번째 변수들은 constant로 남겨둠
        sVariables(2) = "X" '첫번째 변수
        sVariables(3) = "X^2" '두번째 변수
    End Sub

    Private Sub makeTitle()
        sDocu &= "SIMPLE QUADRATIC REGRESSION" & vbNewLine & vbNewLine
    End Sub

    ''' <summary>
    ''' Scatter plot of column 1 against column 2 with axes labelled x and y.
    ''' </summary>
    Private Sub makeRegPlots()
        'the following lines are different from the basic version
        Call drawScatterPlot(1, 2, "x", "y")
    End Sub

    Private Sub makeYp()
        ' Yp = b1 + b2*x + b3*x^2, with dX(i,2) and dX(i,3) holding x and x^2 in the order
        ' copyDataForReg lays out; e.g. betas (1, 2, 0.5) at x = 2 give 1 + 4 + 2 = 7.
        For i As Integer = 1 To iLess
            dYp(i, 1) = dBeta(1, 1)
            For iBeta As Integer = 2 To iBetaSu
                dYp(i, 1) += dBeta(iBeta, 1) * dX(i, iBeta)
            Next iBeta
        Next i
    End Sub

    Private Sub writeQuadraticRegEq()
        Dim j As Integer = 1
        Dim dWS As String = ""

        'the following two lines are different from the basic version
        sVariables(2) = "X"
        sVariables(3) = "X^2"

        dWS &= "  Simple Quadratic Regression Equation" & vbNewLine & vbNewLine
        dWS &= "    Y = " & writeDD(dBeta(1, 1))
        For j = 2 To iBetaSu
            ' The sign is printed apart from the absolute value, so a negative term reads "-
            ' 0.5X^2" rather than "+ -0.5X^2".
            If dBeta(j, 1) >= 0 Then
                dWS &= " + "
            Else
                dWS &= " - "
            End If
            dWS &= writeDD(Math.Abs(dBeta(j, 1))) & sVariables(j)
        Next j
        dWS &= vbNewLine & vbNewLine
        dWS &= "      X: " & sGroupName(1) & vbNewLine
        dWS &= "      Y: " & sGroupName(2) & vbNewLine
        dWS &= vbNewLine & vbNewLine

        sDocu &= dWS
    End Sub

    Private Sub drawRegPlotsAndQuadratic()
        Dim dWS As String = "" 'for document string
        Dim esp, ws, ys, yr, yc As Double
        Dim wx, wy, wi, wj, il As Integer 'wx는 x축, wy는 y축, wi는 data index, wj는 레코드의 index
        Dim wLine As Integer = 24 '24 lines for y axis
        Dim wColumn As Integer = 60 '60 columns for x axis
        Dim w(wLine, wColumn) As Integer 'for working array
        Dim c(wLine, wColumn) As String 'for character array

        ' Uses the shorter of the two columns so no point lacks a partner.
        il = iElement(1)
        If iElement(2) < il Then il = iElement(2)

        For wj = 0 To wLine
            For wi = 0 To wColumn
                w(wj, wi) = 0
            Next wi
        Next wj

        ' With x from 0 to 60, ws is 1, so x = 12.4 falls in column 12.
        esp = dMaxX - dMinX 'range 계산 for X axix
        ws = esp / wColumn 'resolution 계산 for X axix
        ys = dMaxY - dMinY 'range 계산 for Y axix
        yr = ys / wLine 'resolution 계산 for Y axis

        For wj = 1 To il 'data의 index
            wx = Int((dData(1, wj) - dMinX) / ws) 'x축의 index
            ' The yr > 0 guard prevents a division by zero when every y bound is equal; all points
            ' then go to row 0.
            wy = If(yr > 0, Int((dData(2, wj) - dMinY) / yr), 0) 'y축 index
            ' A point beyond either edge is moved to the top-right cell.
            If wx > wColumn Or wy > wLine Then
                wx = wColumn
                wy = wLine
            End If
            w(wy, wx) += 1 '배열 값을 증가 by 1
        Next wj

        For wj = 0 To wLine
            For wi = 0 To wColumn
                ' Each cell shows the count of points in it: blank for 0, the digit for 1 to 9,
                ' "*" for 10 or more.
                If w(wj, wi) = 0 Then
                    c(wj, wi) = " " 'array에 ' '를 저장
                ElseIf w(wj, wi) > 9 Then
                    c(wj, wi) = "*" 'array에 '*'를 저장
                Else
                    c(wj, wi) = w(wj, wi) 'array에 숫자(Integer)를 문자로 저장
                End If
            Next wi
        Next wj

        For wj = 0 To wColumn
            ' The curve is evaluated at each column's left edge; a data mark always wins over the
            ' curve mark in a shared cell.
            yc = dBeta(1, 1) + (dMinX + wj * ws) * dBeta(2, 1) + (dMinX + wj * ws) ^ 2 * dBeta(3, 1)
            wy = If(yr > 0, (yc - dMinY) / yr, 0)
            ' Assigning the Double to the Integer wy rounds it; only rows inside the grid are
            ' marked.
            If wy >= 0 And wy <= wLine Then
                If c(wy, wj) = " " Then c(wy, wj) = "-" 'regression line
            End If
        Next wj

        dWS &= "QUADRATIC REGRESSION CURVE " & vbNewLine & vbNewLine
        dWS &= "     +--------------+--------------+--------------+--------------+ " & vbNewLine
        For wj = wLine To 0 Step -1
            ' wLine/4 is 6, so rows 24, 18, 12, 6 and 0 get "+" and a y label; row 12 is labelled
            ' dMinY + 12*yr, the midpoint.
            If Int(wj / (wLine / 4)) = wj / (wLine / 4) Then
                dWS &= "    +"
            Else
                dWS &= "    |"
            End If
            For wi = 0 To wColumn
                dWS &= c(wj, wi)
            Next wi
            If Int(wj / (wLine / 4)) = wj / (wLine / 4) Then
                dWS &= "+ " & writeDFL(dMinY + yr * (wLine / 4) * (wj / (wLine / 4))) & vbNewLine
            Else
                dWS &= "|" & vbNewLine
            End If
        Next wj
        dWS &= "     +--------------+--------------+--------------+--------------+ " & vbNewLine
        dWS &= "     "
        ' The loop runs 0 to 4, giving five x labels at columns 0, 15, 30, 45 and 60, each 15
        ' characters wide to match the tick spacing.
        For wj = 0 To (wColumn / (wColumn / 4))
            dWS &= writeDAL(15, dMinX + ws * (wColumn / 4) * wj)
        Next wj
        dWS &= vbNewLine & vbNewLine & vbNewLine

        sDocu &= dWS
    End Sub

    Private Sub showDataAndYp()
        Dim dWS As String = ""
        Dim i As Integer

        dWS &= "  PREDICTED VALUES" & vbNewLine & vbNewLine
        dWS &= "      Obs" & writeStringRight(12, sGroupName(1)) & writeStringRight(12, sGroupName(2))
        dWS &= "             Yp   " & vbNewLine
        dWS &= "    ------------------------------------------------" & vbNewLine
        For i = 1 To iLess
            dWS &= "     " & writeIntegerRight(4, i)
            dWS &= writeStringRight(12, dX(i, 2).ToString)
            dWS &= writeStringRight(12, dY(i, 1).ToString)
            dWS &= writeDAR(16, dYp(i, 1)) & vbNewLine
        Next i
        dWS &= "    ------------------------------------------------" & vbNewLine
        dWS &= "     Mean"
        ' Column 1 is x and column iBetaSu is y, because y was stored last.
        dWS &= writeDAR(12, dMeanOfDataForReg(1))
        dWS &= writeDAR(12, dMeanOfDataForReg(iBetaSu))
        dWS &= vbNewLine & vbNewLine

        sDocu &= dWS
    End Sub

    Private Sub testCoefficients()
        Dim dWS As String = ""
        Dim dT As Double
        Dim df As Integer
        Dim betaHat(), standardError(), tScore(), pValue() As Double
        Dim isStar As Boolean = False

        ' Residual degrees of freedom: observations minus the three betas.
        df = iLess - iBetaSu
        ReDim betaHat(iBetaSu)
        ReDim standardError(iBetaSu)
        ReDim tScore(iBetaSu)
        ReDim pValue(iBetaSu)

        dVar = MSE

        For idx As Integer = 1 To iBetaSu
            betaHat(idx) = dBeta(idx, 1)
            ' SE_j = sqrt(MSE * (XtX^-1)_jj), using the inverse saved in OK_Button_Click.
            standardError(idx) = (dVar * dXtXinverse(idx, idx)) ^ 0.5
            tScore(idx) = betaHat(idx) / standardError(idx)
            ' Two-tailed: a right-tail area of 0.01 beyond |t| gives p = 0.02.
            pValue(idx) = findRightFromT(Math.Abs(tScore(idx)), df) * 2 'for the case of two-tail t-test
        Next

        dWS &= "  TEST FOR THE COEFFICIENTS OF " & sVariables(0)
        dWS &= vbNewLine & vbNewLine

        sVariables(1) = "Constant"
        dWS &= "                 |          Coef            SE         T   P(>|T|) " & vbNewLine
        dWS &= "     ------------+-------------------------------------------------" & vbNewLine

        For index As Integer = 1 To iBetaSu
            dWS &= writeStringRight(16, sVariables(index)) & " |"
            dWS &= writeDAR(14, betaHat(index))
            dWS &= writeDAR(14, standardError(index))
            dWS &= writeDAR(10, tScore(index))
            dWS &= writeDoubleRight(10, iDeciP, pValue(index))
            ' A star flags a coefficient not significant at the 5% level, and the footnote is
            ' added only when at least one appears.
            If pValue(index) > 0.05 Then
                dWS &= " *"
                isStar = True
            Else
                dWS &= "  "
            End If
            dWS &= vbNewLine
        Next index
        dWS &= vbNewLine

        If isStar = True Then
            dWS &= "    *: P > 0.05" & vbNewLine
        End If
        dWS &= vbNewLine
        dWS &= vbNewLine
        dWS &= "  95 PERCENT CONFIDENCE INTERVAL FOR COEFFICIENTS" & vbNewLine & vbNewLine

        ' The critical t with 0.025 in the upper tail gives a two-sided 95% interval of beta ±
        ' t*SE.
        dT = findTfromRight(iLess - iBetaSu, 0.025)
        For index As Integer = 1 To iBetaSu
            dWS &= writeStringRight(12, sVariables(index)) & ": ("
            dWS &= writeDD(betaHat(index) - dT * standardError(index)) & ", "
            dWS &= writeDD(betaHat(index) + dT * standardError(index)) & ")" & vbNewLine
        Next
        dWS &= vbNewLine
        dWS &= vbNewLine

        sDocu &= dWS
    End Sub

    'Graph Form을 위한 routines

    Private Sub graphGraph()
        Dim x, y, esp, ys, wx As Double
        Dim wi, wj, wy As Integer
        ' The curve occupies a 360 by 360 pixel square whose top-left corner is at (80, 50).
        Dim gMinXgraph As Integer = 80 'px; graph start
        Dim gMinYgraph As Integer = 50 'py
        Dim gWidth, gHeight As Integer
        gWidth = 360 'pixel
        gHeight = 360 'pixel

        g.DrawString("SIMPLE QUADRATIC REGRESSION", dFont, dColor, 40, 10, dFormat)

        esp = dMaxX - dMinX
        ys = dMaxY - dMinY
        wx = esp / gWidth

        ' 361 evenly spaced x values span dMinX to dMaxX, one per pixel column.
        For wj = 0 To 360
            x = dMinX + wj * wx
            y = dBeta(1, 1) + dBeta(2, 1) * x + dBeta(3, 1) * x ^ 2

            ' Both values scale to 0 to 360 pixels; points whose y falls outside the bounds are
            ' not drawn.
            wi = (x - dMinX) / esp * 360
            wy = (y - dMinY) / ys * 360

            If wi >= 0 And wi <= gWidth Then
                If wy >= 0 And wy <= gHeight Then
                    wi += gMinXgraph
                    ' The screen y axis points down, so y = dMaxY maps to wy 360 and then to pixel
                    ' row 50, the top.
                    wy = gHeight - wy + gMinYgraph
                    g.FillEllipse(Brushes.Blue, wi - 1, wy - 1, 3, 3)
                End If
            End If
        Next wj

    End Sub

    Private Sub findYHat()
        Dim wi As Integer
        Dim wl As Integer

        wl = iLess

        ReDim dYHat(wl)

        For wi = 1 To wl
            ' The fitted value at each original x, using the same formula as graphGraph but
            ' reading dData instead of dX.
            dYHat(wi) = dBeta(1, 1) + dBeta(2, 1) * dData(1, wi) + dBeta(3, 1) * dData(1, wi) ^ 2
        Next wi
    End Sub
End Class
