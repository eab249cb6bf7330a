' A dialog that runs a two-sample test of proportions for one category chosen from two groups of
' categorical data, and appends a text report to sDocu. On load and on each category change,
' findFrequency counts matches in each group and fills the count, total and proportion boxes. The
' user may edit those boxes, and the TextChanged handlers keep each proportion box in step. OK
' reads the boxes back, rebuilds the counts, and then computes and writes the report in a fixed
' order. The fields carry shared state from one step to the next.
Option Explicit On 
Public Class dlgCat2SamplePtest

    Private sName As String
    Private N1, N2 As Integer
    Private iFreq1, iFreq2 As Integer

    Private dProp1, dProp2 As Double
    Private dTS As Double
    Private dProb As Double

    ''' <summary>
    ''' Holds the alternative chosen in cboThreeChoice: 0 is two-sided, 1 is greater than, 2 is less
    ''' than, following the order the items are added in the Load handler.
    ''' </summary>
    Private iWhichAlternate As Integer
    Private dDiff, dPhat As Double
    Private dSE As Double

    Private sSigLevel As Single
    Private sPercent As Single
    Private dPercent As Double

    Public Sub New()
        MyBase.New()
        ' The group sizes are taken from iElement before the form is built, so that findFrequency
        ' and the fallback branches have totals to divide by.
        N1 = iElement(1)
        N2 = iElement(2)
        iWhichAlternate = 0
        InitializeComponent()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgCat2SamplePtest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer = 1

        ' The dialog is shown as an MDI child of frmMain and centred within it.
        Me.MdiParent = My.Forms.frmMain
        With Me
            .Top = (My.Forms.frmMain.Height - .Height) / 2
            .Left = (My.Forms.frmMain.Width - .Width) / 2
        End With

        With cboCat
            ' Lists each distinct value of the first group, then adds "OTHER", and preselects the
            ' first value.
            For i = 1 To iHowManySame(1)
                .Items.Add(sSameData(1, i))
            Next i
            .Items.Add("OTHER")
            .Text = sSameData(1, 1)
        End With

        With cboThreeChoice
            .Items.Add("is not equal to")
            .Items.Add("is greater than")
            .Items.Add("is less than")
            .Text = "is not equal to"
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

        ' Setting the text boxes inside findFrequency already raises the TextChanged handlers, and
        ' the explicit calls that follow refresh both proportions once more.
        findFrequency()
        writeProportion1()
        writeProportion2()


    End Sub

    Private Sub findFrequency()

        Dim i As Integer
        Dim sValue As String = Trim(cboCat.Text)

        iFreq1 = 0
        ' for the first group
        For i = 1 To N1
            ' Each entry of group 1 is matched by exact string equality against the trimmed combo
            ' text.
            If (sValue = sData(1, i)) Then
                iFreq1 = iFreq1 + 1
            End If
        Next i
        txtTotal1.Text = N1
        txtFreq1.Text = iFreq1
        txtProp1.Text = wDD(iFreq1 / N1)
        iFreq2 = 0

        For i = 1 To N2
            If (sValue = sData(2, i)) Then
                iFreq2 = iFreq2 + 1
            End If
        Next i
        txtTotal2.Text = N2
        txtFreq2.Text = iFreq2
        txtProp2.Text = wDD(iFreq2 / N2)

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Order matters: inputs are read first, statistics are computed before they are printed,
        ' and dProb must exist before showProb and addComments use it.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        setInitialValues()
        Call readSigLevel()
        reCalculate()
        makeTitle()
        sayHypothesis()
        showObservedProportion()
        findTS()
        findProb()
        showTS()
        showCritValue()
        showProb()
        addComments()
        showCi()
        writeTheResults()

        Me.Close()

    End Sub

    Private Sub readSigLevel()
        ' With "5%", sSigLevel would be 0.05 and sPercent 95, the confidence percentage.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05!)
        sPercent = 100 - (sSigLevel * 100)
        dPercent = sPercent
    End Sub

    Private Sub cboCat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCat.SelectedIndexChanged

        findFrequency()

    End Sub

    Private Sub setInitialValues()

        ' The boxes may hold user-edited numbers, and those values take precedence over the raw
        ' data counts.
        Try
            N1 = CInt(txtTotal1.Text)
            iFreq1 = CInt(txtFreq1.Text)
            dProp1 = CDbl(Val(numCP(txtProp1.Text)))
            N2 = CInt(txtTotal2.Text)
            iFreq2 = CInt(txtFreq2.Text)
            dProp2 = CDbl(Val(numCP(txtProp2.Text)))

        Catch ex As Exception
            ' If any box fails to convert, all values are rebuilt from the data, so a bad entry
            ' never leaves a half-read state.
            N1 = iElement(1)
            N2 = iElement(2)
            findFrequency()
            dProp1 = iFreq1 / N1
            dProp2 = iFreq2 / N2
        End Try

        ' If nothing is selected this can be -1, and every later step then takes the two-sided
        ' branch.
        iWhichAlternate = cboThreeChoice.SelectedIndex

    End Sub

    Private Sub reCalculate()
        ' reCalculate frequency using N1, N2, dProp1, dProp2
        iFreq1 = CInt(N1 * dProp1)
        iFreq2 = CInt(N2 * dProp2)
    End Sub

    Private Sub makeTitle()
        sDocu = sDocu & "TWO SAMPLE PROPORTION TEST" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub sayHypothesis()

        Dim sTemp As String = ""
        Dim sWhich As String

        sWhich = cboThreeChoice.Text
        sTemp = sTemp & "    Ho: Population 1 proportion(p1) is equal to population 2 proportion(p2)." & vbCrLf
        sTemp = sTemp & "    Ha: Population 1 proportion(p1) " & sWhich & " population 2 proportion(p2)." & vbCrLf
        sTemp = sTemp & "        (significance level = " & sSigLevel & ")" & vbCrLf
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf
        sDocu = sDocu & sTemp

    End Sub

    Private Sub showObservedProportion()

        Dim sTemp As String = ""

        sTemp = sTemp & "  Observed proportions of '" & cboCat.Text & "'" & vbCrLf
        sTemp = sTemp & vbCrLf

        ' A sample is flagged as modified when the count over the total differs from dProp1 by
        ' 0.0001 or more, for example after reCalculate has rounded a typed proportion.
        If Math.Abs(iFreq1 / N1 - dProp1) < 0.0001 Then
            sTemp = sTemp & "    Sample 1: " & iFreq1 & " / " & N1 & " = " & writeDD(iFreq1 / N1) & vbCrLf
        Else
            sTemp = sTemp & "    Sample 1: " & iFreq1 & " / " & N1 & " = " & writeDD(dProp1) & "  (modified by user)" & vbCrLf
        End If

        If Math.Abs(iFreq2 / N2 - dProp2) < 0.0001 Then
            sTemp = sTemp & "    Sample 2: " & iFreq2 & " / " & N2 & " = " & writeDD(iFreq2 / N2) & vbCrLf
        Else
            sTemp = sTemp & "    Sample 2: " & iFreq2 & " / " & N2 & " = " & writeDD(dProp2) & "  (modified by user)" & vbCrLf
        End If
        sTemp = sTemp & vbCrLf & vbCrLf
        sDocu = sDocu & sTemp
    End Sub

    Private Sub findTS()

        ' For 30 of 50 against 20 of 50: dDiff = 0.6 - 0.4 = 0.2, dPhat = 50/100 = 0.5, and dSE =
        ' (0.25 * (0.02 + 0.02))^0.5 = 0.1, giving Z = 2.
        dDiff = (dProp1 - dProp2)
        ' The pooled proportion uses the counts, not dProp1 and dProp2, so it depends on
        ' reCalculate having run first.
        dPhat = (iFreq1 + iFreq2) / (N1 + N2)
        dSE = ((dPhat * (1 - dPhat)) * ((1 / N1) + (1 / N2))) ^ 0.5
        dTS = dDiff / dSE

    End Sub

    Private Sub findProb()

        ' A right tail is used for "greater than" and a left tail for "less than"; any other index
        ' doubles the right tail of |Z|.
        If iWhichAlternate = 1 Then
            dProb = findRightFromZ(dTS)
        ElseIf iWhichAlternate = 2 Then
            dProb = findLeftFromZ(dTS)
        Else
            dProb = 2 * findRightFromZ(Math.Abs(dTS))
        End If
    End Sub

    Private Sub showTS()

        Dim sTemp As String = ""

        sTemp = sTemp & "  Normal Approximation" & vbCrLf
        sTemp = sTemp & vbCrLf

        sTemp = sTemp & "    Difference in sample proportions = " & writeDD(dProp1) & " - " & writeDD(dProp2) & " = " & writeDD(dDiff) & vbCrLf
        sTemp = sTemp & "    Pooled sample proportion = " & "(" & iFreq1 & " + " & iFreq2 & ")" & " / (" & N1 & " + " & N2 & ") = " & writeDD(dPhat) & vbCrLf
        sTemp = sTemp & "    Standard deviation" & vbCrLf
        sTemp = sTemp & "    = (" & writeDD(dPhat) & " * (1 - " & writeDD(dPhat) & ") / " & N1 & " + " & _
                                 writeDD(dPhat) & " * (1 - " & writeDD(dPhat) & ") / " & N2 & ") ^ 0.5" & vbCrLf
        sTemp = sTemp & "    = " & writeDD(dSE) & vbCrLf
        sTemp = sTemp & vbCrLf

        sDocu = sDocu & sTemp

    End Sub

    Private Sub showCritValue()

        Dim sTemp As String = ""
        Dim dValue As Double
        ' The one-sided cases put the whole significance level in one tail, and the less-than case
        ' mirrors it to a negative value.
        dValue = sSigLevel

        ' critical value finding
        If iWhichAlternate = 1 Then
            sTemp = sTemp & "    Critical Value: Z(" & sSigLevel & ") = " & Format(findZfromRight(dValue), "0.###")
        ElseIf iWhichAlternate = 2 Then
            sTemp = sTemp & "    Critical Value: Z(" & sSigLevel & ") = " & Format(-1 * findZfromRight(dValue), "0.###")
        Else
            sTemp = sTemp & "    Critical Values: Z(" & sSigLevel & ") = "
            ' The two-sided case splits the level in half and reports the positive and negative
            ' cut-offs.
            sTemp = sTemp & Format(findZfromRight(dValue / 2), "0.###") & " or " & Format(-1 * findZfromRight(dValue / 2), "0.###")
        End If
        sTemp = sTemp & vbCrLf

        sDocu = sDocu & sTemp

    End Sub

    Private Sub showProb()

        Dim sTemp As String = ""
        Dim sWhich As String = ""

        ' Repeats the division done in findTS, using the same dDiff and dSE fields, so the printed
        ' figures match the computed statistic.
        sTemp = sTemp & "    Test Statistic: Z = " & writeDD(dDiff) & " / " & writeDD(dSE) & " = "
        sTemp = sTemp & writeDD(dTS) & vbCrLf

        If iWhichAlternate = 1 Then
            sWhich = "P(>Z) = "
        ElseIf iWhichAlternate = 2 Then
            sWhich = "P(<Z) = "
        Else
            sWhich = "P(>|Z|) = "
        End If

        sTemp = sTemp & "    " & sWhich
        sTemp = sTemp & writeDD(dProb)
        sTemp = sTemp & vbCrLf
        sTemp = sTemp & vbCrLf

        sDocu = sDocu & sTemp

    End Sub

    Private Sub addComments()

        Dim sTemp As String = ""

        ' The null is rejected only when the p-value is strictly below the level, and the stated
        ' conclusion follows the chosen alternative.
        If dProb < sSigLevel Then
            sTemp = sTemp & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            If iWhichAlternate = 1 Then
                sTemp = sTemp & "    p1 is greater than p2." & vbCrLf
            ElseIf iWhichAlternate = 2 Then
                sTemp = sTemp & "    p1 is less than p2." & vbCrLf
            Else
                sTemp = sTemp & "    p1 is not equal to p2." & vbCrLf
            End If

        Else
            sTemp = sTemp & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sTemp = sTemp & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If

        sTemp = sTemp & vbCrLf & vbCrLf
        sDocu = sDocu & sTemp

    End Sub

    Private Sub showCi()

        Dim sTemp As String = ""
        Dim dAlpha As Double
        ' The local dSE hides the field of the same name, so the interval's standard error leaves
        ' the test's standard error untouched.
        Dim dZ, dLower, dUpper, dSE, dLevel As Double

        ' The interval is always two-sided, with half of the significance level in each tail,
        ' whichever alternative was tested.
        dAlpha = sSigLevel / 2
        dZ = findZfromRight(dAlpha)
        ' Unlike findTS, this error is unpooled: each sample's own proportion gives its own
        ' variance term, so 0.6 and 0.4 with 50 each give (0.0048 + 0.0048)^0.5, about 0.098.
        dSE = (dProp1 * (1 - dProp1) / (N1) + dProp2 * (1 - dProp2) / (N2)) ^ 0.5
        ' With a level of 0.05 this becomes 95 for the heading.
        dLevel = 100 * (1 - sSigLevel)
        ' writing procedures
        sTemp = sTemp & "  " & writeDD(dLevel) & "% Confidence Interval of the Difference in Population Proportions" & vbCrLf
        sTemp = sTemp & vbCrLf

        sTemp = sTemp & "    " & writeDD(dDiff) & " +- (" & writeDD(dZ) & ")" & "(" & writeDD(dSE) & ")" & " = " & vbCrLf
        sTemp = sTemp & "    " & writeDD(dDiff) & " +- " & writeDD(dZ * dSE) & " = " & vbCrLf
        ' The bounds are the observed difference minus and plus the margin dZ * dSE.
        dLower = dDiff - dZ * dSE
        dUpper = dDiff + dZ * dSE
        sTemp = sTemp & "    " & "(" & writeDD(dLower) & ", " & writeDD(dUpper) & ")" & vbCrLf

        sTemp = sTemp & vbCrLf & vbCrLf
        sDocu = sDocu & sTemp

    End Sub

    Private Sub writeProportion1()
        Try
            Dim iFreq, iTotal As Integer
            ' Uses whatever the user has typed, so the proportion follows edits to either box.
            iFreq = CInt(txtFreq1.Text)
            iTotal = CInt(txtTotal1.Text)
            txtProp1.Text = wDD(iFreq / iTotal)
        Catch ex As Exception
            ' If either box is empty or not a number, the proportion falls back to the count and
            ' total held in the fields.
            txtProp1.Text = wDD(iFreq1 / N1)
        End Try

    End Sub

    Private Sub txtTotal1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTotal1.TextChanged
        ' Editing either the total or the count box recomputes the group-1 proportion.
        writeProportion1()
    End Sub

    Private Sub txtFreq1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFreq1.TextChanged
        writeProportion1()
    End Sub

    Private Sub writeProportion2()

        Try
            Dim iFreq, iTotal As Integer
            iFreq = CInt(txtFreq2.Text)
            iTotal = CInt(txtTotal2.Text)
            ' Same rule as writeProportion1, applied to the group-2 boxes.
            txtProp2.Text = wDD(iFreq / iTotal)
        Catch ex As Exception
            ' Falls back to the stored group-2 count and total when either box cannot be
            ' converted.
            txtProp2.Text = wDD(iFreq2 / N2)
        End Try

    End Sub

    Private Sub txtTotal2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTotal2.TextChanged
        ' Either group-2 box, when edited, triggers the same recomputation.
        writeProportion2()
    End Sub

    Private Sub txtFreq2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFreq2.TextChanged
        writeProportion2()
    End Sub

End Class
