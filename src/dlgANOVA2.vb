''' <summary>
''' Runs a two-way analysis of variance with one observation per cell on the shared grid dData,
''' whose rows are the iGroupSu groups and whose columns number iElement(1). Sums and means feed the
''' sums of squares, then degrees of freedom, mean squares, F values and right-tail probabilities.
''' Each stage reads class fields set by the stage before it, so OK_Button_Click must keep its call
''' order. The results are then appended to the shared report string sDocu as hypotheses, an ANOVA
''' table, decisions and interval plots.
''' </summary>
Public Class dlgANOVA2

    ''' <summary>
    ''' Table dimensions; every array below is indexed from 1 to these counts, and slot 0 is left
    ''' unused.
    ''' </summary>
    Dim lRow, lCol As Long
    Dim dSumRow() As Double, dSumCol() As Double, dSumTot As Double
    Dim dMeanRow() As Double, dMeanCol() As Double, dMeanTot As Double
    Dim dVarRow, dVarCol, dVarErr, dVarTot As Double
    Dim lDFrow, lDFcol, lDFerr, lDFtot As Long
    Dim dMSrow, dMScol, dMSerr As Double
    Dim dFrow, dFcol As Double
    Dim dProw, dPcol As Double
    ''' <summary>
    ''' sSigLevel holds the significance level as a decimal, such as 0.05, and sPercent holds the
    ''' matching confidence percent, such as 95.
    ''' </summary>
    Dim sSigLevel, sPercent As Single
    Dim dPercent As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Cancel discards any report text waiting in sDocu.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgANOVA2_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        activateOtherForms()
    End Sub

    Private Sub dlgANOVA2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain
        ' Centres the dialog inside frmMain's client area.
        Dim Me_Location_Y = (frmMain.Height - Me.Height) / 2
        Me.Top = Me_Location_Y
        Dim Me_Location_X = (frmMain.Width - Me.Width) / 2
        Me.Left = Me_Location_X
        ' Offers three significance levels, with 5% selected by default.
        With Me.cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()
        initializeSumMean()
        findSumMean()
        ' The level has to be read before sayHypothesis and the comment routines print it.
        readSigLevel()
        findVariation()
        findDF()
        findMeanSquare()
        findFvalue()
        findFprob()
        showTitle()
        sayHypothesis()
        showFtable()
        sayComment1()
        sayComment2()
        drawCIrow()
        drawCIcol()
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub initializeSumMean()
        Dim i, j As Integer
        ' Every row is read with the first group's element count, so the groups are expected to be
        ' equally long.
        lRow = iGroupSu
        lCol = iElement(1)
        ReDim dSumRow(lRow), dSumCol(lCol)
        ReDim dMeanRow(lRow), dMeanCol(lCol)
        For i = 1 To lRow
            dSumRow(i) = 0
        Next i
        For j = 1 To lCol
            dSumCol(j) = 0
        Next j
        dSumTot = 0
        ' The variation totals must start at zero because findVariation adds into them with +=.
        dVarRow = 0
        dVarCol = 0
        dVarErr = 0
        dVarTot = 0
    End Sub

    Private Sub findSumMean()
        Dim i, j As Long
        For i = 1 To lRow
            For j = 1 To lCol
                dSumRow(i) += dData(i, j)
                dSumTot += dData(i, j)
            Next j
        Next i
        For j = 1 To lCol
            For i = 1 To lRow
                dSumCol(j) += dData(i, j)
            Next i
        Next j
        For i = 1 To lRow
            ' For example, row sums 6 and 12 with lCol = 3 give row means 2 and 4, and the grand
            ' mean becomes 18 / 6 = 3.
            dMeanRow(i) = dSumRow(i) / lCol
        Next i
        For j = 1 To lCol
            dMeanCol(j) = dSumCol(j) / lRow
        Next j
        dMeanTot = dSumTot / (lRow * lCol)
    End Sub

    Private Sub readSigLevel()
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        sPercent = 100 - sSigLevel * 100
        dPercent = sPercent
    End Sub

    Private Sub findVariation()
        Dim i, j As Long
        For i = 1 To lRow
            For j = 1 To lCol
                ' The total sum of squares is taken about the grand mean.
                dVarTot += (dData(i, j) - dMeanTot) ^ 2
            Next j
        Next i
        For i = 1 To lRow
            ' Each squared deviation of a row mean is weighted by the number of cells in that row.
            ' With row means 2 and 4, a grand mean of 3 and lCol = 3, this gives 3·1 + 3·1 = 6.
            dVarRow += lCol * (dMeanRow(i) - dMeanTot) ^ 2
        Next i
        For j = 1 To lCol
            dVarCol += lRow * (dMeanCol(j) - dMeanTot) ^ 2
        Next j
        ' The error variation is whatever the row and column effects leave unexplained; with one
        ' value per cell it also absorbs any interaction.
        dVarErr = dVarTot - dVarRow - dVarCol
    End Sub

    Private Sub findDF()
        lDFrow = lRow - 1
        lDFcol = lCol - 1
        ' In a 2×3 table the degrees of freedom are row 1, column 2, error 2 and total 5, and the
        ' first three add up to the total.
        lDFerr = (lRow - 1) * (lCol - 1)
        lDFtot = (lRow * lCol) - 1
    End Sub

    Private Sub findMeanSquare()
        ' With a single row or column the divisor is zero, and Double division then gives Infinity
        ' or NaN instead of raising an exception.
        dMSrow = dVarRow / lDFrow
        dMScol = dVarCol / lDFcol
        dMSerr = dVarErr / lDFerr
    End Sub

    Private Sub findFvalue()
        dFrow = dMSrow / dMSerr
        dFcol = dMScol / dMSerr
    End Sub

    Private Sub findFprob()
        ' Each F value is referred to its own numerator degrees of freedom, with the error degrees
        ' of freedom as the denominator.
        dProw = findRightFromF(dFrow, lDFrow, lDFerr)
        dPcol = findRightFromF(dFcol, lDFcol, lDFerr)
    End Sub

    Private Sub showTitle()
        sDocu &= "TWO-WAY ANALYSIS OF VARIANCE (ANOVA)" & vbNewLine
        sDocu &= vbNewLine
    End Sub

    Private Sub sayHypothesis()
        Dim s As String = ""
        s &= "  Hypotheses" & vbNewLine & vbNewLine
        s &= "    Ho1: All population means of the row are equal." & vbNewLine
        s &= "    Ha1: At least one population mean of the row is different." & vbNewLine
        s &= "         (significance level = " & wSS(sSigLevel) & ")" & vbNewLine
        s &= vbNewLine
        s &= "    Ho2: All population means of the column are equal." & vbNewLine
        s &= "    Ha2: At least one population mean of the column is different." & vbNewLine
        s &= "         (significance level = " & wSS(sSigLevel) & ")" & vbNewLine
        s &= vbNewLine & vbNewLine
        sDocu &= s
    End Sub

    Private Sub showFtable()
        Dim s As String = ""
        s &= "  ANOVA TABLE" & vbNewLine & vbNewLine
        ' The SS and MS columns are 4 and 2 characters wider than iTotLength, so the headings line
        ' up with the values writeDAR writes below them.
        s &= "    Source   DF" & writeStringRight(iTotLength + 4, "SS") & writeStringRight(iTotLength + 2, "MS")
        s &= writeStringRight(iTotLength, "F") & writeStringRight(iTotLength, "P(>F)") & vbNewLine
        s &= "   ------------" & writeSymbol(iTotLength + 4, "-") & writeSymbol(iTotLength + 2, "-")
        s &= writeSymbol(iTotLength, "-") & writeSymbol(iTotLength, "-") & vbNewLine
        s &= "    Row   " & writeIntegerRight(5, lDFrow) & writeDAR(iTotLength + 4, dVarRow)
        s &= writeDAR(iTotLength + 2, dMSrow) & writeDAR(iTotLength, dFrow)
        ' Very small probabilities are printed as "<.0001" instead of being rounded to zero at
        ' iDeciP decimals.
        If dProw < 0.0001 Then
            s &= writeStringRight(iTotLength, "<.0001") & vbNewLine
        Else
            s &= writeDoubleRight(iTotLength, iDeciP, dProw) & vbNewLine
        End If
        s &= "    Col   " & writeIntegerRight(5, lDFcol) & writeDAR(iTotLength + 4, dVarCol)
        s &= writeDAR(iTotLength + 2, dMScol) & writeDAR(iTotLength, dFcol)
        If dPcol < 0.0001 Then
            s &= writeStringRight(iTotLength, "<.0001") & vbNewLine
        Else
            s &= writeDoubleRight(iTotLength, iDeciP, dPcol) & vbNewLine
        End If
        s &= "    Error " & writeIntegerRight(5, lDFerr) & writeDAR(iTotLength + 4, dVarErr)
        s &= writeDAR(iTotLength + 2, dMSerr) & vbNewLine
        s &= "   ------------" & writeSymbol(iTotLength + 4, "-") & writeSymbol(iTotLength + 2, "-")
        s &= writeSymbol(iTotLength, "-") & writeSymbol(iTotLength, "-") & vbNewLine
        ' The Total row shows only its degrees of freedom and the total sum of squares.
        s &= "    Total " & writeIntegerRight(5, lDFtot) & writeDAR(iTotLength + 4, dVarTot) & vbNewLine
        s &= vbNewLine & vbNewLine
        sDocu &= s
    End Sub

    Private Sub sayComment1()
        Dim s As String = ""
        ' The hypothesis is rejected only when the probability is strictly below the level; a
        ' probability equal to the level fails to reject.
        If dProw < sSigLevel Then
            s &= "    Reject the null hypothesis 1." & vbNewLine
            s &= "    At least one population mean of the row is different at the significance level " & wSS(sSigLevel) & "." & vbNewLine
        Else
            s &= "    Fail to reject the null hypothesis 1 at the significance level " & wSS(sSigLevel) & "." & vbNewLine
            s &= "    There is not enough evidence to support the alternative hypothesis 1." & vbNewLine
        End If
        s &= vbNewLine
        sDocu &= s
    End Sub

    Private Sub sayComment2()
        Dim s As String = ""
        If dPcol < sSigLevel Then
            s &= "    Reject the null hypothesis 2." & vbNewLine
            ' Here sSigLevel is concatenated directly rather than passed through wSS, so it
            ' appears in default Single formatting.
            s &= "    At least one population mean of the column is different at the significance level " & sSigLevel & "." & vbNewLine
        Else
            s &= "    Fail to reject the null hypothesis 2 at the significance level " & sSigLevel & "." & vbNewLine
            s &= "    There is not enough evidence to support the alternative hypothesis 2." & vbNewLine
        End If
        s &= vbNewLine
        s &= vbNewLine
        sDocu &= s
    End Sub

    Private Sub drawCIrow()
        ' The confidence percent, such as 95 for a 5% level, sets the level of the row intervals.
        drawAllCI(sPercent)
        sDocu &= vbNewLine
    End Sub

    Private Sub drawCIcol()
        drawAllCIcol(sPercent)
        sDocu &= vbNewLine
    End Sub

End Class
