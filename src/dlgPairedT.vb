' A dialog that runs a paired t-test on the first two data columns, comparing columns 1 and 2 for
' each element. On load it works out the per-element differences and their mean, SD and SE, and
' shows the mean. On OK it reads the alternative hypothesis and significance level, then appends
' the hypotheses, the difference table, the test statistic with its p-value and the decision to
' the shared sDocu text. Cancel empties sDocu instead.
Option Strict Off
Option Explicit On
Public Class dlgPairedT
    ''' <summary>
    ''' 1 means two-sided, 2 means greater than and 3 means less than, as set by readWhichOpt.
    ''' findTSandP branches on this code.
    ''' </summary>
    Dim iWhichOpt As Integer
    Dim iEle As Integer
    Dim iDF As Integer
    Dim cWhichOpt As String
    Dim cProb As String
    Dim sSigLevel As Single
    ''' <summary>
    ''' Indexed from 1 to iEle, matching dData; slot 0 is left unused.
    ''' </summary>
    Dim dDiff() As Double
    Dim dSumDiff As Double
    Dim dSumSqDiff As Double
    Dim dMeanDiff As Double
    Dim dVarDiff As Double
    Dim dSDdiff As Double
    Dim dSEdiff As Double
    Dim dTS As Double
    Dim dProb As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) _
                                     Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        activateOtherForms()
        ' Clearing sDocu discards any report text built so far when the dialog is cancelled.
        sDocu = ""
        Me.Close()

    End Sub

    Private Sub dlgPairedT_Disposed(ByVal sender As Object, _
                                    ByVal e As System.EventArgs) _
                                    Handles Me.Disposed
        activateOtherForms()
    End Sub

    Private Sub dlgPairedT_Load(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                Handles MyBase.Load
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        'cboWhich combobox list
        With cboWhich
            .Items.Add("is not equal to")
            .Items.Add("is greater than")
            .Items.Add("is less than")
            ' This default and the item texts must match the exact strings tested in readWhichOpt.
            ' Otherwise the choice falls back to the two-sided option 1.
            .Text = "is not equal to"
        End With

        'cboSigLevel combobox list
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

        ' The statistics used later by findTSandP are computed here, once on load, for columns 1
        ' and 2; OK does not recompute them.
        calcDiff(1, 2)
        lblDiff.Text = "Mean of Difference (X1 - X2) = " + writeDD(dMeanDiff)

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        activateOtherForms()
        ' Both reads must come before sayHypothesis and findTSandP, which use cWhichOpt, cProb and
        ' sSigLevel. findTSandP must run before sayComment, because sayComment decides from dProb.
        readWhichOpt()
        readSigLevel()
        showPlotsOfPairDifferences()  ' in modMySub.vb
        showBasicTable()
        showDataTableDifference(1, 2)
        sayHypothesis(1, 2)
        showDifferenceTable(1, 2)
        findTSandP()
        sayComment(1, 2)
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readWhichOpt()
        If cboWhich.Text = "is not equal to" Then
            iWhichOpt = 1
            cWhichOpt = " is not equal to "
            cProb = "P(>|T|)"
        ElseIf cboWhich.Text = "is greater than" Then
            iWhichOpt = 2
            cWhichOpt = " is greater than "
            cProb = "P(>t)"
        ElseIf cboWhich.Text = "is less than" Then
            iWhichOpt = 3
            cWhichOpt = " is less than "
            cProb = "P(<t)"
        Else
            iWhichOpt = 1
            cWhichOpt = " is not equal to "
            cProb = "P(>|T|)"
        End If
    End Sub

    Private Sub readSigLevel()
        ' Turns the chosen percent text into a fraction, with 0.05 passed as the fallback.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05F)
    End Sub

    Private Sub sayHypothesis(ByVal i As Integer, ByVal j As Integer)
        Dim s As String = ""

        s = s + "PAIRED T-TEST FOR THE MEANS OF THE POPULATIONS." + vbCrLf
        s = s + "" + vbCrLf
        s = s + "  Hypotheses" + vbCrLf + vbCrLf
        s = s + "    Ho: Population mean " + CStr(i) + " is equal to population mean " + CStr(j) + vbCrLf
        s = s + "    Ha: Population mean " + CStr(i) + cWhichOpt + "population mean " + CStr(j) + vbCrLf
        s = s + "        (significance level = " + CStr(sSigLevel) + ")" + vbCrLf
        s = s + "" + vbCrLf

        sDocu = sDocu + s
    End Sub


    Private Sub calcDiff(ByVal i As Integer, ByVal j As Integer)
        Dim k As Integer

        iEle = iElement(i)

        ReDim dDiff(iEle)
        dSumDiff = 0
        dSumSqDiff = 0

        For k = 1 To iEle
            ' A positive difference means column i is larger than column j for that element.
            dDiff(k) = dData(i, k) - dData(j, k)
            dSumDiff = dSumDiff + dDiff(k)
            dSumSqDiff = dSumSqDiff + dDiff(k) ^ 2
        Next

        dMeanDiff = dSumDiff / iEle
        ' Uses the one-pass form (Σd² − (Σd)²/n)/(n−1), so at least two elements are needed.
        ' Example: differences 2, 4, 6 give Σd=12 and Σd²=56, so the variance is (56−48)/2 = 4,
        ' the SD is 2 and the SE is 2/√3 ≈ 1.155.
        dVarDiff = (dSumSqDiff - (dSumDiff ^ 2) / iEle) / (iEle - 1)
        dSDdiff = dVarDiff ^ 0.5
        dSEdiff = dSDdiff / iEle ^ 0.5

    End Sub

    Private Sub showDifferenceTable(ByVal i As Integer, ByVal j As Integer)
        Dim s As String = ""

        s = s + "    Diff" + writeStringRight(iTotLength, "Mean") + writeStringRight(iTotLength, "SD") + writeStringRight(iTotLength, "SE") + vbCrLf
        s = s + "    ----" + writeSymbol(iTotLength, "-") + writeSymbol(iTotLength, "-") + writeSymbol(iTotLength, "-") + vbCrLf
        s = s + writeIntegerRight(5, i) + "-" + writeIntegerRight(2, j)
        s = s + writeDAR(iTotLength, dMeanDiff)
        s = s + writeDAR(iTotLength, dSDdiff)
        s = s + writeDAR(iTotLength, dSEdiff) + vbCrLf
        s = s + "" + vbCrLf
        s = s + "" + vbCrLf

        sDocu = sDocu + s

    End Sub

    Private Sub findTSandP()
        Dim s As String = ""
        Dim tCritLeft, tCritRight As Double
        Dim dSigLevel As Double

        dSigLevel = sSigLevel
        iDF = iEle - 1
        dTS = dMeanDiff / dSEdiff
        ' The tail value is taken at |t|, so its size does not depend on the sign. It is doubled
        ' for the two-sided test and complemented for a one-sided test whose t has the wrong sign.
        dProb = findRightFromT(Math.Abs(dTS), iDF)

        If iWhichOpt = 1 Then
            dProb = 2 * dProb
        End If

        ' For "greater than", a negative t lies on the other side. Example: t = −1.5 with a tail
        ' value of 0.08 gives 1 − 0.08 = 0.92.
        If iWhichOpt = 2 And dTS < 0 Then
            dProb = 1 - dProb
        End If

        If iWhichOpt = 3 And dTS > 0 Then
            dProb = 1 - dProb
        End If

        '  Degree of freedom and critical value
        s = s + "    Degree of Freedom = " + CStr(iEle - 1) + vbCrLf
        s = s + "    Critical Value: t(" + CStr(sSigLevel) + ", " + CStr(iDF) + ") = "

        If iWhichOpt = 2 Then
            tCritRight = findTfromRight(iDF, dSigLevel)
            s = s + writeDD(tCritRight) + vbCrLf
        ElseIf iWhichOpt = 3 Then
            tCritLeft = -1 * findTfromRight(iDF, dSigLevel)
            s = s + writeDD(tCritLeft) + vbCrLf
        Else
            ' The two-sided test splits the significance level between the tails. At 5% each
            ' critical value uses 0.025, and the pair is symmetric about zero.
            tCritLeft = -1 * findTfromRight(iDF, dSigLevel / 2)
            tCritRight = findTfromRight(iDF, dSigLevel / 2)
            s = s + writeDD(tCritLeft) + " or " + writeDD(tCritRight) + vbCrLf
        End If

        '  Test statistic and probability
        s = s + "" + vbCrLf
        s = s + "    Test Statistic: t = " + writeDD(dMeanDiff) + " / " + writeDD(dSEdiff) + " = " + writeDD(dTS) + vbCrLf
        s = s + "    " + cProb + " = " + writeDD(dProb)
        ' The same dProb < sSigLevel rule decides rejection in sayComment, so the reported
        ' comparison and the conclusion agree.
        If dProb < sSigLevel Then
            s = s + " < " + CStr(sSigLevel) + vbCrLf
        Else
            s = s + " > " + CStr(sSigLevel) + vbCrLf
        End If
        s = s + "" + vbCrLf

        sDocu = sDocu + s


    End Sub

    Private Sub sayComment(ByVal i As Integer, ByVal j As Integer)
        Dim s As String = ""

        ' Rejection restates the alternative using the same cWhichOpt phrase that sayHypothesis
        ' printed.
        If dProb < sSigLevel Then
            s = s + "    Reject the null hypothesis at the " + CStr(sSigLevel) + " significance level." + vbCrLf
            s = s + "    Population mean " + CStr(i) + cWhichOpt + "population mean " + CStr(j) + "." + vbCrLf
        Else
            s = s + "    Fail to reject the null hypothesis at the " + CStr(sSigLevel) + " significance level." + vbCrLf
            s = s + "    There is not enough evidence to support the alternative hypothesis." + vbCrLf
        End If
        s = s + "" + vbCrLf
        s = s + "" + vbCrLf

        sDocu = sDocu + s
    End Sub

End Class
