''' <summary>
''' Runs a goodness-of-fit test on a two-row frequency table and appends a chi-square result and a
''' G-test (likelihood-ratio) result to the shared report text sDocu. The OK handler fixes the order
''' of work: it reads the significance level and which row is observed, copies the data into
''' dChiData, and computes the statistic before any step that prints it. The fields carry state
''' between these steps, so each must be filled before it is read. The accept/reject verdict is
''' based on the G-test p-value, not on the chi-square p-value.
''' </summary>
Public Class dlgGtestGood
    Private sSigLevel As Single
    Private iObs, iExp As Integer
    Private bGTest As Boolean
    Private iCol As Integer
    Private dChiSq, dProb As Double
    Private dChiData(,) As Double
    Private dChiDiff() As Double
    Private dGValue, dProbG As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgGtestGood_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Call activateOtherForms()
    End Sub

    Private Sub dlgGtestGood_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The dialog is centred inside the main window using integer division of the size
        ' differences, e.g. a main height of 800 and a dialog height of 400 gives Top = 200.
        Me.MdiParent = frmMain
        'Centre the form.
        With Me
            .Top = CInt((frmMain.Height - .Height) / 2)
            .Left = CInt((frmMain.Width - .Width) / 2)
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            ' The default level is 5%, and row 1 is treated as observed until the user changes it.
            .Text = "5%"
        End With

        optOne.Checked = True
        optTwo.Checked = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Call activateOtherForms()

        ' The order matters: dChiData must be filled before both statistics are computed, dChiDiff
        ' is set by findChiSqValue, and dGValue and dProbG must exist before showGTest and
        ' sayComment read them.
        Call readSigLevel()
        Call readConditions()
        Call readChiData()
        Call findChiSqValue()
        Call findChiProb()
        Call showDataTable2DRaw()
        Call explainWhichOne()
        Call findGTest()
        Call showGTest()
        Call sayComment(dProbG)
        Call writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readSigLevel()
        ' Turns the combo text, such as "5%", into the fractional level used for the comparisons
        ' and report text, passing 0.05 as the second argument.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05!)
    End Sub

    Private Sub readConditions()
        ' The roles are read again at OK time, so the result follows the final radio state whether
        ' or not the click handlers ran.
        If optOne.Checked Then
            iObs = 1 : iExp = 2
        Else
            iObs = 2 : iExp = 1
        End If
    End Sub

    Private Sub readChiData()
        Dim i As Integer

        ' The column count comes from row 1, and all arrays are used from index 1, leaving index 0
        ' empty. If iCol is 0, the loops below do nothing and the statistic stays 0.
        iCol = iElement(1)
        ReDim dChiData(2, iCol)

        ' Rows are swapped when row 2 is observed, so later code can always treat dChiData row 1
        ' as O and row 2 as E.
        If iObs = 1 Then
            For i = 1 To iCol
                dChiData(1, i) = dData(1, i)       '1st Row Observed
                dChiData(2, i) = dData(2, i)       '2nd Row Expected
            Next i
        Else
            For i = 1 To iCol
                dChiData(1, i) = dData(2, i)
                dChiData(2, i) = dData(1, i)
            Next i
        End If
    End Sub

    Private Sub findChiSqValue()
        Dim i As Integer

        ReDim dChiDiff(iCol)
        dChiSq = 0
        ' Example: O = (10, 20) and E = (15, 15) give differences -5 and 5, each adding 25/15 ≈
        ' 1.667, so ChiSq ≈ 3.333.
        For i = 1 To iCol
            dChiDiff(i) = dChiData(1, i) - dChiData(2, i)
            dChiSq += (dChiDiff(i) ^ 2) / dChiData(2, i)
        Next i
    End Sub

    Private Sub findChiProb()
        ' The degrees of freedom are the column count minus one. For two columns, that is 1.
        dProb = findRightFromChi(dChiSq, iCol - 1)
    End Sub

    Private Sub explainWhichOne()
        sDocu = sDocu & "    Row " & iObs & ": Observed frequency" & vbCrLf
        sDocu = sDocu & "    Row " & iExp & ": Expected frequency" & vbCrLf
        sDocu += vbCrLf
        sDocu += vbCrLf
    End Sub

    Private Sub sayTitle()
        sDocu += "CHI-SQUARE GOODNESS-OF-FITNESS TEST" & vbCrLf
        sDocu += vbCrLf
    End Sub

    Private Sub sayHypothesis()
        sDocu += "    Ho: The data meet the expected distribution." & vbCrLf
        sDocu += "    Ha: The data do not meet the expected distribution." & vbCrLf
        sDocu = sDocu & "        (significance level = " & sSigLevel & ")" & vbCrLf
        sDocu += vbCrLf
    End Sub

    Private Sub showChiResult()
        Dim i As Integer, sString As String
        Dim dSigLevel, dTemp As Double
        Dim iDF, iDFMinus1 As Integer
        sString = ""

        ' Each column is padded to iTotLength, and the squared columns are widened by 2 and 4 so
        ' that the longer headers fit.
        sString = sString & "  Col" & writeStringRight(iTotLength, "O") & writeStringRight(iTotLength, "E") & writeStringRight(iTotLength, "O-E") & writeStringRight(iTotLength + 2, "(O-E)^2") & writeStringRight(iTotLength + 4, "(O-E)^2/E") & vbCrLf
        sString = sString & "  ---" & writeSymbol(iTotLength, "-") & writeSymbol(iTotLength, "-") & writeSymbol(iTotLength, "-") & writeSymbol(iTotLength + 2, "-") & writeSymbol(iTotLength + 4, "-") & vbCrLf

        For i = 1 To iCol
            sString = sString & writeIntegerRight(5, i)
            sString = sString & writeStringRight(iTotLength, dChiData(1, i).ToString)
            sString = sString & writeStringRight(iTotLength, dChiData(2, i).ToString)
            sString = sString & writeDAR(iTotLength, dChiDiff(i))
            sString = sString & writeDAR(iTotLength + 2, dChiDiff(i) ^ 2)
            sString = sString & writeDAR(iTotLength + 4, (dChiDiff(i) ^ 2) / dChiData(2, i))
            sString = sString & vbCrLf
        Next i
        sString = sString & "  ---" & writeSymbol(iTotLength, "-") & writeSymbol(iTotLength, "-") & writeSymbol(iTotLength, "-") & writeSymbol(iTotLength + 2, "-") & writeSymbol(iTotLength + 4, "-") & vbCrLf
        ' The sums are indexed by the original row numbers iObs and iExp, not by the reordered
        ' dChiData rows, so they still match the O and E columns after a swap.
        sString = sString & "  Sum" & writeStringRight(iTotLength, dSum(iObs).ToString) & writeStringRight(iTotLength, dSum(iExp).ToString) & writeSymbol(iTotLength, " ") & writeSymbol(iTotLength + 2, " ") & writeDAR(iTotLength + 4, dChiSq) & vbCrLf & vbCrLf

        iDFMinus1 = iLess - 1

        ' The printed degrees of freedom and the critical value are derived from iLess, which is
        ' separate from the iCol - 1 used for the p-value.
        sString = sString & "    Degree of Freedom = " & iLess & " - 1 = " & iDFMinus1 & vbCrLf
        dSigLevel = sSigLevel
        dTemp = findChiFromP(dSigLevel, iDFMinus1)
        sString = sString & "    Critical Value: ChiSq(" & sSigLevel & ", " & iDFMinus1 & ") = " & writeDD(dTemp) & vbCrLf & vbCrLf
        sString = sString & "    ChiSq = " & writeDD(dChiSq) & vbCrLf & vbCrLf
        sString = sString & "    P(>ChiSq) = " & writeDD(dProb) & writeLT(dProb, sSigLevel) & vbCrLf

        sString = sString & vbCrLf
        sDocu = sDocu & sString
    End Sub

    Private Sub sayComment(ByVal dP As Double)
        Dim sText As String
        sText = ""
        ' The comparison is strict, so a p-value exactly equal to the level fails to reject. OK
        ' passes dProbG here, so the G test decides the verdict.
        If dP < sSigLevel Then
            sText = sText & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sText = sText & "    The data do not meet the expected distribution." & vbCrLf
        Else
            sText = sText & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sText = sText & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sText = sText & vbCrLf
        sText = sText & vbCrLf
        sDocu = sDocu & sText
    End Sub

    Private Sub optOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optOne.Click
        If optOne.Checked Then
            iObs = 1
            iExp = 2
        Else
            iObs = 2
            iExp = 1
        End If
    End Sub

    Private Sub optTwo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTwo.Click
        If optTwo.Checked Then
            iObs = 2
            iExp = 1
        Else
            iObs = 1
            iExp = 2
        End If
    End Sub

    Private Sub findGTest()
        Dim i As Integer

        dGValue = 0
        For i = 1 To iCol
            ' A zero observed count is skipped, as O * Ln(O / E) tends to 0. A zero expected count
            ' gives a division by zero, which yields Infinity rather than an exception.
            If dChiData(1, i) > 0 Then dGValue += dChiData(1, i) * Math.Log(dChiData(1, i) / dChiData(2, i))
        Next i
        ' With the same example, 10·Ln(10/15) ≈ -4.055 and 20·Ln(20/15) ≈ 5.754, which sum to ≈
        ' 1.699, so G ≈ 3.398 on iCol - 1 = 1 degree of freedom.
        dGValue = dGValue * 2
        dProbG = findRightFromChi(dGValue, iCol - 1)
    End Sub

    Private Sub showGTest()
        Dim i As Integer, sString As String
        sString = ""

        sString = sString & "G TEST (LIKELIHOOD-RATIO TEST)" & vbCrLf & vbCrLf
        sString = sString & "    G = 2 * ( " & vbCrLf
        ' The terms are joined with " + " line breaks, and the closing parenthesis is added only
        ' after the last term. With no columns, the opening line is left unclosed.
        For i = 1 To iCol
            sString = sString & "        " & writeDD(dChiData(1, i)) & " * Ln(" & writeDD(dChiData(1, i)) & " / " & writeDD(dChiData(2, i)) & ")"
            If i < iCol Then
                sString = sString & " + " & vbCrLf
            Else
                sString = sString & ")" & vbCrLf
            End If
        Next i
        sString = sString & "      = " & writeDD(dGValue) & vbCrLf & vbCrLf
        ' writeLT annotates how the p-value compares with the significance level, in the same way
        ' as the chi-square section.
        sString = sString & "    P(>G) = " & writeDD(dProbG) & writeLT(dProbG, sSigLevel) & vbCrLf

        sString = sString & vbCrLf
        sDocu = sDocu & sString
    End Sub
End Class
