''' <summary>
''' Simulates a chi-square distribution and appends a text report of it to the shared sDocu string.
''' OK reads and clamps two inputs: how many standard normal draws make one sample, and how many
''' samples to take. Each sample is the sum of that many squared draws. The sums are binned into 61
''' columns, scaled to at most 24 rows, and drawn as an asterisk histogram with axis labels and the
''' sample mean. The OK steps must run in order, since each one reads fields set by the one before.
''' iFrequency is zeroed only on Load.
''' </summary>
Public Class dlgStudyChiSq
#Region " Variable Declarations "
    Dim iVar As Integer
    Dim iRepeat As Integer
    Dim dSSFromSND() As Double

    Dim dMin As Double
    Dim dMax As Double
    Dim dOneStep As Double
    Dim iFrequency(60) As Integer

    ' For calculations
    Dim dChiSqMean As Double
#End Region

#Region " Dialog "
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        sDocu = ""
        Me.Close()
    End Sub
    Private Sub dlgStudyChiSq_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        activateOtherForms()
    End Sub
    Private Sub dlgStudyChiSq_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' Make dialog tile in MDI
        MdiParent = frmMain

        ' Center to form
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' Initialize frequency
        For i = 0 To 60
            iFrequency(i) = 0
        Next

        ' Initialize variables
        txtNoVar.Text = 5
        txtRepeat.Text = 1000

    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        activateOtherForms()

        ' Order matters here: the sums feed the mean and the range, the range sets the bin width,
        ' and the bins feed the plot.
        Call readVar()
        Call readRepeat()
        Call findChiSqSum()
        Call findChiSqMean()

        Call findMinMax()
        Call findRelativeFrequency()
        Call adjustRelativeFrequency()

        Call writeTitle()
        Call drawDistribution()
        writeTheResults() : Me.Close() : frmDocu.richText.Focus()

    End Sub
#End Region

#Region " Class "
    ''' <summary>
    ''' Polar method: picks points in the square [-1,1) until one lands inside the unit circle. It
    ''' then scales x1 by sqrt(-2 ln w / w) to get one standard normal deviate; the partner value
    ''' from x2 is discarded.
    ''' </summary>
    Private Function GetGausse() As Double
        Dim x1 As Double, x2 As Double, w As Double
        w = 2.0
        Do While w >= 1.0
            x1 = 2.0 * Rnd() - 1.0
            x2 = 2.0 * Rnd() - 1.0
            w = x1 * x1 + x2 * x2
        Loop
        w = Math.Sqrt((-2.0 * Math.Log(w)) / w)
        Return x1 * w
    End Function
    Private Sub readVar()
        ' Clamps the draw count to 1..50, so "0" gives 1 and "80" gives 50. Non-numeric text or a
        ' failed conversion falls back to 5.
        On Error GoTo wrongInput
        If IsNumeric(txtNoVar.Text) = True Then
            Dim lValue As Long
            lValue = CType(txtNoVar.Text, Long)
            If lValue < 1 Then
                iVar = 1
            ElseIf lValue > 50 Then
                iVar = 50
            Else
                iVar = lValue
            End If
        Else
            iVar = 5
        End If
        Exit Sub
wrongInput:
        iVar = 5
    End Sub
    Private Sub readRepeat()
        ' Same pattern for the sample count: it is clamped to 2..3000 and falls back to 1000.
        On Error GoTo wrongInput
        If IsNumeric(txtRepeat.Text) = True Then
            Dim lValue As Long
            lValue = CType(txtRepeat.Text, Long)
            If lValue < 2 Then
                iRepeat = 2
            ElseIf lValue > 3000 Then
                iRepeat = 3000
            Else
                iRepeat = lValue
            End If
        Else
            iRepeat = 1000
        End If
        Exit Sub
wrongInput:
        iRepeat = 1000
    End Sub
    Private Sub findChiSqSum()
        Dim i As Integer, j As Integer
        ' ReDim gives indices 0..iRepeat, but samples are stored from index 1, so slot 0 stays
        ' unused.
        ReDim dSSFromSND(iRepeat)
        For i = 1 To iRepeat
            dSSFromSND(i) = 0
            For j = 1 To iVar
                ' A sum of iVar squared standard normals follows a chi-square distribution with
                ' iVar degrees of freedom, so dChiSqMean should come out near iVar.
                dSSFromSND(i) += GetGausse() ^ 2
            Next j
        Next i
    End Sub
    Private Sub findChiSqMean()
        Dim i As Integer
        ' For calculations
        dChiSqMean = 0
        For i = 1 To iRepeat
            dChiSqMean += dSSFromSND(i)
        Next i
        dChiSqMean = dChiSqMean / iRepeat
    End Sub
    Private Sub findMinMax()
        Dim i As Integer

        ' Seeding with a real sample means the range is always taken from actual values.
        dMin = dSSFromSND(1)
        dMax = dSSFromSND(1)
        For i = 1 To iRepeat
            If dSSFromSND(i) < dMin Then dMin = dSSFromSND(i)
            If dSSFromSND(i) > dMax Then dMax = dSSFromSND(i)
        Next i
        ' Splitting the range into 60 steps, combined with rounding in the binning, gives bins
        ' 0..60. For example, min 0.5 and max 12.5 give a step of 0.2.
        dOneStep = (dMax - dMin) / 60
    End Sub
    Private Sub findRelativeFrequency()
        Dim i As Integer
        Dim j As Integer
        ' Prepare frequency table
        For i = 1 To iRepeat
            ' Rounds to the nearest bin. dMin maps to bin 0 and dMax to bin 60. With min 0.5 and
            ' step 0.2, a value of 3.0 gives 12.5 + 0.5 = 13, so it lands in bin 13.
            j = Int((dSSFromSND(i) - dMin) / dOneStep + 0.5)
            iFrequency(j) += 1
        Next i
    End Sub
    Private Sub adjustRelativeFrequency()
        Dim i As Integer
        Dim iMaxRow As Integer
        Dim iMaxColumn As Integer

        iMaxRow = 24 ' 25 lines on the screen
        iMaxColumn = iFrequency(0)
        For i = 0 To 60
            If iFrequency(i) > iMaxColumn Then iMaxColumn = iFrequency(i)
        Next i

        ' Rescaling happens only when the tallest column exceeds 24 rows; smaller histograms keep
        ' their raw counts. With a peak of 120, a count of 60 becomes 60/120*24 = 12, rounded when
        ' stored as an Integer.
        If iMaxColumn > iMaxRow Then
            For i = 0 To 60
                iFrequency(i) = iFrequency(i) / iMaxColumn * iMaxRow
            Next i
        End If
    End Sub
    Private Sub writeTitle()
        Dim sData As String = ""
        ' Write response in the Rich Textbox
        sData &= "SIMULATION TO MAKE A CHI-SQUARE DISTRIBUTION" & vbCrLf
        sData &= vbCrLf
        sData &= "  Procedures" & vbCrLf
        sData &= "   1. Choose " & iVar & " random number(s) from the standard normal distribution." & vbCrLf
        sData &= "   2. Square each of them and make the sum." & vbCrLf
        sData &= "   3. Repeat the above procedures " & iRepeat & " times." & vbCrLf
        sData &= "   4. Plot their relative frequency." & vbCrLf
        sData &= vbCrLf
        sDocu &= sData
    End Sub
    Private Sub drawDistribution()
        Dim i As Integer
        Dim j As Integer

        Dim sData As String = ""
        Dim dValue2 As Double
        Dim dValue4 As Double
        Dim dmid As Double

        dmid = (dMin + dMax) / 2
        dValue2 = (dMin + dmid) / 2
        dValue4 = (dmid + dMax) / 2

        ' Builds rows from top to bottom. Column j gets an asterisk on row i when its height is at
        ' least i, so the bars rise from the baseline.
        For i = 24 To 1 Step -1
            sData &= "   |    "
            For j = 0 To 60
                If iFrequency(j) < i Then
                    sData &= " "
                Else
                    sData &= "*"
                End If
            Next j
            sData &= vbCrLf
        Next i

        ' The + marks line up with the five labels below: min, the two quarter points, the
        ' midpoint and max.
        sData &= "    ----+--------------+--------------+--------------+--------------+----" & vbCrLf
        sData &= "   " & writeDoubleRight(8, 2, dMin)
        sData &= "   " & writeDoubleRight(12, 2, dValue2)
        sData &= "   " & writeDoubleRight(12, 2, dmid)
        sData &= "   " & writeDoubleRight(12, 2, dValue4)
        sData &= "   " & writeDoubleRight(12, 2, dMax) & vbCrLf
        sData &= vbCrLf

        sData &= "   Mean = " & writeDD(dChiSqMean) & vbCrLf
        sData &= vbCrLf

        ' Appended after the title that writeTitle added earlier in OK.
        sData &= vbCrLf : sDocu &= sData
    End Sub
#End Region

End Class
