''' <summary>
''' Runs a chi-square test of independence on the groups held in dData and appends a text report to
''' sDocu. The OK handler first checks that there are at least two groups of equal size and copies
''' them into a 1-based table, transposed if requested. It then fills row, column and grand totals,
''' expected counts, the statistic and its right-tail probability, in that order, because each step
''' reads the fields the step before it filled. A 2 x 2 table also gets a Yates-corrected statistic,
''' and a likelihood-ratio G statistic can be computed from the same observed and expected arrays.
''' </summary>
Public Class dlgChiIndependence
    ''' <summary>
    ''' Table dimensions after any transpose; each group is one row unless isExchangeRowCol is set.
    ''' </summary>
    Dim iRow As Integer
    Dim iCol As Integer
    Dim iDF As Integer
    ''' <summary>
    ''' Both tables are sized with upper bounds iRow and iCol and used from index 1, so row 0 and
    ''' column 0 stay zero.
    ''' </summary>
    Dim dDataForChi(,) As Double
    Dim dExpectedData(,) As Double
    ''' <summary>
    ''' Row totals, column totals and grand total of the observed table, all filled by findColHap.
    ''' </summary>
    Dim dRowHap() As Double
    Dim dColHap() As Double
    Dim dTotHap As Double
    ''' <summary>
    ''' Copied from the exchange check box; when True, groups become columns and elements become
    ''' rows.
    ''' </summary>
    Dim isExchangeRowCol As Boolean

    Dim dChiSq As Double    'chi-square value
    Dim dChiSqY As Double   'chi-square value after Yates' correction
    Dim dProb As Double     'the probability for chi-square
    Dim dProbY As Double    'the probability for chi-square after Yates' correction
    ''' <summary>
    ''' Decimal significance level parsed from the combo box text, with 0.05F passed as the default.
    ''' </summary>
    Dim sSigLevel As Single

    Dim bGTest As Boolean   'whether doing G Test? default is no
    Dim dGValue As Double
    Dim dProbG As Double
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Clearing sDocu drops any report text gathered so far.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgChiIndependence_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Runs however the dialog closes, so the other forms are re-enabled even without a button
        ' click.
        activateOtherForms()
    End Sub

    Private Sub dlgChiIndependence_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.MdiParent = frmMain
        With Me
            ' Centres the dialog inside the main form.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            ' The 5% entry is preselected.
            .Text = "5%"
        End With

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()
        ' On a failed check, the message goes into sDocu and is written out in place of a test.
        If iGroupSu < 2 Then
            sDocu &= " At least two groups are needed!" & vbCrLf
            writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If
        ' Equal group sizes are needed because each group becomes one row or column of a
        ' rectangular table.
        Dim bSameOrNOt As Boolean = whetherSameOrNOt()
        If bSameOrNOt = False Then
            sDocu &= " All groups must have the same number of elements!" & vbCrLf
            writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If
        ' checkExchange must run before makeReDim, which reads isExchangeRowCol to choose the
        ' table's shape.
        Call checkExchange()
        Call makeReDim()
        If isExchangeRowCol Then
            Call showDataTable2DRawswitchRowCol()
        Else
            Call showDataTable2DRaw()
        End If
        ' For example, 3 groups of 4 elements give (3 - 1)(4 - 1) = 6 degrees of freedom.
        iDF = (iRow - 1) * (iCol - 1)
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05F)
        Call findColHap()
        Call findExpectedValues()
        Call writeTitle()
        Call sayHypothesis()
        Call writeObsExp()
        Call findChiSquare()

        dProb = findRightFromChi(dChiSq, iDF)
        ' The Yates branch runs only for two groups of two elements, a 2 x 2 table either way
        ' round; findChiSquare fills dChiSqY under the same test.
        If iGroupSu = 2 And iElement(1) = 2 Then
            dProbY = findRightFromChi(dChiSqY, iDF)
        End If

        Call writeChiEquation()

        Call showChiProb()
        sayComments(dProb)

        If iGroupSu = 2 And iElement(1) = 2 Then
            Call writeChiEquationY()
            Call showChiProbY()
            sayComments(dProbY)
        End If

        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    ''' <summary>
    ''' Compares every group's element count with group 1's; with fewer than two groups the loop
    ''' does not run and True is returned.
    ''' </summary>
    Public Function whetherSameOrNOt() As Boolean

        Dim bReturn As Boolean = True
        Dim i As Integer

        For i = 2 To iGroupSu
            If iElement(1) <> iElement(i) Then
                bReturn = False
                Exit For
            End If
        Next i

        Return bReturn
    End Function
    Private Sub checkExchange()
        If chkExchange.Checked Then
            isExchangeRowCol = True
        Else
            isExchangeRowCol = False
        End If
    End Sub

    Private Sub makeReDim()

        If isExchangeRowCol Then
            ' For example, 2 groups of 3 elements with exchange checked give iRow = 3 and iCol =
            ' 2, and each cell (i, j) is read from dData(j, i).
            iRow = iElement(1)
            iCol = iGroupSu
        Else
            iRow = iGroupSu
            iCol = iElement(1)
        End If

        ' ReDim without Preserve clears every array, so nothing carries over from an earlier run.
        ReDim dDataForChi(iRow, iCol)
        ReDim dExpectedData(iRow, iCol)
        ReDim dRowHap(iRow)
        ReDim dColHap(iCol)

        Dim i, j As Integer

        If isExchangeRowCol Then

            For i = 1 To iRow
                For j = 1 To iCol
                    dDataForChi(i, j) = dData(j, i)
                Next
            Next
        Else

            For i = 1 To iRow
                For j = 1 To iCol
                    dDataForChi(i, j) = dData(i, j)
                Next
            Next
        End If

    End Sub
    ''' <summary>
    ''' Fills row totals, column totals and the grand total; the grand total is the sum of the row
    ''' totals.
    ''' </summary>
    Private Sub findColHap()
        dTotHap = 0
        Dim dHap As Double

        Dim i, j As Integer
        For i = 1 To iRow
            dHap = 0
            For j = 1 To iCol
                dHap += dDataForChi(i, j)
            Next
            dRowHap(i) = dHap
            dTotHap += dHap
        Next

        For j = 1 To iCol
            dHap = 0
            For i = 1 To iRow
                dHap += dDataForChi(i, j)
            Next
            dColHap(j) = dHap
        Next

    End Sub
    Private Sub findExpectedValues()
        Dim i, j As Integer
        For i = 1 To iRow
            For j = 1 To iCol
                ' Expected count = row total times column total over grand total: row 30, column
                ' 40 and total 100 give 12. An all-zero table gives 0/0, which is NaN for Double.
                dExpectedData(i, j) = dRowHap(i) * dColHap(j) / dTotHap
            Next
        Next
    End Sub
    Private Sub writeTitle()

        Dim sTitle As String = ""
        sTitle &= "CHI-SQUARE INDEPENDENCE TEST" & vbCrLf & vbCrLf
        sDocu &= sTitle

    End Sub
    ''' <summary>
    ''' Each row prints an Obs line and an Exp line, both ending with that row's total, then a
    ''' separator, and a final Sum line gives column totals and the grand total.
    ''' </summary>
    Private Sub writeObsExp()
        Dim sReturn As String = ""
        sReturn &= "  Row   |"
        Dim j As Integer

        For j = 1 To iCol
            ' Each header cell is the right-aligned word "Col" plus a two-wide column number,
            ' together iTotLength wide to match the data cells.
            sReturn &= writeStringRight(iTotLength - 2, "Col") & writeIntegerRight(2, j)
        Next
        sReturn &= " |" & writeStringRight(iTotLength, "Sum") & vbCrLf
        sReturn &= "  ------+"
        For j = 1 To iCol
            sReturn &= writeSymbol(iTotLength, "-")
        Next
        sReturn &= "-+" & writeSymbol(iTotLength, "-") & vbCrLf

        Dim i As Integer
        For i = 1 To iRow
            sReturn &= "  Obs" & writeIntegerRight(2, i) & " |"
            For j = 1 To iCol
                ' Observed counts are printed with ToString, while expected counts and totals go
                ' through writeDAR.
                sReturn &= writeStringRight(iTotLength, dDataForChi(i, j).ToString)
            Next
            sReturn &= " |" & writeDAR(iTotLength, dRowHap(i)) & vbCrLf
            sReturn &= "  Exp" & writeIntegerRight(2, i) & " |"
            For j = 1 To iCol
                sReturn &= writeDAR(iTotLength, dExpectedData(i, j))
            Next
            sReturn &= " |" & writeDAR(iTotLength, dRowHap(i)) & vbCrLf
            ' A full-width rule closes only the last row; between rows the rule leaves the Sum
            ' column blank.
            If i = iRow Then
                sReturn &= "  ------+"
            Else
                sReturn &= "        +"
            End If
            For j = 1 To iCol
                sReturn &= writeSymbol(iTotLength, "-")
            Next
            If i = iRow Then
                sReturn &= "-+" & writeSymbol(iTotLength, "-") & vbCrLf
            Else
                sReturn &= "-+" & writeSymbol(iTotLength, " ") & vbCrLf
            End If

        Next

        sReturn &= "  Sum   |"
        For j = 1 To iCol
            sReturn &= writeDAR(iTotLength, dColHap(j))
        Next
        sReturn &= " |" & writeDAR(iTotLength, dTotHap) & vbCrLf & vbCrLf & vbCrLf
        sDocu &= sReturn

    End Sub
    Private Sub sayHypothesis()

        Dim sBody As String = ""

        sBody &= "   Ho: Rows and columns are independent." & vbCrLf
        sBody &= "   Ha: There is a relationship between rows and columns." & vbCrLf
        sBody &= "       (Significance Level = " & sSigLevel & ")" & vbCrLf
        sBody &= vbCrLf & vbCrLf

        sDocu &= sBody

    End Sub
    Private Sub findChiSquare()
        dChiSq = 0
        Dim i, j As Integer

        For i = 1 To iRow
            For j = 1 To iCol
                ' Adds (O - E)^2 / E over every cell; O = 10 and E = 12 contribute 4 / 12, about
                ' 0.333.
                dChiSq += (dDataForChi(i, j) - dExpectedData(i, j)) ^ 2 / dExpectedData(i, j)
            Next
        Next

        If iGroupSu = 2 And iElement(1) = 2 Then
            dChiSqY = 0
            For i = 1 To iRow
                For j = 1 To iCol
                    ' Yates takes 0.5 off each absolute deviation before squaring: O = 10 and E =
                    ' 12 give (2 - 0.5)^2 / 12 = 0.1875.
                    dChiSqY += (Math.Abs(dDataForChi(i, j) - dExpectedData(i, j)) - 0.5) ^ 2 / dExpectedData(i, j)
                Next
            Next
        End If

    End Sub
    Private Sub writeChiEquation()
        Dim i, j As Integer
        Dim sBody As String = ""
        sBody &= "  ChiSq = " & vbCrLf
        For i = 1 To iRow
            For j = 1 To iCol
                sBody &= "     (" & writeDD(dDataForChi(i, j)) & " - " & writeDD(dExpectedData(i, j)) & ")^2 / " & _
                    writeDD(dExpectedData(i, j))

                ' Every term except the last cell's is followed by " + "; the last is followed by
                ' "= ", and the total is added after the loop.
                If i < iRow Or j < iCol Then
                    sBody &= " + " & vbCrLf
                Else
                    sBody &= vbCrLf
                    sBody &= "    = "
                End If
            Next
        Next
        sBody &= writeDD(dChiSq) & vbCrLf & vbCrLf
        sDocu &= sBody

    End Sub
    ''' <summary>
    ''' Prints the degrees of freedom, the critical value findChiFromP gives for sSigLevel and iDF,
    ''' the statistic, and its p-value followed by writeLT's marker.
    ''' </summary>
    Private Sub showChiProb()

        Dim sBody As String = ""
        sBody &= "    Degree of Freedom = (" & iRow & " - 1)(" & iCol & " - 1) = " & iDF & vbCrLf
        Dim dTemp As Double = findChiFromP(sSigLevel, iDF)
        sBody &= "    Critical Value: ChiSq(" & sSigLevel & ", " & iDF & ") = " & writeDD(dTemp) & vbCrLf & vbCrLf
        sBody &= "    ChiSq = " & writeDD(dChiSq) & vbCrLf & vbCrLf
        sBody &= "    P(>ChiSq) = " & writeDD(dProb) & writeLT(dProb, sSigLevel)
        sBody &= vbCrLf
        sBody &= vbCrLf
        sDocu &= sBody

    End Sub
    Private Sub sayComments(ByVal dP As Double)

        Dim sBody As String = ""
        ' Rejection needs p strictly below the level; a p-value equal to sSigLevel fails to
        ' reject.
        If dP < sSigLevel Then
            sBody &= "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sBody &= "    There is a relationship between rows and columns." & vbCrLf
        Else
            sBody &= "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sBody &= "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sBody &= vbCrLf
        sBody &= vbCrLf
        sDocu &= sBody

    End Sub
    ''' <summary>
    ''' Same layout as writeChiEquation, with the 0.5 correction shown inside each term.
    ''' </summary>
    Private Sub writeChiEquationY()
        Dim i, j As Integer
        Dim sBody As String = ""
        sBody &= "  ChiSq =  (Yates' corrected)" & vbCrLf
        For i = 1 To iRow
            For j = 1 To iCol
                sBody &= "     (|" & writeDD(dDataForChi(i, j)) & " - " & writeDD(dExpectedData(i, j)) & "| - 0.5)^2 / " & _
                    writeDD(dExpectedData(i, j))

                If i < iRow Or j < iCol Then
                    sBody &= " + " & vbCrLf
                Else
                    sBody &= vbCrLf
                    sBody &= "    = "
                End If
            Next
        Next
        sBody &= writeDD(dChiSqY) & vbCrLf & vbCrLf
        sDocu &= sBody
    End Sub

    Private Sub showChiProbY()

        Dim sBody As String = ""
        ' Unlike showChiProb, only the degrees of freedom value is shown here, not the (iRow -
        ' 1)(iCol - 1) product.
        sBody &= "    Degree of Freedom = " & iDF & vbCrLf
        Dim dTemp As Double = findChiFromP(sSigLevel, iDF)
        sBody &= "    Critical Value: ChiSq(" & sSigLevel & ", " & iDF & ") = " & writeDD(dTemp) & vbCrLf & vbCrLf
        sBody &= "    ChiSq = " & writeDD(dChiSqY) & vbCrLf & vbCrLf
        sBody &= "    P(>ChiSq) = " & writeDD(dProbY) & writeLT(dProbY, sSigLevel)
        sBody &= vbCrLf
        sBody &= vbCrLf
        sDocu &= sBody
    End Sub

    Private Sub findGTest()
        dGValue = 0
        Dim i, j As Integer

        For i = 1 To iRow
            For j = 1 To iCol
                ' G = 2 times the sum of O ln(O / E); O = 10 and E = 12 add 10 ln(0.833), about
                ' -1.82, before doubling.
                dGValue += dDataForChi(i, j) * Math.Log(dDataForChi(i, j) / dExpectedData(i, j))
            Next
        Next

        dGValue *= 2
        ' The same (iRow - 1)(iCol - 1) as iDF, converted back to Integer for the lookup.
        Dim dDF As Object = (iRow - 1) * (iCol - 1)
        dProbG = findRightFromChi(dGValue, CInt(dDF))
    End Sub

    ''' <summary>
    ''' Reads dGValue and dProbG from findGTest and iDF from the OK handler, so both must run before
    ''' this method.
    ''' </summary>
    Private Sub showGTest()

        Dim sBody As String = ""
        sBody &= "G TEST (LIKELIHOOD-RATIO TEST)" & vbCrLf & vbCrLf
        sBody &= "    G = 2 * ( " & vbCrLf
        Dim i, j As Integer
        For i = 1 To iRow
            For j = 1 To iCol
                sBody &= "        " & writeDD(dDataForChi(i, j)) & " * Ln(" & writeDD(dDataForChi(i, j)) & " / "
                sBody &= writeDD(dExpectedData(i, j)) & ")"
                ' The closing parenthesis of the 2 * ( ... ) expression follows only the last
                ' cell's term.
                If i = iRow And j = iCol Then
                    sBody &= ")" & vbCrLf
                Else
                    sBody &= " + " & vbCrLf
                End If
            Next
        Next

        sBody &= "      = " & writeDD(dGValue) & vbCrLf & vbCrLf

        sBody &= "    Degree of Freedom = (" & iRow & " - 1)(" & iCol & " - 1) = " & iDF & vbCrLf
        Dim dTemp As Double = findChiFromP(sSigLevel, iDF)
        sBody &= "    Critical Value: ChiSq(" & sSigLevel & ", " & iDF & ") = " & writeDD(dTemp) & vbCrLf & vbCrLf

        sBody &= "    P(>G) = " & writeDD(dProbG) & writeLT(dProbG, sSigLevel) & vbCrLf

        sBody &= vbCrLf
        sDocu &= sBody
    End Sub

End Class
