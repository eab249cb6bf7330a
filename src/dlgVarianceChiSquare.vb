Option Explicit On

''' <summary>
''' Dialog that tests a population variance from N and the sample variance against a hypothesised
''' variance with the chi-square statistic (N - 1) s^2 / sigma0^2, and appends the working to sDocu.
''' </summary>
Public Class dlgVarianceChiSquare

    ''' <summary>
    ''' Sample size N after readValues; the degrees of freedom iDF are always derived from it as N -
    ''' 1.
    ''' </summary>
    Private iSize As Integer
    Private iDF As Integer
    Private dVar As Double
    Private dHypoVar As Double
    ''' <summary>
    ''' 1, 2 or 3 for not equal, greater or less. Each value is one more than the position of the
    ''' matching cboWhich item added in Load.
    ''' </summary>
    Private iWhichOpt As Integer
    ''' <summary>
    ''' The chosen item text with a space on each side, so it can be dropped into the hypothesis and
    ''' conclusion sentences.
    ''' </summary>
    Private cWhichOpt As String
    Private sSigLevel As Single
    Private dChi2 As Double
    Private dProb As Double

    ''' <summary>
    ''' Clearing sDocu discards any report text waiting to be written, so Cancel leaves nothing for
    ''' writeTheResults to show.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        sDocu = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' This also runs when the window closes without either button.
    ''' </summary>
    Private Sub dlgVarianceChiSquare_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        activateOtherForms()
    End Sub

    Private Sub dlgVarianceChiSquare_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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

        With cboWhich
            .Items.Add("is not equal to")
            .Items.Add("is greater than")
            .Items.Add("is less than")
            .Text = "is not equal to"
        End With

        txtN.Text = iElement(1)
        txtVar.Text = wDD(dSampleVar(1))
        ' The hypothesised variance starts equal to the sample variance, so the untouched defaults
        ' give Chi-Sq = (N - 1)s^2/s^2 = iDF.
        txtHypoVar.Text = wDD(dSampleVar(1))
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()

        ' The read steps must run before findChi2, which uses iDF, dVar, dHypoVar and iWhichOpt.
        ' The say steps need dChi2 and dProb, and they append to sDocu in the order the report
        ' shows.
        readValues()
        readCboWhich()
        readSigLevel()
        findChi2()

        sayTitle()
        sayHypothesis()
        sayChi2()
        sayCriticalValue()
        sayPvalue()

        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readValues()
        ' Values that cannot be used fall back to sample 1, as in dlgCIforSD.
        iSize = Val(txtN.Text)
        If iSize <= 1 Then iSize = iElement(1)
        dVar = Val(numCP(txtVar.Text))
        If dVar <= 0 Then dVar = dSampleVar(1)
        dHypoVar = Val(numCP(txtHypoVar.Text))
        If dHypoVar <= 0 Then dHypoVar = dSampleVar(1)
        iDF = iSize - 1
    End Sub

    Private Sub readCboWhich()
        ' Any other text, including text typed into the box, counts as option 1, the two-tailed
        ' test.
        If cboWhich.Text = "is greater than" Then
            iWhichOpt = 2
        ElseIf cboWhich.Text = "is less than" Then
            iWhichOpt = 3
        Else
            iWhichOpt = 1
        End If
        ' The sentence uses the list item rather than the typed text, so the wording always
        ' matches the option that was chosen.
        cWhichOpt = " " & cboWhich.Items(iWhichOpt - 1) & " "
    End Sub

    Private Sub readSigLevel()
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05!)
    End Sub

    Private Sub findChi2()
        ' findRightFromChi gives the area above the statistic; the alternative picks the tail.
        dChi2 = iDF * dVar / dHypoVar
        dProb = findRightFromChi(dChi2, iDF)
        If iWhichOpt = 1 Then
            ' The smaller tail is doubled. A right area of 0.8 becomes 0.2, giving p = 0.4, so p
            ' never exceeds 1.
            If dProb > 0.5 Then dProb = 1 - dProb
            dProb = 2 * dProb
        ElseIf iWhichOpt = 3 Then
            ' A left-tailed test needs the area below the statistic, which is the complement of
            ' the right area.
            dProb = 1 - dProb
        End If
    End Sub

    Private Sub sayTitle()
        Dim sCaption As String = ""

        sCaption += "CHI-SQUARE TEST FOR A POPULATION VARIANCE" & vbCrLf
        sCaption += vbCrLf
        sCaption += "    Sample size N = " & iSize & vbCrLf
        sCaption += "    Sample variance = " & writeDD(dVar) & vbCrLf
        ' The text shows the subtraction as well as its result, for example "10 - 1 = 9".
        sCaption += "    Degree of freedom = " & iSize & " - 1 = " & iDF & vbCrLf
        sCaption += vbCrLf
        sCaption += vbCrLf

        sDocu += sCaption
    End Sub

    Private Sub sayHypothesis()
        Dim sCaption As String = ""

        sCaption += "  Ho: Population variance is equal to " & writeDD(dHypoVar) & "." & vbCrLf
        sCaption += "  Ha: Population variance" & cWhichOpt & writeDD(dHypoVar) & "." & vbCrLf
        sCaption += "      (significance level = " & sSigLevel & ")" & vbCrLf
        sCaption += vbCrLf
        sCaption += vbCrLf

        sDocu += sCaption
    End Sub

    Private Sub sayChi2()
        Dim sCaption As String = ""

        sCaption += "    Test Statistic: Chi-Sq = (" & iSize & " - 1)(" & writeDD(dVar) & ") / "
        sCaption += writeDD(dHypoVar) & " = " & writeDD(dChi2) & vbCrLf
        sCaption += vbCrLf

        sDocu += sCaption
    End Sub

    Private Sub sayCriticalValue()
        Dim sCaption As String = ""
        ' The Single widens to Double, so the critical-value arithmetic is done in Double.
        Dim dAlpha As Double = sSigLevel

        ' Chi-Sq(p, DF) names the value with right-tail area p, as in dlgCIforSD.
        If iWhichOpt = 1 Then
            ' With alpha 0.05 the lower bound is Chi-Sq(0.975, iDF) and the upper bound is
            ' Chi-Sq(0.025, iDF). The format "0.######" drops trailing zeros.
            sCaption += "    Critical values: Chi-Sq(" & Format(1 - dAlpha / 2, "0.######") & ", " & iDF & ") = "
            sCaption += writeDD(findChiFromP(1 - dAlpha / 2, iDF))
            sCaption += " and Chi-Sq(" & Format(dAlpha / 2, "0.######") & ", " & iDF & ") = "
            sCaption += writeDD(findChiFromP(dAlpha / 2, iDF)) & vbCrLf
        ElseIf iWhichOpt = 2 Then
            sCaption += "    Critical value: Chi-Sq(" & Format(dAlpha, "0.######") & ", " & iDF & ") = "
            sCaption += writeDD(findChiFromP(dAlpha, iDF)) & vbCrLf
        Else
            ' A left-tailed test rejects below the value with right-tail area 1 - alpha.
            sCaption += "    Critical value: Chi-Sq(" & Format(1 - dAlpha, "0.######") & ", " & iDF & ") = "
            sCaption += writeDD(findChiFromP(1 - dAlpha, iDF)) & vbCrLf
        End If

        sDocu += sCaption
    End Sub

    Private Sub sayPvalue()
        Dim sCaption As String = ""

        If iWhichOpt = 1 Then
            sCaption += "    p = " & writeDD(dProb) & " (for a two-tailed test)" & vbCrLf
        ElseIf iWhichOpt = 2 Then
            sCaption += "    p = P(Chi-Sq > " & writeDD(dChi2) & ") = " & writeDD(dProb) & vbCrLf
        Else
            sCaption += "    p = P(Chi-Sq < " & writeDD(dChi2) & ") = " & writeDD(dProb) & vbCrLf
        End If
        sCaption += vbCrLf

        ' The comparison is strict, so a p-value exactly equal to the level fails to reject.
        If dProb < sSigLevel Then
            sCaption += "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            ' The conclusion restates the alternative hypothesis through cWhichOpt.
            sCaption += "    Population variance" & cWhichOpt & writeDD(dHypoVar) & "." & vbCrLf
        Else
            sCaption += "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            sCaption += "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        sCaption += vbCrLf
        sCaption += vbCrLf

        sDocu += sCaption
    End Sub

    Private Sub txtHypoVar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHypoVar.TextChanged
        ' The label mirrors the hypothesised value on every edit.
        lblHypoVar.Text = txtHypoVar.Text
    End Sub

End Class
