''' <summary>
''' Runs Bartlett's test for equal variances over iGroupSu groups, using group sizes, variances,
''' means and quartiles held in shared state outside this dialog. On OK the significance level is
''' read, then the two numerator terms and the correction denominator are computed before the test
''' statistic, since findTS only combines those three fields. Each say/show routine then appends a
''' text block to the shared sDocu string in report order, and writeTheResults displays it.
''' sayCriticalValue sets dCritical, so it must run before sayConclusion compares against it.
''' </summary>
Public Class dlgVarianceBartlett
    Private sSigLevel As Single
    Private dPoolVar, dNumerator1, dNumerator2, dDenominator As Double
    Private dTS, dCritical As Double

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Cancel closes the dialog without computing anything or touching sDocu.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

    Private Sub dlgVarianceBartlett_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain

        With Me
            .Top = ((frmMain.Height - .Height) / 2)
            .Left = ((frmMain.Width - .Width) / 2)
        End With

        '*** Significance level pilihan untuk user ***
        With cboSigLevel

            ' The 0.05 fallback passed to changePercent2Decimal elsewhere matches this default
            ' choice.
            .Items.Add(" 10%")
            .Items.Add(" 5%")
            .Items.Add(" 1%")
            .Text = " 5%" 'pilihan default
        End With

        lblGr.Text = CStr(iGroupSu)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        '===========================

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()

        'baca data dari Form
        readSigLevel()

        'hitung dulu nilai-nilai yang dibutuhkan
        findNumerator1()
        ' Order matters: findTS divides by dDenominator and subtracts dNumerator2 from
        ' dNumerator1, so all three must already be set.
        findNumerator2()
        findDenominator()
        findTS()

        'gambar boxplot dan curve dari setiap sampel
        drawBoxWhiskersNoOutlier(iGroupSu)

        'tampilkan hasil perhitungan
        showBasicValues()
        ' Each call appends to sDocu, so this order is the order of sections in the report.
        sayTitle()
        sayTS()
        sayCriticalValue()
        sayPvalue()
        sayConclusion()

        'tampilkan semua tulisan di atas pd jendela document
        writeTheResults()

        Me.Close() 'tutup dialog ini
        frmDocu.richText.Focus()
    End Sub

    Private Sub readSigLevel()
        '=====================
        'baca pilihan Significance Level, or change it from % to probability
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
    End Sub

    Private Sub findNumerator1()
        '==========================
        Dim i As Integer

        dNumerator1 = 0
        dPoolVar = 0

        For i = 1 To iGroupSu
            ' Pooled variance is the sum of (n-1) times each sample variance over N-k; e.g. two
            ' groups of 5 with variances 4 and 9 give (16+36)/8 = 6.5.
            dPoolVar = dPoolVar + (iElement(i) - 1) * dSampleVar(i)
        Next i
        ' Needs N greater than k, i.e. at least one group with two or more elements, or this
        ' divides by zero.
        dPoolVar = dPoolVar / (iTotalElement - iGroupSu)
        ' Natural log, so the pooled variance must be positive; with the example, 8 times ln 6.5
        ' gives about 14.974.
        dNumerator1 = Math.Log(dPoolVar) 'ln (dPoolVar)
        dNumerator1 = (iTotalElement - iGroupSu) * dNumerator1
    End Sub

    Private Sub findNumerator2()
        '=========================
        Dim i As Integer

        dNumerator2 = 0

        For i = 1 To iGroupSu
            ' Each group's sample variance must be positive for the log; the example gives 4 ln 4
            ' + 4 ln 9, about 14.334.
            dNumerator2 = dNumerator2 + (iElement(i) - 1) * Math.Log(dSampleVar(i)) 'ln (sample variance)
        Next i
    End Sub

    Private Sub findDenominator()
        '===========================
        Dim i As Integer

        dDenominator = 0

        For i = 1 To iGroupSu
            ' Every group needs at least two elements or this term divides by zero; the example
            ' gives 1/4 + 1/4 = 0.5.
            dDenominator = dDenominator + 1 / (iElement(i) - 1)
        Next i
        dDenominator = dDenominator - 1 / (iTotalElement - iGroupSu)
        ' Needs at least two groups; the example gives (0.5 - 1/8) / 3 = 0.125, so the denominator
        ' becomes 1.125.
        dDenominator = dDenominator * (1 / (3 * (iGroupSu - 1)))
        dDenominator = dDenominator + 1
    End Sub

    ''' <summary>
    ''' With the example, (14.974 - 14.334) / 1.125 is about 0.569, compared later against
    ''' chi-square with k-1 degrees of freedom.
    ''' </summary>
    Private Sub findTS()
        '==================
        dTS = (dNumerator1 - dNumerator2) / dDenominator
    End Sub

    Private Sub showBasicValues()
        '===========================
        Dim i As Integer
        Dim sOutput As String

        '--- Basic Values ---
        sOutput = ""
        sOutput = sOutput & "BASIC STATISTICS" & vbNewLine
        sOutput = sOutput & "  " & vbNewLine
        sOutput = sOutput & "   Sample    N         Mean       Median     Variance       St.Dev " & vbNewLine
        sOutput = sOutput & "  -----------------------------------------------------------------" & vbNewLine

        For i = 1 To iGroupSu
            sOutput = sOutput & " " & writeIntegerRight(6, i) 'in integer format
            sOutput = sOutput & " " & writeIntegerRight(6, iElement(i))
            sOutput = sOutput & " " & writeDAR(12, dMean(i))
            ' The second quartile is printed in the Median column.
            sOutput = sOutput & " " & writeDAR(12, dQuartile(i, 2))
            sOutput = sOutput & " " & writeDAR(12, dSampleVar(i))
            sOutput = sOutput & " " & writeDAR(12, dSampleSD(i)) & vbNewLine
        Next i

        sOutput = sOutput & "  " & vbNewLine
        sOutput = sOutput & "  " & vbNewLine

        sDocu = sDocu & sOutput
    End Sub

    Private Sub sayTitle()
        '=====================
        Dim sOutput As String

        '--- Title ---
        sOutput = ""
        sOutput = sOutput & "BARTLETT'S TEST FOR EQUALITY OF VARIANCES" & vbNewLine
        sOutput = sOutput & "  " & vbNewLine
        sOutput = sOutput & "  Ho: All " & iGroupSu & " population variances are equal." & vbNewLine
        sOutput = sOutput & "  Ha: At least one population variance is different." & vbNewLine
        sOutput = sOutput & "      (significance level = " & sSigLevel & ")" & vbNewLine
        sOutput = sOutput & "" & vbNewLine
        sOutput = sOutput & "" & vbNewLine

        sDocu = sDocu & sOutput
    End Sub

    Private Sub sayTS()
        '==================
        Dim sOutput As String
        sOutput = ""

        '--- Hitung Test Statistic (TS) =  (2.3978 - 0.76566) / 1.00533 = 1.6256
        sOutput = sOutput & "  Test Statistic (TS) = (" & writeDD(dNumerator1) & " - " & writeDD(dNumerator2) & ") / " & _
                            writeDD(dDenominator) & " = " & writeDD(dTS) & vbNewLine
        sOutput = sOutput & vbNewLine
        sDocu = sDocu & sOutput
    End Sub

    Private Sub sayCriticalValue()
        '=================================
        Dim sOutput As String
        sOutput = ""

        ' Uses k-1 degrees of freedom at the chosen significance level; the result is kept in a
        ' field for sayConclusion.
        dCritical = findChiFromP(sSigLevel, iGroupSu - 1)

        sOutput = sOutput & "  Critical Value of Chi-Square (" & iGroupSu - 1 & ", " & _
            Format(sSigLevel, "0.######") & ") = " & writeDD(dCritical) & vbNewLine
        sOutput = sOutput & "" & vbNewLine
        sDocu = sDocu & sOutput
    End Sub

    Private Sub sayPvalue()
        '================================
        Dim dP As Double
        Dim sOutput As String
        sOutput = ""

        ' Right-tail probability of the test statistic under chi-square with k-1 degrees of
        ' freedom.
        dP = findRightFromChi(dTS, iGroupSu - 1)
        sOutput = sOutput & "  P(>TS) = " & writeDD(dP)

        sOutput = sOutput & "  " & vbNewLine
        sOutput = sOutput & "  " & vbNewLine
        sDocu = sDocu & sOutput
    End Sub

    Private Sub sayConclusion()
        '======================
        Dim sOutput As String

        '--- Conclusion ---
        sOutput = ""
        ' A statistic exactly equal to the critical value falls to the reject branch.
        If dTS < dCritical Then
            sOutput = sOutput & "  Fail to reject the null hypothesis at significance level " & sSigLevel & "." & vbNewLine
            sOutput = sOutput & "  There is not enough evidence to support the alternative hypothesis." & vbNewLine
        Else
            sOutput = sOutput & "  Reject the null hypothesis at significance level " & sSigLevel & "." & vbNewLine
            sOutput = sOutput & "  At least one population variance is different." & vbNewLine
        End If

        sOutput = sOutput & "" & vbNewLine
        sOutput = sOutput & "" & vbNewLine
        sDocu = sDocu & sOutput
    End Sub

    Private Sub cboSigLevel_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSigLevel.SelectedValueChanged
        Dim sConfidenceLevel As Single

        ' Kept in step with the combo box so the label updates live; readSigLevel reads it again
        ' on OK. The percent format multiplies by 100, so 0.95 shows as 95%.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        sConfidenceLevel = 1 - sSigLevel
        lblConfidenceLevel.Text = Format(sConfidenceLevel, "0.####%")
    End Sub

End Class
