''' <summary>
''' Builds a text table of critical U values for a ten-by-ten block of sample sizes and appends it
''' to the shared sDocu string. The OK handler runs the steps in a fixed order. It reads the tail
''' choice, the significance level and the two starting sizes, then derives the per-tail level.
''' After that it writes the title, the table body and a usage note before writing the results. Each
''' step reads fields set by earlier ones, so reordering them would format stale or default values.
''' Cancel clears sDocu instead.
''' </summary>
Public Class dlgUtable

    ''' <summary>
    ''' 1 for one-tailed, 2 for two-tailed; set by checkWhichOpt and read by findLtail and
    ''' showTitle.
    ''' </summary>
    Private iWhichOpt As Integer
    Private lLenFreq As Long

    Private iN1, iN2 As Integer
    ''' <summary>
    ''' Level as chosen in the combo box, e.g. "5%" becomes 0.05; printed in the title.
    ''' </summary>
    Private sSigLevel As Single
    ''' <summary>
    ''' Level used per tail for the lookup; two-tailed at 0.05 gives 0.025.
    ''' </summary>
    Private dSigLevel As Double
    Private dFreq As Long()
    Private dWork As Long()

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()
        Call checkWhichOpt()
        Call findSigLevel()
        Call readSampleSizes()
        Call findLtail()
        Call showTitle()
        ' If either starting size is below 20, the exact lookup fills the whole block; otherwise
        ' normal-based values do. E.g. starting sizes 15 and 30 take the exact path.
        If iN1 < 20 Or iN2 < 20 Then
            Call makeUtable()
        Else
            Call makeUtableLarge()
        End If
        Call ExplainHowToUse()
        Call writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Discards any partially built output so nothing is written.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgUtable_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        activateOtherForms()
    End Sub

    Private Sub dlgUtable_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("2.5%")
            .Items.Add("2%")
            .Items.Add("1%")
            .Items.Add("0.5%")
            ' 5% is also the fallback that changePercent2Decimal receives when the text can't be
            ' converted.
            .Text = "5%"
        End With
        optOneTailed.Checked = True
        optTwoTailed.Checked = False
    End Sub

    Private Sub checkWhichOpt()
        If optOneTailed.Checked Then
            iWhichOpt = 1
        Else
            iWhichOpt = 2
        End If
    End Sub

    Private Sub findSigLevel()
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05F)
    End Sub

    Private Sub readSampleSizes()
        ' Sizes default to 1 when a box is not numeric. Text from txtN1 sets iN2, which drives the
        ' columns, and txtN2 sets iN1, which drives the rows.
        iN1 = 1
        iN2 = 1
        If IsNumeric(txtN1.Text) Then iN2 = CInt(txtN1.Text)
        If IsNumeric(txtN2.Text) Then iN1 = CInt(txtN2.Text)
    End Sub

    Private Sub findLtail()
        If iWhichOpt = 2 Then
            dSigLevel = sSigLevel / 2
        Else
            dSigLevel = sSigLevel
        End If
    End Sub

    Private Sub showTitle()
        Dim str As String = ""
        If iWhichOpt = 1 Then
            str += "CRITICAL VALUES OF U FOR ONE-TAILED TEST AT " & sSigLevel & vbCrLf
        Else
            str += "CRITICAL VALUES OF U FOR TWO-TAILED TEST AT " & sSigLevel & vbCrLf
        End If
        str += vbCrLf
        str += "             N1" & vbCrLf
        str += "       +-----------------------------------------------------------------------" & vbCrLf
        str += "    N2 |"

        Dim i As Integer
        ' Ten column headings, each seven characters wide, e.g. 5 through 14 when iN2 is 5,
        ' matching the body's column widths.
        For i = iN2 To iN2 + 9
            str += writeIntegerRight(7, i)
        Next

        str += vbCrLf
        str += "  -----+-----------------------------------------------------------------------" & vbCrLf
        sDocu += str
    End Sub

    Private Sub makeUtable()
        Dim str As String = ""
        Dim i, j As Integer
        For i = iN1 To iN1 + 9
            ' The row label is six characters plus " |" so it lines up under the "    N2 |"
            ' header.
            str += writeIntegerRight(6, i) + " |"
            For j = iN2 To iN2 + 9
                Dim lValue As Long = findUfromLeft(i, j, dSigLevel)
                ' A negative result from findUfromLeft is printed as a dash instead of a number.
                If lValue < 0 Then
                    str += "      -"
                Else
                    str += writeIntegerRight(7, CInt(lValue))
                End If
            Next
            str += vbCrLf
        Next

        str += vbCrLf
        sDocu += str
    End Sub

    Private Sub makeUtableLarge()
        Dim str As String = ""
        Dim i, j As Integer
        For i = iN1 To iN1 + 9
            str += writeIntegerRight(6, i) + " |"
            For j = iN2 To iN2 + 9
                ' Int rounds the normal-based value down before conversion, e.g. 12.8 gives 12;
                ' negative results are then shown as 0.
                Dim lValue As Long = CLng(Int(findLeftCriticalValueInUwithNormal(i, j, dSigLevel)))
                If lValue < 0 Then lValue = 0&
                str += writeIntegerRight(7, CInt(lValue))
            Next
            str += vbCrLf
        Next

        str += vbCrLf
        sDocu += str
    End Sub

    Private Sub ExplainHowToUse()
        Dim str As String = ""
        str += "      COMMENT: For your U value to be significant at a particular probability " & vbCrLf
        str += "      level, it should be equal to or less than the critical value associated" & vbCrLf
        str += "      with n1 and n2 in your study." & vbCrLf
        str += vbCrLf
        str += "    www.stat-tables.example" & vbCrLf
        str += vbCrLf
        sDocu += str
    End Sub

End Class
