Imports System.Math

Public Class dlgMcNemar

    Dim dChi, dProb As Double
    Dim dChiHalf, dProbHalf As Double
    Dim dChiOne, dProbOne As Double

    Dim sSigLevel As Single
    Dim dSigLevel, dCritVal As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgMcNemar_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Call modMySub2.activateOtherForms()
    End Sub

    Private Sub dlgMcNemar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '   STEP0: Make frmmain as the mdi parent.
        '      center the window
        Me.MdiParent = frmMain
        With Me
            ' Centring is relative to the size of frmMain, not the screen. The Double result is
            ' rounded when it is assigned to the Integer property.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        '      For cboSigLevel
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Items.Add("0.5%")
            .Items.Add("0.1%")
            .Text = "5%"
        End With

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        '   STEP1: get the result
        Me.DialogResult = Windows.Forms.DialogResult.OK

        '   Step2: Bring back the main window 
        '       so that the analysis can be shown in docuform
        Call modMySub2.activateOtherForms()

        ' The level must be read before sayCriticalValue, sayLess and sayComments, which all read
        ' it.
        Call readSigLevel()
        Call fillZeros()

        '   STEP3: compute the probability
        Call findChiAndP()
        Call findChiAndPhalf()
        Call findChiAndPOne()

        '   STEP4: show in docu 
        Call showContingencyTable()
        Call showTitle()
        Call sayCriticalValue()
        Call showChiAndP()
        Call showChiAndPHalf()
        Call showChiAndPOne()
        Call writeTheResults()
        Me.Close()

        '   Final Step: put the focus on docuform
        frmDocu.richText.Focus()

    End Sub

    Private Sub readSigLevel()
        '   read the sigificance level
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        ' The Single widens to a Double that is not exactly the decimal level (0.05 becomes about
        ' 0.0500000007). All the p-value comparisons use this widened value.
        dSigLevel = sSigLevel
    End Sub

    Private Sub fillZeros()
        dChi = 0
        dProb = 0
        dChiHalf = 0
        dProbHalf = 0
        dChiOne = 0
        dProbOne = 0
    End Sub


    Private Sub findChiAndP()
        '   find Chi and p
        '   value of observed table
        Dim dC2R1, dC1R2 As Double
        dC2R1 = dData(1, 2)
        dC1R2 = dData(2, 1)

        ' Only the off-diagonal cells dData(1, 2) and dData(2, 1) enter the statistic. Example: 10
        ' and 4 give (10 - 4)^2 / 14 = 2.571. If both are zero this is 0 / 0, which yields NaN in
        ' Double arithmetic rather than raising an exception.
        dChi = (dC2R1 - dC1R2) ^ 2 / (dC2R1 + dC1R2)
        '   prob
        dProb = findRightFromChi(dChi, 1)
    End Sub

    Private Sub findChiAndPhalf()
        '   find Chi and p
        '   with halfcorrection
        '   value of observed table
        Dim dC2R1, dC1R2 As Double
        dC2R1 = dData(1, 2)
        dC1R2 = dData(2, 1)

        ' Example: 10 and 4 give (6 - 0.5)^2 / 14 = 2.161. When the cells are equal, the squaring
        ' turns the negative -0.5 into a positive 0.25, so the statistic is never below zero. Two
        ' zero cells leave the statistic at zero with a p-value of 1.
        If dC2R1 + dC1R2 > 0 Then
            dChiHalf = (Abs(dC2R1 - dC1R2) - 0.5) ^ 2 / (dC2R1 + dC1R2)
            dProbHalf = findRightFromChi(dChiHalf, 1)
        Else
            dProbHalf = 1
        End If
    End Sub

    Private Sub findChiAndPOne()
        '   find Chi and p
        '   with a correction of 1
        '   value of observed table
        Dim dC2R1, dC1R2 As Double
        dC2R1 = dData(1, 2)
        dC1R2 = dData(2, 1)

        ' Example: 10 and 4 give (6 - 1)^2 / 14 = 1.786. Equal cells give 1 / sum rather than
        ' zero, and two zero cells leave the statistic at zero with a p-value of 1.
        If dC2R1 + dC1R2 > 0 Then
            dChiOne = (Abs(dC2R1 - dC1R2) - 1) ^ 2 / (dC2R1 + dC1R2)
            dProbOne = findRightFromChi(dChiOne, 1)
        Else
            dProbOne = 1
        End If
    End Sub


    Private Sub showContingencyTable()
        '    Show the observed data in docuform in a table
        Dim dC1R1, dC2R1, dC1R2, dC2R2 As Double
        Dim dOC1, dOC2, dOR1, dOR2 As Double

        dC1R1 = dData(1, 1)
        dC2R1 = dData(1, 2)
        dC1R2 = dData(2, 1)
        dC2R2 = dData(2, 2)

        ' dOC1 and dOC2 are row totals and dOR1 and dOR2 are column totals. Example: cells 20, 10,
        ' 4, 30 give row sums 30 and 34, column sums 24 and 40, and a total of 64.
        dOC1 = dC1R1 + dC2R1
        dOC2 = dC1R2 + dC2R2
        dOR1 = dC1R1 + dC1R2
        dOR2 = dC2R1 + dC2R2
        Dim dOSum As Double
        dOSum = dC1R1 + dC2R1 + dC1R2 + dC2R2
        '   row heading
        sDocu &= "CONTINGENCY TABLE" & vbNewLine
        sDocu &= vbNewLine
        sDocu &= "           | Case2   Case2 |         " & vbNewLine
        sDocu &= "           |   +       -   |   Sum   " & vbNewLine
        sDocu &= "   --------+---------------+-------- " & vbNewLine
        ' The field widths 5, 8 and 6 have to stay in step with the header rows above, or the
        ' columns misalign.
        sDocu &= "   Case1 + |" & writeIntegerRight(5, dC1R1) & writeIntegerRight(8, dC2R1) & _
                    "  |" & writeIntegerRight(6, dOC1) & vbNewLine
        sDocu &= "   Case1 - |" & writeIntegerRight(5, dC1R2) & writeIntegerRight(8, dC2R2) & _
                    "  |" & writeIntegerRight(6, dOC2) & vbNewLine
        sDocu &= "   --------+---------------+-------- " & vbNewLine
        sDocu &= "    Sum    |" & writeIntegerRight(5, dOR1) & writeIntegerRight(8, dOR2) & _
                "  |" & writeIntegerRight(6, dOSum) & vbNewLine
        sDocu &= vbNewLine
        sDocu &= vbNewLine
    End Sub

    Private Sub showTitle()
        sDocu &= "McNEMAR TEST" & vbNewLine & vbNewLine
        sDocu &= "    Ho: P(" & dData(1, 2) & ") and P(" & dData(2, 1) & ") are equal." _
                & vbNewLine
        sDocu &= "    Ha: P(" & dData(1, 2) & ") and P(" & dData(2, 1) & ") are different." _
                & vbNewLine
        sDocu &= vbNewLine
        '   significance level
        sDocu &= "        (Significance Level = " & sSigLevel & ")" & vbNewLine
        sDocu &= vbNewLine
        sDocu &= vbNewLine
    End Sub

    Private Sub sayCriticalValue()
        '   write the critical value
        Dim sTemp As String
        sTemp = ""
        ' This is the one-degree-of-freedom chi-square value whose right tail equals the chosen
        ' level.
        dCritVal = findChiFromP(dSigLevel, 1)

        sTemp &= "  Critical Value: ChiSq(" & sSigLevel & ", 1) = " & _
                    writeDD(dCritVal) & vbNewLine
        '   prepare to write the result

        sTemp &= vbNewLine
        sDocu &= sTemp
    End Sub

    Private Sub showChiAndP()
        Dim dC1R2, dC2R1 As Double
        ' The names here are swapped relative to findChiAndP. The printed formula still shows
        ' dData(1, 2) first, and the value does not depend on the order.
        dC1R2 = dData(1, 2)
        dC2R1 = dData(2, 1)

        '   prepare to write the result
        sDocu &= "  McNemar Statistic" & vbNewLine
        sDocu &= "    ChiSq = (" & dC1R2 & " - " & dC2R1 & ") ^ 2 / (" & dC1R2 & " + " _
                & dC2R1 & ") = " & writeDD(dChi) & vbNewLine
        sDocu &= "    P(>ChiSq) = " & writeDD(dProb) & sayLess(dProb) & vbNewLine & vbNewLine

        '   show the comment
        sDocu &= sayComments(dProb)
        sDocu &= vbNewLine
        sDocu &= vbNewLine
    End Sub

    Private Sub showChiAndPHalf()
        Dim dC1R2, dC2R1 As Double
        dC1R2 = dData(1, 2)
        dC2R1 = dData(2, 1)

        '   prepare to write the result
        sDocu &= "  McNemar Statistic (with Yates' correction for continuity)" & vbNewLine
        sDocu &= "    ChiSq = (|" & dC1R2 & " - " & dC2R1 & "| - 0.5) ^ 2 / (" & dC1R2 & _
                " + " & dC2R1 & ") = " & writeDD(dChiHalf) & vbNewLine
        sDocu &= "    P(>ChiSq) = " & writeDD(dProbHalf) & sayLess(dProbHalf) & _
                        vbNewLine & vbNewLine

        '   show the comment
        sDocu &= sayComments(dProbHalf)
        sDocu &= vbNewLine
        sDocu &= vbNewLine
    End Sub

    Private Sub showChiAndPOne()
        Dim dC1R2, dC2R1 As Double
        dC1R2 = dData(1, 2)
        dC2R1 = dData(2, 1)

        '   prepare to write the result
        sDocu &= "  McNemar Statistic (with a correction of 1)" & vbNewLine
        sDocu &= "    ChiSq = (|" & dC1R2 & " - " & dC2R1 & "| - 1) ^ 2 / (" _
                    & dC1R2 & " + " & dC2R1 & ") = " & writeDD(dChiOne) & vbNewLine
        sDocu &= "    P(>ChiSq) = " & writeDD(dProbOne) & sayLess(dProbOne) & _
                        vbNewLine & vbNewLine

        '   show the comment
        sDocu &= sayComments(dProbOne)
        sDocu &= vbNewLine
        sDocu &= vbNewLine
    End Sub


    Function sayLess(ByVal dProb As Double) As String
        '   provide the less than statement
        Dim sTemp As String
        sTemp = ""

        ' A p-value exactly equal to the level falls into the " > " branch. This matches
        ' sayComments, which then fails to reject.
        If dProb < dSigLevel Then
            sTemp &= " < " & sSigLevel
        Else
            sTemp &= " > " & sSigLevel
        End If

        Return sTemp
    End Function

    Function sayComments(ByVal dProb As Double) As String
        Dim sTemp As String
        sTemp = ""
        '   Decide if reject the null hypotheis
        '   prepare to write the result
        If dProb < dSigLevel Then
            sTemp &= "    Reject the null hypothesis at the " & sSigLevel _
                & " significance level." & vbNewLine
            sTemp &= "    P(" & dData(1, 2) & ") and P(" & dData(2, 1) _
                        & ") are significantly different." & vbNewLine
        Else
            sTemp &= "    Fail to reject the null hypothesis at the " & sSigLevel _
            & " significance level." & vbNewLine
            sTemp &= "    There is no evidence to support the alternative hypothesis." _
                & vbNewLine
        End If

        Return sTemp
    End Function

End Class
