''' <summary>
''' Generates normally distributed pseudo-random numbers by rejection sampling and writes them to
''' the shared document as a heading followed by a braced, space-separated list. On OK,
''' readThreeNumbers fills the class fields first, the loop builds the text, and sDocu carries it to
''' writeTheResults before the dialog closes.
''' </summary>
Public Class dlgRandomNumberNormal
    Dim lngHowMany As Long, dblMean As Double, dblSD As Double
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK
        Dim snum As Double, sTemp As String
        Dim i As Long, x As Double, y As Double, z As Double, density As Double
        Dim dblTemp2 As Double, pi As Double, expo As Double
        Dim iDecimal As Integer

        i = 0 : sTemp = "" : pi = 3.141592654# : expo = 2.718281828#
        activateOtherForms()
        readThreeNumbers()

        sTemp = sTemp & lngHowMany & " PSEUDO-RANDOM NUMBERS FROM A NORMAL DISTRIBUTION " _
                & "WITH MEAN " & dblMean & " AND STANDARD DEVIATION " & dblSD & vbCrLf & vbCrLf

        sTemp = sTemp & "{ "
        Randomize()
        Do While i < lngHowMany
            ' z is uniform in [-6, 6) and y uniform in [0, 0.4). A value is kept only when y falls
            ' below the standard normal density at z, whose peak is about 0.399. For example, z =
            ' 0 is kept for almost any y, while z = 3 (density about 0.0044) is rarely kept.
            z = 12 * Rnd() - 6
            y = 0.4 * Rnd()
            density = CDbl(1 / (2 * pi) ^ 0.5) * expo ^ (-0.5 * (z ^ 2))
            If (y < density) Then
                ' Scales the standard value, so mean 10, SD 2 and z = -1.5 give 7.
                x = dblMean + z * dblSD
                If chkInteger.Checked = True Then
                    sTemp = sTemp & CInt(x) & " "
                Else
                    iDecimal = iDeci
                    dblTemp2 = CDbl(x)
                    sTemp = sTemp & writeDouble(iDecimal, dblTemp2) & " "
                End If
                ' i counts only accepted samples, so rejected draws repeat until lngHowMany values
                ' exist. A count of 0 yields empty braces.
                i = i + 1
            End If
        Loop
        sTemp = sTemp & "}"
        sDocu = sTemp & vbCrLf & vbCrLf

        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub dlgRandomNumberNormal_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        activateOtherForms()
    End Sub
    Private Sub dlgRandomNumberNormal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MdiParent = frmMain
        chkInteger.Checked = False
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
    End Sub
    Private Sub readThreeNumbers()
        If IsNumeric(txtHowMany.Text) Then
            ' Int rounds down before Abs, so "-3.7" becomes 4. Non-numeric fields fall back to 12
            ' values, mean 0 and SD 1.
            lngHowMany = Math.Abs(Int(txtHowMany.Text))
        Else
            lngHowMany = 12
        End If
        If IsNumeric(txtMean.Text) Then
            dblMean = strToDouble(txtMean.Text)
        Else
            dblMean = 0.0#
        End If
        If IsNumeric(txtSD.Text) Then
            dblSD = Math.Abs(strToDouble(txtSD.Text))
        Else
            dblSD = 1.0#
        End If
    End Sub
End Class
