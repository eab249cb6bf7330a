''' <summary>
''' Runs a chi-square homogeneity test on a table whose rows are the iGroupSu groups and whose
''' columns are the elements of each group, copied from dData. It can also run a G test, and it
''' appends a text report to sDocu. OK_Button_Click drives the whole run. It first checks for at
''' least two groups of equal size, then calls the helpers in a fixed order, because each one fills
''' form-level fields that later ones read: totals, then expected counts, then the statistic, then
''' its p-value, then the report text. All arrays are used from index 1, and the report is passed to
''' writeTheResults before the form closes.
''' </summary>
Public Class dlgChiHomogeneity

    ''' <summary>
    ''' Table size, set in makeReDim; iDF is (iRow - 1) * (iCol - 1), so 3 groups of 4 elements give
    ''' 6.
    ''' </summary>
    Dim iRow As Integer
    Dim iCol As Integer
    Dim iDF As Integer
    Dim dDataForChi(,) As Double
    Dim dExpectedData(,) As Double

    ''' <summary>
    ''' Row totals, column totals and grand total, filled by findColHap and read by
    ''' findExpectedValues and writeObsExp.
    ''' </summary>
    Dim dRowHap() As Double
    Dim dColHap() As Double
    Dim dTotHap As Double
    Dim dChiSq As Double
    ''' <summary>
    ''' Set only when the table is exactly 2 x 2.
    ''' </summary>
    Dim dChiSqY As Double
    Dim dProb As Double
    Dim dProbY As Double
    ''' <summary>
    ''' Decimal form of the combo box choice; 0.05 is passed to changePercent2Decimal as the
    ''' fallback.
    ''' </summary>
    Dim sSigLevel As Single

    Dim bGTest As Boolean
    Dim dGValue As Double
    Dim dProbG As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgChiHomogeneity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Centres the dialog inside frmMain.
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

        CheckBoxGTest.Checked = True

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        DialogResult = System.Windows.Forms.DialogResult.OK

        Call activateOtherForms()

        ' Each early exit still writes sDocu and closes the form, so the message reaches the
        ' document.
        If (iGroupSu < 2) Then
            sDocu &= " At least two groups are needed!" & vbCrLf
            Call writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        Dim bSameOrNot As Boolean
        bSameOrNot = whetherSameOrNOt()
        If (bSameOrNot = False) Then
            sDocu &= " All groups must have the same number of elements!" & vbCrLf
            Call writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        ' Must run first: it sets iRow and iCol, which the iDF line and every helper below depend
        ' on.
        Call Me.makeReDim()

        Call showDataTable2DRaw() 'Show Data Table

        iDF = (iRow - 1) * (iCol - 1)
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)

        Call Me.readCheckBoxGTest()
        ' Order matters: totals feed the expected values, the expected values feed the statistic,
        ' and the statistic feeds the p-value and the text.
        Call Me.findColHap()
        Call Me.writeTitle()
        Call Me.sayHypothesis()
        Call Me.findExpectedValues()
        Call Me.writeObsExp()
        Call Me.findChiSquare()
        Call Me.findPValue()
        Call Me.writeChiEquation()
        Call Me.showChiProb()
        Call Me.sayComments(dProb)

        ' The G test reuses the expected values and the iDF already computed.
        If (bGTest) Then
            Call Me.findGTest()
            Call Me.showGTest()
            Call Me.sayComments(dProbG)
        End If

        Call writeTheResults()

        Me.Close()
        frmDocu.richText.Focus()

    End Sub

    ''' <summary>
    ''' Compares each group's count with the first group's count; with a single group the loop never
    ''' runs and True is returned.
    ''' </summary>
    Function whetherSameOrNOt() As Boolean

        Dim bEqual As Boolean = True
        Dim m As Integer

        For m = 2 To iGroupSu
            If (iElement(1) <> iElement(m)) Then
                bEqual = False
                Exit For
            End If
        Next

        Return bEqual

    End Function

    Private Sub readCheckBoxGTest()

        If (CheckBoxGTest.Checked = True) Then
            bGTest = True
        Else
            bGTest = False
        End If

    End Sub

    Private Sub makeReDim()

        iRow = iGroupSu
        iCol = iElement(1)
        ' ReDim takes upper bounds, so indices run from 0 to n; the loops below use only 1 to n.
        ReDim dDataForChi(iRow, iCol)
        ReDim dExpectedData(iRow, iCol)

        ReDim dRowHap(iRow)
        ReDim dColHap(iCol)

        Dim i As Integer
        Dim j As Integer

        For i = 1 To iRow
            For j = 1 To iCol
                dDataForChi(i, j) = dData(i, j)
            Next j
        Next i

    End Sub

    ''' <summary>
    ''' For example, rows {2,3} and {4,1} give row totals 5 and 5, column totals 6 and 4, and a
    ''' grand total of 10.
    ''' </summary>
    Private Sub findColHap()

        Dim i As Integer
        Dim j As Integer
        Dim dSum As Double

        dTotHap = 0.0#
        For i = 1 To iRow
            dSum = 0.0#
            For j = 1 To iCol
                dSum = dSum + dDataForChi(i, j)
            Next j
            dRowHap(i) = dSum
            dTotHap = dTotHap + dSum
        Next i
        For j = 1 To iCol
            dSum = 0.0#
            For i = 1 To iRow
                dSum = dSum + dDataForChi(i, j)
            Next i
            dColHap(j) = dSum
        Next j

    End Sub

    ''' <summary>
    ''' Expected count = row total * column total / grand total; in the example, cell (1,1) gets 5 *
    ''' 6 / 10 = 3. A grand total of zero makes every value NaN, since Double division does not
    ''' throw.
    ''' </summary>
    Private Sub findExpectedValues()

        Dim i As Integer
        Dim j As Integer

        For i = 1 To iRow
            For j = 1 To iCol
                dExpectedData(i, j) = dRowHap(i) * dColHap(j) / dTotHap
            Next j
        Next i

    End Sub

    Private Sub writeTitle()

        Dim sOut As String = ""

        sOut &= "CHI-SQUARE HOMOGENEITY TEST" & vbCrLf & vbCrLf
        sDocu &= sOut

    End Sub

    Private Sub writeObsExp()

        Dim sOut As String = ""
        Dim i As Integer
        Dim j As Integer

        ' Each header is "Col" padded to iTotLength - 2, plus a two-digit number, so it fills
        ' iTotLength like the data cells.
        sOut &= "  Row   |"
        For j = 1 To iCol
            sOut &= writeStringRight(iTotLength - 2, "Col") & writeIntegerRight(2, j)
        Next j
        sOut &= " |" & writeStringRight(iTotLength, "Sum") & vbCrLf

        sOut &= "  ------+"
        For j = 1 To iCol
            sOut &= writeSymbol(iTotLength, "-")
        Next j
        sOut &= "-+" & writeSymbol(iTotLength, "-") & vbCrLf

        ' Each group prints an Obs line and an Exp line, both ending with the row total; only the
        ' last group is followed by a full rule.
        For i = 1 To iRow
            sOut &= "  Obs" & writeIntegerRight(2, i) & " |"
            For j = 1 To iCol
                sOut &= writeStringRight(iTotLength, dDataForChi(i, j).ToString)
            Next j
            sOut &= " |" & writeDAR(iTotLength, dRowHap(i)) & vbCrLf

            sOut &= "  Exp" & writeIntegerRight(2, i) & " |"
            For j = 1 To iCol
                sOut &= writeDAR(iTotLength, dExpectedData(i, j))
            Next j
            sOut &= " |" & writeDAR(iTotLength, dRowHap(i)) & vbCrLf

            If (i = iRow) Then
                sOut &= "  ------+"
            Else
                sOut &= "        +"
            End If
            For j = 1 To iCol
                sOut &= writeSymbol(iTotLength, "-")
            Next j
            If (i = iRow) Then
                sOut &= "-+" & writeSymbol(iTotLength, "-") & vbCrLf
            Else
                sOut &= "-+" & writeSymbol(iTotLength, " ") & vbCrLf
            End If
        Next i

        sOut &= "  Sum   |"
        For j = 1 To iCol
            sOut &= writeDAR(iTotLength, dColHap(j))
        Next j
        sOut &= " |" & writeDAR(iTotLength, dTotHap) & vbCrLf & vbCrLf & vbCrLf

        sDocu &= sOut

    End Sub

    Private Sub sayHypothesis()

        Dim sOut As String = ""

        sOut &= "   Ho: The distributions of the " & iGroupSu & " populations (rows) are the same." & vbCrLf
        sOut &= "   Ha: At least one population distribution is different from the other." & vbCrLf
        sOut &= "       (Significance Level = " & sSigLevel & ")" & vbCrLf & vbCrLf & vbCrLf
        sDocu &= sOut

    End Sub

    ''' <summary>
    ''' Sums (O - E)^2 / E over every cell; in the example the expected values are 3, 2, 3, 2,
    ''' giving 1/3 + 1/2 + 1/3 + 1/2 ≈ 1.667.
    ''' </summary>
    Private Sub findChiSquare()

        Dim i As Integer
        Dim j As Integer

        dChiSq = 0.0#
        For i = 1 To iRow
            For j = 1 To iCol
                dChiSq = dChiSq + (dDataForChi(i, j) - dExpectedData(i, j)) ^ 2 / dExpectedData(i, j)
            Next j
        Next i

        ' For 2 x 2 tables, also subtracts 0.5 from each |O - E|; in the example each difference
        ' of 1 becomes 0.5, giving about 0.417.
        If (iGroupSu = 2 And iElement(1) = 2) Then
            dChiSqY = 0.0#
            For i = 1 To iRow
                For j = 1 To iCol
                    dChiSqY = dChiSqY + (Math.Abs(dDataForChi(i, j) - dExpectedData(i, j)) - 0.5) ^ 2 / dExpectedData(i, j)
                Next j
            Next i
        End If

    End Sub

    Private Sub findPValue()

        dProb = findRightFromChi(dChiSq, iDF)

    End Sub

    Private Sub writeChiEquation()

        Dim i As Integer
        Dim j As Integer

        Dim strng As String = ""
        strng &= "   ChiSq = " & vbCrLf
        For i = 1 To iRow
            For j = 1 To iCol
                strng &= "     (" & writeDD(dDataForChi(i, j)) & " - " & writeDD(dExpectedData(i, j)) & ")^2 / " & writeDD(dExpectedData(i, j))
                ' Every term except the last ends with " + "; the last is followed by the "=" line
                ' that carries the total.
                If (i < iRow Or j < iCol) Then
                    strng &= " + " & vbCrLf
                Else
                    strng &= "" & vbCrLf
                    strng &= "    = "
                End If
            Next j
        Next i
        strng &= writeDD(dChiSq) & vbCrLf & vbCrLf

        sDocu &= strng

    End Sub

    Private Sub showChiProb()

        Dim dCritical As Double
        Dim dC As Double

        Dim sOut As String = ""

        sOut &= "    Degree of Freedom = " & iDF & vbCrLf

        ' Widens the Single level to Double before passing it to findChiFromP.
        dC = sSigLevel
        dCritical = findChiFromP(dC, iDF)
        sOut &= "    Critical Value: ChiSq(" & sSigLevel & ", " & iDF & ") = " & writeDD(dCritical) & vbCrLf & vbCrLf
        sOut &= "    ChiSq = " & writeDD(dChiSq) & vbCrLf & vbCrLf
        sOut &= "    P(>ChiSq) = " & writeDD(dProb) & writeLT(dProb, sSigLevel) & vbCrLf
        sOut &= vbCrLf
        sDocu &= sOut

    End Sub

    ''' <summary>
    ''' Rejects only when dP is strictly below the level, so a p-value equal to the level fails to
    ''' reject; called for both the chi-square and G p-values.
    ''' </summary>
    Private Sub sayComments(ByVal dP As Double)

        Dim dSig As Double

        Dim sOut As String = ""

        dSig = sSigLevel
        If (dP < dSig) Then
            sOut &= "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sOut &= "    At least one population distribution is different from the other." & vbCrLf
        Else
            sOut &= "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sOut &= "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sOut &= vbCrLf & vbCrLf

        sDocu &= sOut

    End Sub

    ''' <summary>
    ''' G = 2 * sum of O * ln(O / E), skipping cells with O = 0 because O * ln O tends to 0; the
    ''' example gives 2 * (2ln(2/3) + 3ln(3/2) + 4ln(4/3) + ln(1/2)) ≈ 1.727.
    ''' </summary>
    Private Sub findGTest()

        Dim i As Integer
        Dim j As Integer
        Dim iDF As Object

        dGValue = 0.0#
        For i = 1 To iRow
            For j = 1 To iCol
                If dDataForChi(i, j) > 0 Then dGValue = dGValue + dDataForChi(i, j) * Math.Log(dDataForChi(i, j) / dExpectedData(i, j))
            Next j
        Next i
        dGValue = dGValue * 2.0#
        ' Recomputes the degrees of freedom locally, with the same formula the click handler uses.
        iDF = (iRow - 1) * (iCol - 1)

        dProbG = findRightFromChi(dGValue, iDF)

    End Sub

    Private Sub showGTest()

        Dim i As Integer
        Dim j As Integer

        Dim dCritical As Double
        Dim dC As Double

        Dim sOut As String = ""

        sOut &= "G TEST (LIKELIHOOD-RATIO TEST)" & vbCrLf & vbCrLf
        sOut &= "    G = 2 * ( " & vbCrLf
        For i = 1 To iRow
            For j = 1 To iCol
                ' The printed terms list every cell, zero cells included, while dGValue leaves
                ' zero cells out.
                sOut &= "        " & writeDD(dDataForChi(i, j)) & " * Ln(" & writeDD(dDataForChi(i, j)) & " / " & writeDD(dExpectedData(i, j)) & ")"
                If (i = iRow And j = iCol) Then
                    sOut &= ")" & vbCrLf
                Else
                    sOut &= " + " & vbCrLf
                End If
            Next j
        Next i
        sOut &= "      = " & writeDD(dGValue) & vbCrLf & vbCrLf

        ' Here iDF is the form field set in OK_Button_Click.
        sOut &= "    Degree of Freedom = (" & iRow & " - 1)(" & iCol & " - 1) = " & iDF & vbCrLf

        dC = sSigLevel
        dCritical = findChiFromP(dC, iDF)
        sOut &= "    Critical Value: ChiSq(" & sSigLevel & ", " & iDF & ") = " & writeDD(dCritical) & vbCrLf & vbCrLf
        sOut &= "    P(>G) = " & writeDD(dProbG) & writeLT(dProbG, sSigLevel) & vbCrLf
        sOut &= vbCrLf
        sDocu &= sOut

    End Sub
End Class
