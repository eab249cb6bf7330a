''' <summary>
''' Runs a G-test (likelihood-ratio test) of independence on grouped data and appends a formatted
''' report to the shared sDocu text. On OK the groups are checked, copied into a contingency table
''' (optionally transposed), and reduced to marginal sums and expected counts. Those feed the G
''' statistic, its probability, and the report sections, in that order. The fields carry state
''' between these steps, so the steps run in the fixed sequence the OK handler uses. Cancel clears
''' sDocu instead.
''' </summary>
Public Class dlgGtest
    Dim iRow, iCol, iDF As Integer
    ''' <summary>
    ''' Tables are indexed from 1, so row and column 0 are allocated by ReDim but never used.
    ''' </summary>
    Dim dDataForChi(,), dExpectedData(,) As Double
    ''' <summary>
    ''' Row sums, column sums and the grand total of dDataForChi, filled by findColHap.
    ''' </summary>
    Dim dRowHap(), dColHap() As Double
    Dim dTotHap As Double
    Dim isExchangeRowCol As Boolean
    Dim dChiSq, dChiSqY, dProb, dProbY As Double
    Dim sSigLevel As Single
    Dim dGValue, dProbG As Double

    ''' <summary>
    ''' Each step reads fields set by the steps before it, so the order of calls here cannot be
    ''' rearranged.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        activateOtherForms()

        ' On failure a message goes into sDocu and is still written out before the dialog closes.
        If iGroupSu < 2 Then
            sDocu += " At least two groups are needed!" + vbCrLf
            writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        If Not whetherSameOrNOt() Then
            sDocu += " All groups must have the same number of elements!" + vbCrLf
            writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        ' The orientation flag must be set before makeReDim, because it decides which count
        ' becomes rows and which becomes columns.
        checkExchange()

        makeReDim()

        If isExchangeRowCol Then
            showDataTable2DRawswitchRowCol()
        Else
            showDataTable2DRaw()
        End If

        ' For example, 2 groups of 3 elements without exchange give iRow 2, iCol 3, so iDF = 1 * 2
        ' = 2.
        iDF = (iRow - 1) * (iCol - 1)

        ' Turns the combo text, such as "5%", into a decimal, with 0.05 as the second argument to
        ' match the default item set in Load.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        ' Marginal sums must exist before the expected counts are computed from them.
        findColHap()
        findExpectedValues()

        writeTitle()

        sayHypothesis()

        writeObsExp()
        ' findGTest fills dGValue and dProbG, which showGTest and sayComments print, so it runs
        ' first.
        findGTest()

        showGTest()

        sayComments(dProbG)

        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Discards any report text gathered so far, so nothing from this dialog is kept.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgGtest_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        activateOtherForms()
    End Sub

    Private Sub dlgGtest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.MdiParent = frmMain
        With Me
            ' Centres the dialog within the main form.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

    End Sub

    Private Sub checkExchange()
        If chkExchange.Checked Then
            isExchangeRowCol = True
        Else
            isExchangeRowCol = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True only if every group has the same element count as group 1. With fewer than two
    ''' groups the loop never runs and it returns True.
    ''' </summary>
    Function whetherSameOrNOt() As Boolean
        Dim iCount As Integer
        Dim bReturn As Boolean = True

        For iCount = 2 To iGroupSu
            If iElement(1) <> iElement(iCount) Then
                bReturn = False
                Exit For
            End If
        Next
        Return bReturn
    End Function

    ''' <summary>
    ''' Sizes all arrays from the chosen orientation, then copies the data. When exchanged, each
    ''' group becomes a column, so cell (r, c) reads dData(c, r).
    ''' </summary>
    Private Sub makeReDim()
        Dim iCount1, iCount2 As Integer
        If isExchangeRowCol Then
            iRow = iElement(1)
            iCol = iGroupSu
        Else
            iRow = iGroupSu
            iCol = iElement(1)
        End If
        ReDim dDataForChi(iRow, iCol)
        ReDim dExpectedData(iRow, iCol)
        ReDim dRowHap(iRow)
        ReDim dColHap(iCol)

        If isExchangeRowCol Then
            For iCount1 = 1 To iRow
                For iCount2 = 1 To iCol
                    dDataForChi(iCount1, iCount2) = dData(iCount2, iCount1)
                Next
            Next
        Else
            For iCount1 = 1 To iRow
                For iCount2 = 1 To iCol
                    dDataForChi(iCount1, iCount2) = dData(iCount1, iCount2)
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Computes row sums, the grand total as the sum of row sums, and column sums. For example,
    ''' rows {4, 3, 3} and {2, 9, 9} give row sums 10 and 20 and a total of 30.
    ''' </summary>
    Private Sub findColHap()
        Dim iCount1, iCount2 As Integer
        Dim dSum As Double
        dTotHap = 0
        For iCount1 = 1 To iRow
            dSum = 0
            For iCount2 = 1 To iCol
                dSum += dDataForChi(iCount1, iCount2)
            Next
            dRowHap(iCount1) = dSum
            dTotHap += dSum
        Next
        For iCount2 = 1 To iCol
            dSum = 0
            For iCount1 = 1 To iRow
                dSum += dDataForChi(iCount1, iCount2)
            Next
            dColHap(iCount2) = dSum
        Next
    End Sub

    Private Sub findExpectedValues()
        Dim iCount1, iCount2 As Integer
        For iCount1 = 1 To iRow
            For iCount2 = 1 To iCol
                ' Expected count under independence is row sum * column sum / total. For example,
                ' 10 * 6 / 30 = 2. If every count is zero, dTotHap is 0 and the division yields
                ' NaN.
                dExpectedData(iCount1, iCount2) = dRowHap(iCount1) * dColHap(iCount2) / dTotHap
            Next
        Next
    End Sub

    Private Sub writeTitle()
        Dim sWrite As String = ""
        sWrite += "G-TEST OF INDEPENDENCE" + vbCrLf + vbCrLf
        sDocu += sWrite
    End Sub

    Private Sub sayHypothesis()
        Dim sWrite As String = ""
        sWrite += "   Ho: Rows and columns are independent." + vbCrLf
        sWrite += "   Ha: There is a relationship between rows and columns." + vbCrLf
        sWrite += "       (Significance Level = " & sSigLevel & ")" + vbCrLf
        sWrite += vbCrLf + vbCrLf
        sDocu += sWrite
    End Sub

    ''' <summary>
    ''' Builds the table one row at a time: an Obs line with the row sum, an Exp line with the same
    ''' row sum, then a separator. The closing line holds column sums and the total.
    ''' </summary>
    Private Sub writeObsExp()
        Dim sWrite As String = ""
        Dim iCount1, iCount2 As Integer
        sWrite += "  Row   |"
        For iCount2 = 1 To iCol
            sWrite += writeStringRight(iTotLength - 2, "Col") + writeIntegerRight(2, iCount2)
        Next
        sWrite += " |" + writeStringRight(iTotLength, "Sum") + vbCrLf
        sWrite += "  ------+"
        For iCount2 = 1 To iCol
            sWrite += writeSymbol(iTotLength, "-")
        Next
        sWrite += "-+" + writeSymbol(iTotLength, "-") + vbCrLf
        For iCount1 = 1 To iRow
            sWrite += "  Obs" + writeIntegerRight(2, iCount1) + " |"
            For iCount2 = 1 To iCol
                sWrite += writeStringRight(iTotLength, dDataForChi(iCount1, iCount2).ToString)
            Next
            sWrite += " |" + writeDAR(iTotLength, dRowHap(iCount1)) + vbCrLf
            sWrite += "  Exp" + writeIntegerRight(2, iCount1) + " |"
            For iCount2 = 1 To iCol
                sWrite += writeDAR(iTotLength, dExpectedData(iCount1, iCount2))
            Next
            sWrite += " |" + writeDAR(iTotLength, dRowHap(iCount1)) + vbCrLf
            ' Only the last row gets a full dashed rule before the Sum line. Inner rows leave the
            ' sum column blank so each Obs/Exp pair reads as one block.
            If iCount1 = iRow Then
                sWrite += "  ------+"
            Else
                sWrite += "        +"
            End If
            For iCount2 = 1 To iCol
                sWrite += writeSymbol(iTotLength, "-")
            Next
            If iCount1 = iRow Then
                sWrite += "-+" + writeSymbol(iTotLength, "-") + vbCrLf
            Else
                sWrite += "-+" + writeSymbol(iTotLength, " ") + vbCrLf
            End If
        Next
        sWrite += "  Sum   |"
        For iCount2 = 1 To iCol
            sWrite += writeDAR(iTotLength, dColHap(iCount2))
        Next
        sWrite += " |" + writeDAR(iTotLength, dTotHap) + vbCrLf + vbCrLf + vbCrLf
        sDocu += sWrite
    End Sub

    ''' <summary>
    ''' G = 2 * sum of O * ln(O / E). For example, O = 4 and E = 2 add 4 * ln 2 ≈ 2.77 before
    ''' doubling.
    ''' </summary>
    Private Sub findGTest()
        Dim iCount1, iCount2 As Integer
        dGValue = 0
        For iCount1 = 1 To iRow
            For iCount2 = 1 To iCol
                ' Zero cells are skipped, since O * ln(O / E) tends to 0 as O goes to 0, while
                ' Math.Log(0) would be negative infinity.
                If dDataForChi(iCount1, iCount2) > 0 Then
                    dGValue += dDataForChi(iCount1, iCount2) * Math.Log(dDataForChi(iCount1, iCount2) / dExpectedData(iCount1, iCount2))
                End If
            Next
        Next
        dGValue *= 2
        ' The degrees of freedom are worked out again here with the same formula as iDF, because
        ' this runs in its own step.
        dProbG = findRightFromChi(dGValue, (iRow - 1) * (iCol - 1))
    End Sub

    Private Sub showGTest()
        Dim sWrite As String = ""
        Dim dChiCrit, dSig As Double
        Dim iCount1, iCount2 As Integer

        sWrite += "G TEST (LIKELIHOOD-RATIO TEST)" + vbCrLf + vbCrLf
        sWrite += "    G = 2 * ( " + vbCrLf

        ' Prints one term per cell, including zero cells that the sum skipped, and closes the
        ' outer parenthesis after the last cell.
        For iCount1 = 1 To iRow
            For iCount2 = 1 To iCol
                sWrite += "        " + writeDD(dDataForChi(iCount1, iCount2)) + " * Ln(" + writeDD(dDataForChi(iCount1, iCount2)) + " / "
                sWrite += writeDD(dExpectedData(iCount1, iCount2)) + ")"
                If iCount1 = iRow And iCount2 = iCol Then
                    sWrite += ")" + vbCrLf
                Else
                    sWrite += " + " + vbCrLf
                End If
            Next
        Next
        sWrite += "      = " + writeDD(dGValue) + vbCrLf + vbCrLf
        sWrite += "    Degree of Freedom = (" & iRow & " - 1)(" & iCol & " - 1) = " & iDF & vbCrLf


        dSig = sSigLevel
        ' The critical value comes from the significance level and iDF and is only printed. The
        ' decision itself uses the probability.
        dChiCrit = findChiFromP(dSig, iDF)
        sWrite += "    Critical Value: ChiSq(" & sSigLevel & ", " & iDF & ") = " & writeDD(dChiCrit) & vbCrLf & vbCrLf
        sWrite += "    P(>G) = " + writeDD(dProbG) + writeLT(dProbG, sSigLevel) + vbCrLf
        sWrite += vbCrLf
        sDocu += sWrite
    End Sub

    Private Sub sayComments(ByVal dP As Double)
        Dim sWrite As String = ""
        ' Rejection needs the probability to be strictly below the level, so a probability equal
        ' to the level fails to reject.
        If dP < sSigLevel Then
            sWrite += "    Reject the null hypothesis at the " & sSigLevel & " significance level." + vbCrLf
            sWrite += "    There is a relationship between rows and columns." + vbCrLf
        Else
            sWrite += "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." + vbCrLf
            sWrite += "    There is not enough evidence to support the alternative hypothesis." + vbCrLf
        End If
        sWrite += vbCrLf + vbCrLf
        sDocu += sWrite
    End Sub

End Class
