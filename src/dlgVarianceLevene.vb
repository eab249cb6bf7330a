''' <summary>
''' Runs Levene's test for equal variances across iGroupSu groups and appends a text report to
''' sDocu. OK_Button_Click drives a fixed chain of steps. First it takes absolute deviations of each
''' value from its group mean or from dQuartile(i, 2), following the radio choice held in
''' iMeanMedian. Next it averages them per group and overall, then builds the between-group
''' numerator and the within-group denominator. W is their ratio and is compared with the F
''' distribution on (k-1, N-k) degrees of freedom. Each step reads fields written by the one before,
''' so the order cannot change, and a zero denominator sets flag to skip the inferential part.
''' </summary>
Public Class dlgVarianceLevene

    Dim sSigLevel As Single
    ''' <summary>
    ''' 1 means deviations are taken from the group mean, 2 from dQuartile(i, 2); the Load handler
    ''' and the two radio handlers set it.
    ''' </summary>
    Dim iMeanMedian As Integer
    Dim dAbsDev(,) As Double
    Dim dGroupMean() As Double
    Dim dOverallMean As Double
    Dim dNumerator As Double
    Dim dDenominator As Double
    Dim dTS As Double
    Dim dP As Double
    ''' <summary>
    ''' Set in findTestStatistic when the denominator is not positive, which happens when every
    ''' deviation equals its group mean; OK_Button_Click then writes a notice instead of W.
    ''' </summary>
    Dim flag As Boolean = False
    Dim dCritical As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
                          ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgVarianceLevene_Load(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles MyBase.Load
        ' Attaches the dialog to frmMain and centers it within frmMain's size.
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        With cboSigLevel
            .Items.Add(" 10%")
            .Items.Add(" 5%")
            .Items.Add(" 1%")
            .Text = " 5%"
        End With

        ' Shows the number of groups; every loop below runs over groups 1 to iGroupSu.
        lblGr.Text = iGroupSu
        RadioMean.Checked = 1
        iMeanMedian = 1
    End Sub


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK

        activateOtherForms()
        readSigLevel()

        drawBoxWhiskersInBox(3)
        findAbsoluteDeviation()
        findMeans()
        findNumerator()
        findDenominator()
        findTestStatistic()

        showBasicValues()
        ' The basic statistics table is written in both branches; only the test output depends on
        ' the denominator.
        If flag = 0 Then
            sayTitle()
            sayTS()
            sayCriticalValue()
            sayPvalue()
            sayConclusion()
        Else 'flag = 1
            sDocu &= "Levene's test cannot be done because the denominator in the equation is equal to zero." & vbCrLf
            sDocu &= "  " & vbCrLf
        End If

        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readSigLevel()
        Dim fDefaultLevel As Single = 0.05
        ' Passes 0.05 as the default level to changePercent2Decimal, along with the combo text
        ' such as " 5%".
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, fDefaultLevel)
    End Sub

    Private Sub RadioMean_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioMean.CheckedChanged
        iMeanMedian = 1
    End Sub

    Private Sub RadioMedian_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioMedian.CheckedChanged
        iMeanMedian = 2
    End Sub


    Private Sub findAbsoluteDeviation()
        Dim i, j As Integer
        ' Rows and columns start at 1, so index 0 stays unused; iMaxElementNumber must cover the
        ' largest iElement(i).
        ReDim dAbsDev(iGroupSu, iMaxElementNumber)

        For i = 1 To iGroupSu
            For j = 1 To iElement(i)
                If iMeanMedian = 1 Then
                    dAbsDev(i, j) = Math.Abs(dData(i, j) - dMean(i))
                Else
                    dAbsDev(i, j) = Math.Abs(dData(i, j) - dQuartile(i, 2))
                End If
            Next
        Next
    End Sub

    Private Sub findMeans()
        Dim i, j As Integer
        ' Must run after findAbsoluteDeviation; the group means here feed both findNumerator and
        ' findDenominator.
        ReDim dGroupMean(iGroupSu)

        dOverallMean = 0
        For i = 1 To iGroupSu
            dGroupMean(i) = 0
            For j = 1 To iElement(i)
                dOverallMean = dOverallMean + dAbsDev(i, j)
                dGroupMean(i) = dGroupMean(i) + dAbsDev(i, j)
            Next
            dGroupMean(i) = dGroupMean(i) / iElement(i)
        Next
        ' The overall mean is weighted by group size because it divides the sum of every deviation
        ' by iTotalElement.
        dOverallMean = dOverallMean / iTotalElement
    End Sub

    Private Sub findNumerator()
        Dim i As Integer
        dNumerator = 0
        For i = 1 To iGroupSu
            ' For deviations {0,2} and {3,5}, the group means are 1 and 4 and the overall mean is
            ' 2.5, so the sum is 2*1.5^2 + 2*1.5^2 = 9, and times N-k = 2 it gives 18.
            dNumerator = dNumerator + iElement(i) * (dGroupMean(i) - dOverallMean) ^ 2
        Next
        dNumerator = dNumerator * (iTotalElement - iGroupSu)
    End Sub

    Private Sub findDenominator()
        Dim i, j As Integer
        dDenominator = 0
        For i = 1 To iGroupSu
            For j = 1 To iElement(i)
                ' With the same data this sum is 1+1+1+1 = 4, and times k-1 = 1 it stays 4, so W =
                ' 18/4 = 4.5.
                dDenominator = dDenominator + (dAbsDev(i, j) - dGroupMean(i)) ^ 2
            Next
        Next
        dDenominator = dDenominator * (iGroupSu - 1)
    End Sub

    Private Sub findTestStatistic()
        ' Dividing the multiplied sums gives W = ((N-k) * between) / ((k-1) * within), the usual
        ' ratio of mean squares.
        If dDenominator > 0 Then
            dTS = dNumerator / dDenominator
        Else
            flag = 1
        End If
    End Sub

    Private Sub showBasicValues()
        Dim j As Integer
        Dim s As String = ""
        s &= "BASIC STATISTICS" & vbCrLf
        s &= "  " & vbCrLf
        s &= "   Group     N         Mean       Median     Variance       St.Dev " & vbCrLf
        s &= "  -----------------------------------------------------------------" & vbCrLf
        For j = 1 To iGroupSu
            s = s & " " & writeIntegerRight(6, j)
            s = s & " " & writeIntegerRight(6, iElement(j))
            s = s & " " & writeDAR(12, dMean(j))
            s = s & " " & writeDAR(12, dQuartile(j, 2))
            s = s & " " & writeDAR(12, dSampleVar(j))
            s = s & " " & writeDAR(12, dSampleSD(j)) & vbCrLf
        Next
        s &= "  " & vbCrLf
        s &= "  " & vbCrLf
        sDocu &= s
    End Sub

    Private Sub sayTitle()
        Dim s As String = ""
        s &= "LEVENE'S TEST FOR EQUALITY OF VARIANCES" & vbCrLf
        s &= "  " & vbCrLf
        s = s & "    Ho: All " & iGroupSu & " population variances are equal." & vbCrLf
        s &= "    Ha: At least one population variance is different." & vbCrLf
        s = s & "        (significance level = " & sSigLevel & ")" & vbCrLf
        s &= vbCrLf
        s &= vbCrLf
        sDocu &= s
    End Sub

    Private Sub sayTS()
        Dim s As String = ""
        s = s & "    Test Statistic(W) = " & writeDD(dTS)
        If iMeanMedian = 1 Then
            s &= "  (with mean)" & vbCrLf
        Else
            s &= "  (with median)" & vbCrLf
        End If
        s &= " " & vbCrLf
        sDocu &= s
    End Sub

    Private Sub sayCriticalValue()
        Dim s As String = ""
        ' The degrees of freedom are k-1 and N-k, the same ones used for the p-value in sayPvalue.
        dCritical = findFfromRight(sSigLevel, iGroupSu - 1, iTotalElement - iGroupSu)
        s = s & "    Critical value of F(" & Format(sSigLevel, "0.######") & ", " & (iGroupSu - 1) & ", " & (iTotalElement - iGroupSu) & ") = "
        s = s & writeDD(dCritical) & vbCrLf
        s &= "  " & vbCrLf
        sDocu &= s
    End Sub

    Private Sub sayPvalue()
        Dim s As String = ""
        ' Stores dP for sayConclusion, so this must run before it.
        dP = findRightFromF(dTS, iGroupSu - 1, iTotalElement - iGroupSu)
        s = s & "    P(>W) = " & writeDD(dP) & vbCrLf
        s &= vbCrLf
        sDocu &= s
    End Sub

    Private Sub sayConclusion()
        Dim s As String = ""
        ' Rejection rests on the p-value alone; dCritical is only printed.
        If dP < sSigLevel Then
            s = s & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            s &= "    At least one population variance is different." & vbCrLf
        Else
            s = s & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            s &= "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        s &= vbCrLf
        s &= vbCrLf
        sDocu &= s
    End Sub

    Private Sub cboSigLevel_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSigLevel.SelectedValueChanged
        Dim fDefaultLevel As Single = 0.05
        Dim fConfidenceLevel As Single
        ' Keeps sSigLevel in step with the combo and shows its complement, so 5% shows as 95%.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, fDefaultLevel)
        fConfidenceLevel = 1 - sSigLevel
        lblConfidenceLevel.Text = Format(fConfidenceLevel, "0.####%")
    End Sub

End Class
