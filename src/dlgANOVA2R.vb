''' <summary>
''' Runs a two-way analysis of variance with replication on the shared three-dimensional data array
''' dData2 and appends a plain-text report to the shared buffer sDocu. The OK handler drives a fixed
''' pipeline. It reads the significance level, copies the grid size and per-cell replicate counts,
''' and prints the data table. It then sizes the arrays, counts observations, computes cell, row,
''' column and grand means, and computes the sums of squares. Finally it writes the title,
''' hypotheses, ANOVA table and decisions. Each step reads fields filled by earlier steps, so that
''' call order must be kept, while Cancel empties sDocu instead.
''' </summary>
Public Class dlgANOVA2R

    ''' <summary>
    ''' Significance level as a fraction, for example 0.05 when "5%" is chosen; set by readSigLevel
    ''' and read by the hypothesis and decision text.
    ''' </summary>
    Private sSigLevel As Single

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Cancel empties the shared report buffer, discarding any text pending in it.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgANOVA2R_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Disposal also reactivates the other forms, so they come back even when the dialog closes
        ' without either button; after a button click this runs a second time.
        activateOtherForms()
    End Sub

    Private Sub dlgANOVA2R_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The dialog becomes an MDI child and is centred in frmMain; for example a parent 600 high
        ' and a dialog 200 high give Top = 200.
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            ' 5% is preselected, matching the fallback value passed in readSigLevel.
            .Text = "5%"
        End With
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()
        ' These calls must stay in this order, because each reads fields set by the ones before
        ' it. For example, findVariation needs all the means, and makeTable sets PR, PC and PI,
        ' which sayRejectOrNot compares. The data table is appended before the title, so it
        ' appears first in the report.
        readSigLevel()
        setInitialValues()
        showDataTable3D()
        fixArray()
        howManyElement()
        findMeanCell()
        findMeanRow()
        findMeanCol()
        findMeanTotal()
        findVariation()
        writeTitle()
        sayHypothesis()
        makeTable()
        sayRejectOrNot()
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readSigLevel()
        ' Converts the combo text such as "10%" into a fraction, with 0.05 passed alongside as in
        ' the default preset.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
    End Sub

    Private Sub setInitialValues()
        ' iRow, iCol and the per-cell replicate counts iRowCol come from shared values. iHigh ends
        ' as the largest count in any cell and bounds the depth scanned in showDataTable3D; counts
        ' 2, 3, 3 and 1 give iHigh = 3.
        iRow = Ja1Su
        iCol = Ja2Su
        iRowCol = jElement
        iHigh = 0
        For i As Integer = 1 To iRow
            For j As Integer = 1 To iCol
                If iRowCol(i, j) > iHigh Then
                    iHigh = iRowCol(i, j)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sums of squares filled by findVariation: total, row, column, interaction and error.
    ''' </summary>
    Dim dVT, dVR, dVC, dVI, dVE As Double
    ''' <summary>
    ''' Right-tail probabilities of the row, column and interaction F statistics, set in makeTable.
    ''' </summary>
    Dim PR, PC, PI As Double

    ''' <summary>
    ''' Class-level mean arrays, sized in fixArray and indexed from 1; slot 0 stays unused.
    ''' </summary>
    Dim dMeanCell(,) As Double
    Dim dMeanRow() As Double
    Dim dMeanCol() As Double
    Dim dMeanTot As Double

    ''' <summary>
    ''' Observation counts per row, per column and overall, derived from iRowCol in howManyElement.
    ''' </summary>
    Dim iRowElement() As Integer
    Dim iColElement() As Integer
    Dim iTotalElement As Integer

    ''' <summary>
    ''' Builds a display table of the raw data with cell, row, column and grand means. A zero value
    ''' counts as an empty slot here: it is skipped in totals and counts and printed as blanks. A
    ''' group with no values gets a mean of 0 rather than a division by zero.
    ''' </summary>
    Public Sub showDataTable3D()
        Dim sWrite As String = ""

        Dim iGrandTotal As Double
        Dim iGrandElement As Integer
        Dim iRowTotal(), iColTotal(), iRowcolTotal(,) As Double
        Dim iRowcolElement(,) As Integer
        Dim iRowTotalElement(), iColTotalElement() As Integer
        Dim iJmlhRowcol() As Object
        ReDim iRowTotal(iRow), iColTotal(iCol), iRowcolTotal(iRow, iCol)
        ReDim iRowTotalElement(iRow), iColTotalElement(iCol)
        ReDim iJmlhRowcol(iRow)
        ReDim iRowcolElement(iRow, iCol)
        For i As Integer = 1 To iRow
            For j As Integer = 1 To iCol
                For k As Integer = 1 To iHigh
                    If dData2(i, j, k) <> 0 Then
                        iRowTotal(i) += dData2(i, j, k)
                        iRowTotalElement(i) += 1
                        iColTotal(j) += dData2(i, j, k)
                        iColTotalElement(j) += 1
                        iRowcolTotal(i, j) += dData2(i, j, k)
                        iRowcolElement(i, j) += 1
                        iGrandTotal += dData2(i, j, k)
                        iGrandElement += 1
                    End If
                Next
            Next
        Next
        ' These local arrays share names with the class fields but are separate, so the means
        ' computed here serve only the printed table. The means used in the ANOVA are recomputed
        ' by the findMean methods.
        Dim dMeanCell(iRow, iCol) As Double
        For i As Integer = 1 To iRow
            For j As Integer = 1 To iCol
                If iRowcolElement(i, j) > 0 Then
                    dMeanCell(i, j) = iRowcolTotal(i, j) / iRowcolElement(i, j)
                Else
                    dMeanCell(i, j) = 0
                End If
            Next
        Next
        Dim dMeanRow(iRow) As Double
        For i As Integer = 1 To iRow
            If iRowTotalElement(i) > 0 Then
                dMeanRow(i) = iRowTotal(i) / iRowTotalElement(i)
            Else
                dMeanRow(i) = 0
            End If
        Next
        Dim dMeanCol(iCol) As Double
        For j As Integer = 1 To iCol
            If iColTotalElement(j) > 0 Then
                dMeanCol(j) = iColTotal(j) / iColTotalElement(j)
            Else
                dMeanCol(j) = 0
            End If
        Next
        Dim dGrandMean As Double
        If iGrandElement > 0 Then
            dGrandMean = iGrandTotal / iGrandElement
        Else
            dGrandMean = 0
        End If
        ' iJmlhRowcol(i) becomes the largest nonzero count among the row's cells and sets how many
        ' data lines the row block prints. Cells with counts 2 and 3 give three lines, and the
        ' shorter cell is padded with blanks.
        For i As Integer = 1 To iRow
            iJmlhRowcol(i) = iRowcolElement(i, 1)
            For j As Integer = 1 To iCol
                If iRowcolElement(i, j) > iJmlhRowcol(i) Then iJmlhRowcol(i) = iRowcolElement(i, j)
            Next
        Next

        sWrite &= "DATA TABLE (Two Way With Replication)" & vbCrLf & vbCrLf
        sWrite &= "        "
        For j As Integer = 1 To iCol
            ' Each label is "Col" right-aligned in iTotLength - 2 characters plus a two-digit
            ' number, so it fills iTotLength and lines up with the value columns.
            sWrite &= writeStringRight(iTotLength - 2, "Col") & writeIntegerRight(2, j)
        Next
        sWrite &= writeStringRight(iTotLength, "Mean") & vbCrLf
        sWrite &= "        "
        For j As Integer = 1 To iCol + 1
            sWrite &= writeSymbol(iTotLength, "-")
        Next
        sWrite &= vbCrLf
        For i As Integer = 1 To iRow
            sWrite &= "  Row" & writeIntegerRight(2, i) & " "
            For k As Integer = 1 To iJmlhRowcol(i)
                ' Continuation lines start with eight spaces, the same width as the "  Row nn "
                ' prefix on the first line.
                If k > 1 Then sWrite &= "        "
                For j As Integer = 1 To iCol
                    If dData2(i, j, k) <> 0 Then
                        sWrite &= writeDAR(iTotLength, dData2(i, j, k))
                    Else
                        sWrite &= writeSymbol(iTotLength, " ")
                    End If
                Next
                sWrite &= vbCrLf
            Next
            sWrite &= "        "
            For j As Integer = 1 To iCol
                sWrite &= "  " & writeSymbol(iTotLength - 2, "-")
            Next
            sWrite &= vbCrLf
            sWrite &= "        "
            For j As Integer = 1 To iCol
                sWrite &= writeDAR(iTotLength, dMeanCell(i, j))
            Next
            sWrite &= writeDAR(iTotLength, dMeanRow(i)) & vbCrLf
            sWrite &= "        "
            For j As Integer = 1 To iCol + 1
                sWrite &= writeSymbol(iTotLength, "-")
            Next
            sWrite &= vbCrLf
        Next
        ' The closing line holds the column means and, in the last column, the grand mean.
        sWrite &= "  Mean  "
        For j As Integer = 1 To iCol
            sWrite &= writeDAR(iTotLength, dMeanCol(j))
        Next
        sWrite &= writeDAR(iTotLength, dGrandMean) & vbCrLf & vbCrLf & vbCrLf
        sDocu &= sWrite
    End Sub

    ''' <summary>
    ''' ReDim without Preserve resizes these arrays to the current grid and resets them to zero. It
    ''' must run after setInitialValues and before the counting and mean steps.
    ''' </summary>
    Private Sub fixArray()
        ReDim dMeanCell(iRow, iCol)
        ReDim dMeanRow(iRow)
        ReDim dMeanCol(iCol)

        ReDim iRowElement(iRow)
        ReDim iColElement(iCol)
    End Sub

    ''' <summary>
    ''' Counts come from the declared replicate counts, not from nonzero values; a row whose cells
    ''' hold 2 and 3 replicates gets iRowElement = 5.
    ''' </summary>
    Private Sub howManyElement()
        For i As Integer = 1 To iRow
            iRowElement(i) = 0
            For j As Integer = 1 To iCol
                iRowElement(i) = iRowElement(i) + iRowCol(i, j)
            Next
        Next

        For j As Integer = 1 To iCol
            iColElement(j) = 0
            For i As Integer = 1 To iRow
                iColElement(j) = iColElement(j) + iRowCol(i, j)
            Next
        Next

        iTotalElement = 0
        For i As Integer = 1 To iRow
            iTotalElement += iRowElement(i)
        Next
    End Sub

    ''' <summary>
    ''' Each cell mean averages the first iRowCol(i, j) slots of dData2, including any zeros among
    ''' them. Every count must be positive, since 0 / 0 in Double arithmetic yields NaN.
    ''' </summary>
    Private Sub findMeanCell()
        Dim hold As Double
        For i As Integer = 1 To iRow
            For j As Integer = 1 To iCol
                hold = 0
                For k As Integer = 1 To iRowCol(i, j)
                    hold = hold + dData2(i, j, k)
                Next
                dMeanCell(i, j) = hold / iRowCol(i, j)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Weighting each cell mean by its count restores the row sum, so the result is the plain mean
    ''' of all observations in the row. For example, cell means 2 (n = 2) and 5 (n = 1) give (4 + 5)
    ''' / 3 = 3.
    ''' </summary>
    Private Sub findMeanRow()
        Dim hold As Double
        For i As Integer = 1 To iRow
            hold = 0
            For j As Integer = 1 To iCol
                hold = hold + dMeanCell(i, j) * iRowCol(i, j)
            Next
            dMeanRow(i) = hold / iRowElement(i)
        Next
    End Sub

    ''' <summary>
    ''' Same weighting as findMeanRow, applied down each column.
    ''' </summary>
    Private Sub findMeanCol()
        Dim hold As Double
        For j As Integer = 1 To iCol
            hold = 0
            For i As Integer = 1 To iRow
                hold = hold + dMeanCell(i, j) * iRowCol(i, j)
            Next
            dMeanCol(j) = hold / iColElement(j)
        Next
    End Sub

    ''' <summary>
    ''' The grand mean is taken directly from the raw values rather than from the row or column
    ''' means.
    ''' </summary>
    Private Sub findMeanTotal()
        Dim hold As Double = 0
        For i As Integer = 1 To iRow
            For j As Integer = 1 To iCol
                For k As Integer = 1 To iRowCol(i, j)
                    hold = hold + dData2(i, j, k)
                Next
            Next
        Next
        dMeanTot = hold / iTotalElement
    End Sub

    ''' <summary>
    ''' dVT sums squared deviations of each observation from the grand mean, and dVE sums squared
    ''' deviations from its own cell mean. Both loops read the same slots as findMeanCell.
    ''' </summary>
    Private Sub findVariation()
        dVT = 0
        dVE = 0
        For i As Integer = 1 To iRow
            For j As Integer = 1 To iCol
                For k As Integer = 1 To iRowCol(i, j)
                    dVT = dVT + (dData2(i, j, k) - dMeanTot) ^ 2
                    dVE = dVE + (dData2(i, j, k) - dMeanCell(i, j)) ^ 2
                Next
            Next
        Next
        dVR = 0
        For i As Integer = 1 To iRow
            ' Each squared deviation of a group mean from the grand mean is weighted by that
            ' group's observation count.
            dVR = dVR + iRowElement(i) * (dMeanRow(i) - dMeanTot) ^ 2
        Next
        dVC = 0
        For j As Integer = 1 To iCol
            dVC = dVC + iColElement(j) * (dMeanCol(j) - dMeanTot) ^ 2
        Next
        dVI = 0
        ' The interaction term is the cell mean minus the row and column effects, squared and
        ' weighted by the cell count. For example, cell 6, row 4, column 5 and grand mean 4 give 6
        ' - 4 - 5 + 4 = 1.
        For i As Integer = 1 To iRow
            For j As Integer = 1 To iCol
                dVI = dVI + iRowCol(i, j) * _
                (dMeanCell(i, j) - dMeanRow(i) - dMeanCol(j) + dMeanTot) ^ 2
            Next
        Next
    End Sub

    Private Sub writeTitle()
        sDocu &= "TWO-WAY ANOVA WITH REPLICATION" & vbCrLf
        sDocu &= vbCrLf
    End Sub

    Private Sub sayHypothesis()
        Dim buff As String = ""
        buff &= "  Hypotheses" & vbCrLf & vbCrLf
        buff &= "    " & "Ho1: All population means of the row are equal." & vbCrLf
        buff &= "    " & "Ha1: At least one population mean of the row is different." & vbCrLf
        buff &= "         (significance level = " & wSS(sSigLevel) & ")" & vbCrLf & vbCrLf
        buff &= "    " & "Ho2: All population means of the column are equal." & vbCrLf
        buff &= "    " & "Ha2: At least one population mean of the column is different." & vbCrLf
        buff &= "         (significance level = " & wSS(sSigLevel) & ")" & vbCrLf & vbCrLf
        buff &= "    " & "Ho3: There is no interaction between rows and columns." & vbCrLf
        buff &= "    " & "Ha3: There are some interactions between rows and columns." & vbCrLf
        buff &= "         (significance level = " & wSS(sSigLevel) & ")" & vbCrLf
        buff &= vbCrLf & vbCrLf
        sDocu &= buff
    End Sub

    Private Sub makeTable()
        Dim hold As String = ""
        Dim DFB As Long = iRow - 1
        Dim DFC As Long = iCol - 1
        Dim DFBC As Long = DFB * DFC
        ' Error degrees of freedom reduce to N minus the number of cells. With 2 rows, 3 columns
        ' and 18 observations, DFB = 1, DFC = 2, DFBC = 2 and DFE = 12.
        Dim DFE As Long = iTotalElement - 1 - DFB - DFC - DFBC

        Dim ssMSR, ssMSC, ssMSI, ssMSE, ssMST As Double
        Dim ssFR, ssFC, ssFI As Double

        ' Each mean square is its sum of squares over its degrees of freedom, and each F statistic
        ' divides by the error mean square.
        ssMSR = dVR / DFB
        ssMSC = dVC / DFC
        ssMSI = dVI / DFBC
        ssMSE = dVE / DFE
        ssMST = dVT / (iTotalElement - 1)

        ssFR = ssMSR / ssMSE
        ssFC = ssMSC / ssMSE
        ssFI = ssMSI / ssMSE

        ' The three probabilities are kept in fields because sayRejectOrNot compares them with the
        ' significance level.
        PR = findRightFromF(ssFR, DFB, DFE)
        PC = findRightFromF(ssFC, DFC, DFE)
        PI = findRightFromF(ssFI, DFBC, DFE)

        ' Return value is prob of F(m,n) larger than the value
        hold &= "  ANOVA TABLE" & vbCrLf & vbCrLf
        hold &= "     Source        DF" & writeStringRight(iTotLength + 4, "SS") & writeStringRight(iTotLength + 2, "MS")
        hold &= writeStringRight(iTotLength, "F") & writeStringRight(iTotLength, "P(>F)") & vbCrLf
        hold &= "    -----------------" & writeSymbol(iTotLength + 4, "-") & writeSymbol(iTotLength + 2, "-")
        hold &= writeSymbol(iTotLength, "-") & writeSymbol(iTotLength, "-") & vbCrLf
        hold &= "     Row         " & writeIntegerRight(4, DFB) & writeDAR(iTotLength + 4, dVR)
        hold &= writeDAR(iTotLength + 2, ssMSR)
        hold &= writeDAR(iTotLength, ssFR)
        ' Probabilities below 0.0001 print as a bound rather than a number. The decimal separator
        ' follows isDecimalComma so the bound matches the rest of the formatted values.
        If PR < 0.0001 Then
            If isDecimalComma Then
                hold &= writeStringRight(iTotLength, "<,0001") & vbCrLf
            Else
                hold &= writeStringRight(iTotLength, "<.0001") & vbCrLf
            End If
        Else
            hold &= writeDoubleRight(iTotLength, iDeciP, PR) & vbCrLf
        End If
        hold &= "     Column      " & writeIntegerRight(4, DFC) & writeDAR(iTotLength + 4, dVC)
        hold &= writeDAR(iTotLength + 2, ssMSC)
        hold &= writeDAR(iTotLength, ssFC)
        If PC < 0.0001 Then
            If isDecimalComma Then
                hold &= writeStringRight(iTotLength, "<,0001") & vbCrLf
            Else
                hold &= writeStringRight(iTotLength, "<.0001") & vbCrLf
            End If
        Else
            hold &= writeDoubleRight(iTotLength, iDeciP, PC) & vbCrLf
        End If
        hold &= "     Interaction " & writeIntegerRight(4, DFBC) & writeDAR(iTotLength + 4, dVI)
        hold &= writeDAR(iTotLength + 2, ssMSI)
        hold &= writeDAR(iTotLength, ssFI)
        If PI < 0.0001 Then
            If isDecimalComma Then
                hold &= writeStringRight(iTotLength, "<,0001") & vbCrLf
            Else
                hold &= writeStringRight(iTotLength, "<.0001") & vbCrLf
            End If
        Else
            hold &= writeDoubleRight(iTotLength, iDeciP, PI) & vbCrLf
        End If
        ' The error and total rows show only degrees of freedom, sum of squares and mean square,
        ' with no F or probability.
        hold &= "     Error       " & writeIntegerRight(4, DFE) & writeDAR(iTotLength + 4, dVE)
        hold &= writeDAR(iTotLength + 2, ssMSE) & vbCrLf
        hold &= "    -----------------" & writeSymbol(iTotLength + 4, "-") & writeSymbol(iTotLength + 2, "-")
        hold &= writeSymbol(iTotLength, "-") & writeSymbol(iTotLength, "-") & vbCrLf
        hold &= "     Total       " & writeIntegerRight(4, iTotalElement - 1) & writeDAR(iTotLength + 4, dVT)
        hold &= writeDAR(iTotLength + 2, ssMST) & vbCrLf
        hold &= vbCrLf & vbCrLf
        sDocu &= hold
    End Sub

    ''' <summary>
    ''' Each of the three tests is judged separately at the same level. The comparison is strict, so
    ''' a probability exactly equal to the level, such as 0.05 at 5%, does not lead to rejection.
    ''' </summary>
    Private Sub sayRejectOrNot()
        Dim buff As String = ""
        If PR < sSigLevel Then
            buff &= "    Reject the null hypothesis 1 at the significance level " & wSS(sSigLevel) & "." & vbCrLf
            buff &= "    At least one population mean of the row is different." & vbCrLf
        Else
            buff &= "    Fail to reject the null hypothesis 1 at the significance level " & wSS(sSigLevel) & "." & vbCrLf
            buff &= "    There is not enough evidence to support the alternative hypothesis 1." & vbCrLf
        End If
        buff &= vbCrLf
        If PC < sSigLevel Then
            buff &= "    Reject the null hypothesis 2 at the significance level " & wSS(sSigLevel) & "." & vbCrLf
            buff &= "    At least one population mean of the column is different." & vbCrLf
        Else
            buff &= "    Fail to reject the null hypothesis 2 at the significance level " & wSS(sSigLevel) & "." & vbCrLf
            buff &= "    There is not enough evidence to support the alternative hypothesis 2." & vbCrLf
        End If
        buff &= vbCrLf
        If PI < sSigLevel Then
            buff &= "    Reject the null hypothesis 3 at the significance level " & wSS(sSigLevel) & "." & vbCrLf
            buff &= "    There are some interactions between rows and columns." & vbCrLf
        Else
            buff &= "    Fail to reject the null hypothesis 3 at the significance level " & wSS(sSigLevel) & "." & vbCrLf
            buff &= "    There is not enough evidence to support the alternative hypothesis 3." & vbCrLf
        End If
        buff &= vbCrLf & vbCrLf
        sDocu &= buff
    End Sub

End Class
