''' <summary>
''' Computes a confidence interval for a population mean and appends a formatted report to the
''' shared sDocu text. On load, the dialog fills its boxes from group 1's statistics and keeps a
''' snapshot of them. On OK, it reads the boxes and compares them with that snapshot. It may then
''' draw plots, and it writes a summary table followed by one z-based or t-based interval per
''' reported group. The report is assembled in sDocu in a fixed order and passed on through
''' writeTheResults, while Cancel empties sDocu instead.
''' </summary>
Public Class dlgCI
    ''' <summary>
    ''' Values actually used for the interval, read from the text boxes by readValues.
    ''' </summary>
    Dim dMean1 As Double, dSD1 As Double
    ''' <summary>
    ''' Snapshot of mean, SD and N as parsed from the boxes right after loading, kept as the
    ''' reference for isValuesModified.
    ''' </summary>
    Dim dMt As Double, dSt As Double
    Dim iN1 As Integer, iNt As Integer
    ''' <summary>
    ''' True when the boxes differ from the load snapshot; it decides whether plots are drawn and
    ''' whether only one interval is reported.
    ''' </summary>
    Dim bValuesModified As Boolean
    Dim bForAll As Boolean ' is CI for all samples?

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        activateOtherForms()
        ' Clearing sDocu discards any report text built up so far.
        sDocu = ""
        Me.Close()
    End Sub
    Private Sub dlgCI_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        activateOtherForms()
    End Sub
    Private Sub dlgCI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain
        With Me
            .Top = CInt((frmMain.Height - .Height) / 2)
            .Left = CInt((frmMain.Width - .Width) / 2)
        End With
        txtN.Text = CStr(iElement(1))
        txtMean.Text = wDD(dMean(1))
        txtSD.Text = wDD(dSampleSD(1))
        ' The snapshot is parsed back from the displayed text rather than copied from the arrays,
        ' so rounding done by the formatting does not later count as an edit.
        iNt = CInt(Val(numCP(txtN.Text)))
        dMt = Val(numCP(txtMean.Text))
        dSt = Val(numCP(txtSD.Text))

        chkNormal.Checked = False

        With cboConfiLevel
            .Items.Add("90%")
            .Items.Add("95%")
            .Items.Add("99%")
            .Text = "95%"
        End With
        bForAll = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i As Integer
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()
        Dim sPercent As Single
        Dim bNormal As Boolean
        ' The confidence level becomes a whole percentage, e.g. a text yielding 0.95 becomes 95,
        ' which the interval routines use to compute the tail area.
        sPercent = changePercent2Decimal(cboConfiLevel.Text, 0.95)
        sPercent = 100 * sPercent
        bNormal = checkNormal()
        ' readValues must run before isValuesModified, which compares its results against the load
        ' snapshot.
        readValues()
        isValuesModified()
        ' With all samples selected, the plots are drawn with argument 3 regardless of edits; for
        ' a single sample they are drawn with argument 1 only when the boxes are unchanged.
        If bForAll Then
            drawDotPlotInBox(3)
            drawBoxWhiskersInBox(3)
        Else
            If bValuesModified = False Then
                drawDotPlotInBox(1)
                drawBoxWhiskersInBox(1)
            End If
        End If
        showNMSD()
        If bNormal Then
            ' Only one interval, from the boxes, is written unless all samples are selected and
            ' nothing was edited; in that loop group 1 still uses the typed values while later
            ' groups take their own from the shared arrays.
            If bForAll = False Or bValuesModified Then
                showOneCIwithZ(1, dMean1, dSD1, iN1, sPercent)
            Else
                For i = 1 To iGroupSu
                    showOneCIwithZ(i, dMean1, dSD1, iN1, sPercent)
                Next
            End If
        Else
            If bForAll = False Or bValuesModified Then
                showOneCIwithT(1, dMean1, dSD1, iN1, sPercent)
            Else
                For i = 1 To iGroupSu
                    showOneCIwithT(i, dMean1, dSD1, iN1, sPercent)
                Next
            End If
        End If

        sDocu = sDocu & vbCrLf
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub
    Private Sub showNMSD()
        Dim i As Integer, s As String = ""
        Dim ColWidth As Integer = 12
        'Header:
        s = s & "BASIC STATISTICS" & vbCrLf & vbCrLf

        s = s & "   Group     N" & writeStringRight(ColWidth, "Mean") & writeStringRight(ColWidth, "SD") & writeStringRight(ColWidth, "SE") & vbCrLf
        s = s & "  ------------" & writeSymbol(ColWidth, "-") & writeSymbol(ColWidth, "-") & writeSymbol(ColWidth, "-") & vbCrLf
        s = s & writeIntegerRight(8, 1) & writeIntegerRight(6, iN1)
        s = s & writeDAR(ColWidth, dMean1) & writeDAR(ColWidth, dSD1)
        ' Group 1's standard error is SD over the square root of N, e.g. SD 10 and N 25 give 2;
        ' other groups read theirs from dSE. An N of 0 yields an infinite or undefined Double
        ' rather than an error.
        s = s & writeDAR(ColWidth, dSD1 / (iN1) ^ 0.5) & vbCrLf
        If bForAll Then
            For i = 2 To iGroupSu
                s = s & writeIntegerRight(8, i) & writeIntegerRight(6, iElement(i))
                s = s & writeDAR(ColWidth, dMean(i)) & writeDAR(ColWidth, dSampleSD(i)) & writeDAR(ColWidth, dSE(i)) & vbCrLf
            Next
        End If
        s = s & vbCrLf & vbCrLf
        sDocu = sDocu & s
    End Sub

    Private Sub showOneCIwithZ(ByVal iG As Integer, ByVal dMean1 As Double, ByVal dSD1 As Double, ByVal iN1 As Integer, ByVal sPercent As Single)
        Dim s As String = ""
        Dim dZ As Double, dHalfCI As Double, dZL As Double, dZR As Double
        ' For later groups the passed values are replaced by that group's stored statistics, so
        ' the arguments matter only for group 1.
        If iG > 1 Then
            dMean1 = dMean(iG)
            dSD1 = dSampleSD(iG)
            iN1 = iElement(iG)
        End If
        ' The heading is written only with group 1, so a looped run shows it once above the first
        ' group.
        If iG = 1 Then
            s = s & "CONFIDENCE INTERVALS FOR THE POPULATION MEAN" & vbCrLf
            s = s & "    (with normal distribution)" & vbCrLf
            s = s & vbCrLf
        End If

        ' The right-tail area is half of what lies outside the interval: 95 gives (100-95)/2/100 =
        ' 0.025, whose standard normal critical value is about 1.96.
        dZ = findZfromRight((100 - sPercent) / 2 / 100)
        ' Half-width is the critical value times SD over root N; with 1.96, SD 10 and N 25 it is
        ' 1.96*10/5 = 3.92, so a mean of 50 gives (46.08, 53.92).
        dHalfCI = dZ * dSD1 / (iN1 ^ 0.5)
        dZL = dMean1 - dHalfCI
        dZR = dMean1 + dHalfCI

        s = s & "  " & sGroupName(iG) & vbCrLf & vbCrLf
        s = s & "    Mean = " & writeDD(dMean1) & vbCrLf
        s = s & "    Standard Deviation = " & writeDD(dSD1) & vbCrLf
        s = s & "    N = " & iN1 & vbCrLf
        s = s & "    Z(" & writeDD((100 - sPercent) / 2 / 100) & ") = " & writeDD(dZ) & vbCrLf
        s = s & vbCrLf

        s = s & "    (L) = " & writeDD(dMean1) & " - " & writeDD(dZ) & " * " & writeDD(dSD1) & " / " & iN1 & " ^ 0.5" & vbCrLf
        s = s & "        = " & writeDD(dMean1) & " - " & writeDD(dHalfCI) & vbCrLf
        s = s & "        = " & writeDD(dZL) & vbCrLf & vbCrLf

        s = s & "    (R) = " & writeDD(dMean1) & " + " & writeDD(dZ) & " * " & writeDD(dSD1) & " / " & iN1 & " ^ 0.5" & vbCrLf
        s = s & "        = " & writeDD(dMean1) & " + " & writeDD(dHalfCI) & vbCrLf
        s = s & "        = " & writeDD(dZR) & vbCrLf
        s = s & vbCrLf

        s = s & "    " & sPercent & "% Confidence Interval: " & "(" & writeDD(dZL) & ", " & writeDD(dZR) & ")" & vbCrLf
        s = s & vbCrLf & vbCrLf
        sDocu = sDocu & s
    End Sub
    Private Sub showOneCIwithT(ByVal iG As Integer, ByVal dMean1 As Double, ByVal dSD1 As Double, ByVal iN1 As Integer, ByVal sPercent As Single)
        Dim s As String = ""
        Dim dT As Double, dHalfCI As Double, dTL As Double, dTR As Double
        If iG > 1 Then
            dMean1 = dMean(iG)
            dSD1 = dSampleSD(iG)
            iN1 = iElement(iG)
        End If
        If iG = 1 Then
            s = s & "CONFIDENCE INTERVALS FOR THE POPULATION MEAN" & vbCrLf
            s = s & "    (with t-distribution)" & vbCrLf
            s = s & vbCrLf
        End If

        ' Same tail area as the z version, but the critical value also depends on N - 1 degrees of
        ' freedom, so a sample of one gives zero degrees of freedom.
        dT = findTfromRight(iN1 - 1, (100 - sPercent) / 2 / 100)
        dHalfCI = dT * dSD1 / (iN1 ^ 0.5)
        dTL = dMean1 - dHalfCI
        dTR = dMean1 + dHalfCI

        s = s & "  " & sGroupName(iG) & vbCrLf & vbCrLf
        s = s & "    Mean = " & writeDD(dMean1) & vbCrLf
        s = s & "    Standard Deviation = " & writeDD(dSD1) & vbCrLf
        s = s & "    N = " & iN1 & vbCrLf
        s = s & "    t(" & writeDD((100 - sPercent) / 2 / 100) & ", " & iN1 - 1 & ") = " & writeDD(dT) & vbCrLf
        s = s & vbCrLf

        s = s & "    (L) = " & writeDD(dMean1) & " - " & writeDD(dT) & " * " & writeDD(dSD1) & " / " & iN1 & " ^ 0.5" & vbCrLf
        s = s & "        = " & writeDD(dMean1) & " - " & writeDD(dHalfCI) & vbCrLf
        s = s & "        = " & writeDD(dTL) & vbCrLf & vbCrLf

        s = s & "    (R) = " & writeDD(dMean1) & " + " & writeDD(dT) & " * " & writeDD(dSD1) & " / " & iN1 & " ^ 0.5" & vbCrLf
        s = s & "        = " & writeDD(dMean1) & " + " & writeDD(dHalfCI) & vbCrLf
        s = s & "        = " & writeDD(dTR) & vbCrLf & vbCrLf

        s = s & "    " & sPercent & "% Confidence Interval: " & "(" & writeDD(dTL) & ", " & writeDD(dTR) & ")" & vbCrLf
        s = s & vbCrLf & vbCrLf
        sDocu = sDocu & s
    End Sub

    Private Sub readValues()
        Try
            ' Mean and SD pass through numCP before Val, while N is read directly with its sign
            ' dropped by Math.Abs; Val stops at the first unreadable character rather than
            ' throwing.
            dMean1 = Val(numCP(txtMean.Text))
            dSD1 = Val(numCP(txtSD.Text))
            iN1 = CInt(Math.Abs(Val(txtN.Text)))

        Catch ex As Exception
            dMean1 = dMean(1)
            dSD1 = dSampleSD(1)
            iN1 = iElement(1)
        End Try
    End Sub

    Private Sub isValuesModified()
        bValuesModified = False
        If iNt <> iN1 Then
            bValuesModified = True
            Exit Sub
        End If
        ' Mean and SD count as edited only when they differ from the snapshot by more than 0.0001,
        ' while N must match exactly; the first difference found ends the checks.
        If Math.Abs(dMt - dMean1) > 0.0001 Then
            bValuesModified = True
            Exit Sub
        End If
        If Math.Abs(dSt - dSD1) > 0.0001 Then
            bValuesModified = True
            Exit Sub
        End If
    End Sub
    Function checkNormal() As Boolean
        If chkNormal.Checked Then
            checkNormal = True
        Else
            checkNormal = False
        End If
    End Function

    Private Sub chkKnownSigma_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub chkForAllSamples_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkForAllSamples.CheckedChanged
        ' Locking the boxes while all samples are chosen keeps group 1's values as they were when
        ' the box was ticked.
        If chkForAllSamples.Checked Then
            bForAll = True
            txtN.Enabled = False
            txtMean.Enabled = False
            txtSD.Enabled = False
        Else
            bForAll = False
            txtN.Enabled = True
            txtMean.Enabled = True
            txtSD.Enabled = True
        End If
    End Sub
End Class
