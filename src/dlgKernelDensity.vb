' Estimates a kernel density for the first data column and appends it to the shared document text
' sDocu, optionally drawing it as well. On OK, readValues collects the range, bandwidth, kernels
' and graph size, and setReady sizes the arrays. Then each chosen kernel routine bins the data,
' sums kernel values at 61 points and hands them to showDensityFunction for a character chart. In
' graphic mode, the graph routines repeat the sums at one point per pixel and stack one panel per
' kernel on a single bitmap. The jKernel counter picks each panel's position.
Imports System

Public Class dlgKernelDensity
    ''' <summary>
    ''' The range over which density is evaluated and the bandwidth in use; in automatic mode every
    ''' kernel routine overwrites dBandwidth with its own value before summing.
    ''' </summary>
    Dim dGraphStart, dGraphEnd, dBandwidth As Double
    Dim bAutoBand, bGaussian As Boolean
    Dim bEpanechnikov, bBiweight, bTriweight, bUniform As Boolean
    ''' <summary>
    ''' Automatic bandwidth for each kernel, computed in readValues as a kernel-specific factor
    ''' times dSampleSD(1) times iLess^-0.2.
    ''' </summary>
    Dim dGaussian, dEpanechnikov, dBiweight, dTriweight, dUniform As Double
    ''' <summary>
    ''' Text-chart buffers: iCount and dDensity hold one entry per column 0..iSize, and cDensity is
    ''' the character grid indexed (row, column).
    ''' </summary>
    Dim iCount() As Integer
    Dim dDensity() As Double
    Dim cDensity(,) As String
    Dim iSize, iHigh As Integer
    Dim bGraphicMode As Boolean
    Dim iGraphSize As Integer
    ''' <summary>
    ''' Number of kernels checked; graphReady uses it to make the bitmap tall enough for one panel
    ''' per kernel.
    ''' </summary>
    Dim iHowManyFunction As Integer
    ''' <summary>
    ''' Pixel-resolution counterparts of iCount and dDensity, with indices 0..iGraphSize.
    ''' </summary>
    Dim gCount() As Integer
    Dim gDensity() As Double
    ''' <summary>
    ''' Panel number of the graph being drawn; reset in readValues and raised before each panel, so
    ''' the first panel is 1.
    ''' </summary>
    Dim jKernel As Integer
    Dim kBlack As New Pen(Color.Black, 1)
    Dim kBlue As New Pen(Color.Blue, 1)
    Dim kLightBlue As New Pen(Color.LightBlue, 1)
    Dim kRed As New Pen(Color.Red, 1)
    Dim dFont As New Font("Courier New", 10)
    Dim dColor As New SolidBrush(Color.Black)
    Dim dBlack As New SolidBrush(Color.Black)
    ''' <summary>
    ''' Shared by the graph labels; graphDensityFunction switches its flags to vertical and back.
    ''' </summary>
    Dim dFormat As New StringFormat
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgKernelDensity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain
        With Me
            ' Centres the dialog over the main form.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' The default range is mean ± 3 sample SDs, rounded to four decimals.
        txtDstart.Text = wDD(CInt(10000 * (dMean(1) - 3 * dSampleSD(1))) / 10000)
        txtDend.Text = wDD(CInt(10000 * (dMean(1) + 3 * dSampleSD(1))) / 10000)

        Me.CheckBoxGraphic.Checked = False
        bGraphicMode = False
        Me.TextBoxGraphSize.Text = 480
        Me.TextBoxGraphSize.Enabled = False

        ' Gaussian is forced on and cannot be unchecked, matching OK_Button_Click, which calls
        ' GaussianKernel and graphGaussian unconditionally.
        Me.chkGaussian.Checked = True
        Me.chkGaussian.Enabled = False
        Me.chkEpanechnikov.Checked = False
        Me.chkBiweight.Checked = False
        Me.chkTriweight.Checked = False
        Me.chkUniform.Checked = False

        ' radioAuto_CheckedChanged keeps bAutoBand and the bandwidth box in step with this button.
        Me.radioAuto.Checked = True

        Me.txtBandwidth.Enabled = False


    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' readValues must run first, because setReady sizes the pixel arrays from iGraphSize and
        ' the kernel routines need the flags and bandwidths it sets. showTitle comes before the
        ' kernel sections so the list of kernels heads the output.
        readValues()
        setReady()
        showTitle()
        GaussianKernel()

        If bEpanechnikov = True Then EpanechnikovKernel()
        If bBiweight = True Then BiweightKernel()
        If bTriweight = True Then TriweightKernel()
        If bUniform = True Then UniformKernel()

        ' graphReady must precede the graph routines, since it creates the bitmap g draws into,
        ' sized from iHowManyFunction.
        If bGraphicMode = True Then
            frmGraph.Show()
            graphReady()
            graphGaussian()
            If bEpanechnikov = True Then graphEpanechnikov()
            If bBiweight = True Then graphBiweight()
            If bTriweight = True Then graphTriweight()
            If bUniform = True Then graphuniform()
        End If ' bGraphic
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readValues()
        Dim str As String
        str = txtDstart.Text
        Try
            dGraphStart = Val(numCP(str))
        Catch ex As Exception
            dGraphStart = dMean(1) - 3 * dSampleSD(1)
        End Try
        ' The range is widened to cover the minimum and maximum, so every observation's bin index
        ' falls inside 0..iSize and 0..iGraphSize.
        If dGraphStart > dMin(1) Then dGraphStart = dMin(1)

        str = txtDend.Text
        Try
            dGraphEnd = Val(numCP(str))
        Catch ex As Exception
            dGraphEnd = dMean(1) + 3 * dSampleSD(1)
        End Try
        If dGraphEnd < dMax(1) Then dGraphEnd = dMax(1)

        If dGraphStart > dGraphEnd Then
            dGraphStart = dMin(1) - (dQuartile(1, 3) - dQuartile(1, 1)) / 2
            dGraphStart = dMax(1) + (dQuartile(1, 3) - dQuartile(1, 1)) / 2
        End If

        Try
            ' If the size text is not numeric, the conversion throws and 480 is used. Any value is
            ' then clamped to 200..600 pixels.
            iGraphSize = Int(Me.TextBoxGraphSize.Text)
        Catch ex As Exception
            iGraphSize = 480
        End Try
        If iGraphSize < 200 Then iGraphSize = 200
        If iGraphSize > 600 Then iGraphSize = 600

        ' Val returns 0 for empty text, which is what the box holds in automatic mode, and for text
        ' that is not a number. A bandwidth that is not positive takes the rule of thumb; in
        ' automatic mode each kernel routine then replaces it.
        dBandwidth = Val(txtBandwidth.Text)
        ' Rule of thumb 1.06·SD·n^-0.2; for example, SD 2 and iLess 32 give 1.06·2·0.5 = 1.06.
        If dBandwidth <= 0 Then dBandwidth = 1.06 * dSampleSD(1) * iLess ^ (-0.2)

        If Me.CheckBoxGraphic.Checked = True Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If

        ' Counts the checked kernels and stores each one's automatic bandwidth; the same SD·n^-0.2
        ' term is scaled by 1.06, 2.34, 2.78, 3.15 or 1.
        iHowManyFunction = 0

        If chkGaussian.Checked = True Then
            iHowManyFunction = iHowManyFunction + 1
            bGaussian = True
            dGaussian = 1.06 * dSampleSD(1) * iLess ^ (-0.2)
        Else
            bGaussian = False
        End If

        If chkEpanechnikov.Checked = True Then
            iHowManyFunction = iHowManyFunction + 1
            bEpanechnikov = True
            dEpanechnikov = 2.34 * dSampleSD(1) * iLess ^ (-0.2)
        Else
            bEpanechnikov = False
        End If

        If chkBiweight.Checked = True Then
            iHowManyFunction = iHowManyFunction + 1
            bBiweight = True
            dBiweight = 2.78 * dSampleSD(1) * iLess ^ (-0.2)
        Else
            bBiweight = False
        End If

        If chkTriweight.Checked = True Then
            iHowManyFunction = iHowManyFunction + 1
            bTriweight = True
            dTriweight = 3.15 * dSampleSD(1) * iLess ^ (-0.2)
        Else
            bTriweight = False
        End If

        If chkUniform.Checked = True Then
            iHowManyFunction = iHowManyFunction + 1
            bUniform = True
            dUniform = 1 * dSampleSD(1) * iLess ^ (-0.2)
        Else
            bUniform = False
        End If

        jKernel = 0

    End Sub

    ''' <summary>
    ''' The text chart has 61 columns (0..60) and 25 rows (0..24). ReDim takes upper bounds, so
    ''' gCount and gDensity get iGraphSize+1 entries, one per pixel column.
    ''' </summary>
    Private Sub setReady()
        iSize = 60
        iHigh = 24
        ReDim iCount(iSize), dDensity(iSize), cDensity(iHigh, iSize)
        Try
            ReDim gCount(iGraphSize)
            ReDim gDensity(iGraphSize)
        Catch ex As Exception
            ReDim gCount(480)
            ReDim gDensity(480)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the counts and sums and blanks the grid. Each kernel routine calls it first, because
    ''' all kernels reuse the same arrays.
    ''' </summary>
    Private Sub setZero()
        Dim i, j As Integer
        For j = 0 To iSize
            iCount(j) = 0
            dDensity(j) = 0.0
        Next j
        For i = 0 To iHigh
            For j = 0 To iSize
                cDensity(i, j) = " "
            Next
        Next
    End Sub

    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        If Me.CheckBoxGraphic.Checked = True Then
            bGraphicMode = True
            TextBoxGraphSize.Enabled = True
        Else
            bGraphicMode = False
            TextBoxGraphSize.Enabled = False
        End If
    End Sub


    Private Sub radioAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioAuto.CheckedChanged
        If radioAuto.Checked = True Then
            bAutoBand = True
            txtBandwidth.Text = ""
            txtBandwidth.Enabled = False
        Else
            bAutoBand = False
            txtBandwidth.Enabled = True
            ' Switching to manual fills the box with the Gaussian rule-of-thumb bandwidth rounded
            ' to four decimals, as a starting value.
            txtBandwidth.Text = CInt(10600 * dSampleSD(1) * iLess ^ (-0.2)) / 10000
        End If
    End Sub


    ''' <summary>
    ''' Appends the heading and one line per selected kernel to sDocu.
    ''' </summary>
    Private Sub showTitle()
        Dim mDocu As String
        mDocu = ""
        mDocu = mDocu & "KERNEL DENSITY ESTIMATION" & vbCrLf & vbCrLf

        If bGaussian = True Then mDocu = mDocu & "    Gaussian Kernel" & vbCrLf
        If bEpanechnikov = True Then mDocu = mDocu & "    Epanechnikov Kernel" & vbCrLf
        If bBiweight = True Then mDocu = mDocu & "    Biweight Kernel" & vbCrLf
        If bTriweight = True Then mDocu = mDocu & "    Triweight Kernel" & vbCrLf
        If bUniform = True Then mDocu = mDocu & "    Uniform Kernel" & vbCrLf
        mDocu = mDocu & vbCrLf
        mDocu = mDocu & vbCrLf
        sDocu = sDocu + mDocu
    End Sub

    ''' <summary>
    ''' Turns the raw kernel sums in dDensity into a 25-row text chart. Row 0 is the baseline and
    ''' also shows counts, and the labelled axes run from 0 to 1.2 times the peak.
    ''' </summary>
    Private Sub showDensityFunction()
        Dim mDocu, cString(7) As String
        Dim i, j, k, l As Integer
        Dim dMax, dLimit As Double
        Dim dIndicate(4) As Double
        Dim lCross As Boolean
        mDocu = ""
        cString(6) = "D"
        cString(5) = "e"
        cString(4) = "n"
        cString(3) = "s"
        cString(2) = "i"
        cString(1) = "t"
        cString(0) = "y"

        For i = 0 To iSize
            ' Divides by n·h to get a density; for example, a sum of 10 with iLess 50 and
            ' bandwidth 0.5 gives 10/50/0.5 = 0.4.
            dDensity(i) = dDensity(i) / iLess / dBandwidth
        Next i

        dMax = findMax(dDensity)
        For i = 0 To iSize
            ' The curve is mapped onto rows 0..20, so the peak sits four rows below the top; a
            ' value of half the peak lands on row 10.
            j = (iHigh - 4) * dDensity(i) / dMax
            Try
                cDensity(j, i) = "-"
            Catch ex As Exception
            End Try
        Next i

        mDocu = mDocu & "             "
        For i = 0 To iSize
            If i Mod 15 = 0 Then
                mDocu = mDocu & "+"
            Else
                mDocu = mDocu & "-"
            End If
        Next i
        mDocu = mDocu & vbCrLf

        ' Labels sit on rows 0, 6, 12, 18 and 24 and stand for 0, 0.3, 0.6, 0.9 and 1.2 times the
        ' peak, which fits row 20 being the peak.
        dLimit = dMax * 1.2
        dIndicate(0) = 0.0
        dIndicate(4) = dMax * 1.2
        dIndicate(2) = dIndicate(4) / 2
        dIndicate(1) = dIndicate(2) / 2
        dIndicate(3) = (dIndicate(2) + dIndicate(4)) / 2

        lCross = False
        ' Rows are printed from the top down. Rows 6..0 carry the letters of "Density" down the
        ' left margin.
        For j = iHigh To 0 Step -1
            If j < 7 Then
                mDocu = mDocu & "    " & cString(j) & " "
            Else
                mDocu = mDocu & "      "
            End If
            If j Mod 6 = 0 Then
                l = j / 6
                mDocu = mDocu & writeDoubleRight(5, 3, dIndicate(l)) & " +"
            Else
                mDocu = mDocu & "      |"
            End If

            For i = 0 To iSize
                ' On the baseline row an observation count replaces the curve mark: a digit for 1
                ' to 9, "*" for 10 or more, and the curve character when the count is zero.
                If j > 0 Then
                    mDocu = mDocu & cDensity(j, i)
                Else
                    If iCount(i) > 9 Then
                        mDocu = mDocu & "*"
                        lCross = True
                    Else
                        If iCount(i) > 0 Then
                            mDocu = mDocu & iCount(i) Mod 10
                        Else
                            mDocu = mDocu & cDensity(j, i)
                        End If
                    End If
                End If
            Next i
            If j Mod 6 = 0 Then
                mDocu = mDocu & "+"
            Else
                mDocu = mDocu & "|"
            End If
            mDocu = mDocu & vbCrLf
        Next j

        mDocu = mDocu & "             "
        For i = 0 To iSize
            If i Mod 15 = 0 Then
                mDocu = mDocu & "+"
            Else
                mDocu = mDocu & "-"
            End If
        Next i
        mDocu = mDocu & vbCrLf

        ' Five x labels (start, quarter points, end) line up with the "+" marks every 15 columns.
        Dim dDIndicate(4) As Double
        dDIndicate(0) = dGraphStart
        dDIndicate(4) = dGraphEnd
        dDIndicate(2) = (dDIndicate(0) + dDIndicate(4)) / 2
        dDIndicate(1) = (dDIndicate(0) + dDIndicate(2)) / 2
        dDIndicate(3) = (dDIndicate(2) + dDIndicate(4)) / 2

        mDocu = mDocu & "             "
        For i = 0 To 4
            mDocu = mDocu & writeDAL(15, dDIndicate(i))
        Next i
        mDocu = mDocu & vbCrLf
        mDocu = mDocu & "             Values" & vbCrLf
        mDocu = mDocu & vbCrLf
        mDocu = mDocu & "        1. Bandwidth = " & writeDD(dBandwidth) & vbCrLf
        mDocu = mDocu & "        2. Each digit inside the box represents the frequency." & vbCrLf
        ' The note about "*" is added only when some column actually held 10 or more observations.
        If lCross = True Then mDocu = mDocu & "        3. * represents frequency greater than or equal to 10." & vbCrLf

        mDocu = mDocu & vbCrLf
        mDocu = mDocu & vbCrLf

        sDocu = sDocu + mDocu
    End Sub

    ''' <summary>
    ''' Gaussian kernel. The bandwidth is chosen first, then the data are binned into columns and
    ''' the kernel is summed at each column point z. The normalisation and chart are done in
    ''' showDensityFunction.
    ''' </summary>
    Private Sub GaussianKernel()
        Dim mDocu As String
        Dim c, z, dFunc As Double
        Dim i, j, k As Integer
        mDocu = ""
        ' Column width; for example, range 0..6 with iSize 60 gives c = 0.1.
        c = (dGraphEnd - dGraphStart) / iSize

        setZero()

        If bAutoBand = True Then
            dBandwidth = dGaussian
        Else
        End If

        mDocu = mDocu + "GAUSSIAN KERNEL" & vbCrLf & vbCrLf

        ' The conversion to Integer rounds to nearest, so with start 0 and c = 0.1 a value of 2.34
        ' goes to column 23.
        For j = 1 To iLess
            i = (dData(1, j) - dGraphStart) / c
            iCount(i) = iCount(i) + 1
        Next j
        For i = 0 To iSize
            z = dGraphStart + i * c
            For j = 1 To iLess
                dFunc = (z - dData(1, j)) / dBandwidth
                ' The standard normal density of u; an observation exactly at z adds about 0.3989.
                dDensity(i) = dDensity(i) + 1 / Math.Sqrt(2 * Math.PI) * Math.E ^ (-1 / 2 * dFunc ^ 2)
            Next j
        Next i
        sDocu = sDocu + mDocu
        showDensityFunction()
    End Sub

    ''' <summary>
    ''' Same structure as GaussianKernel, with the Epanechnikov weight 3/4·(1−u²).
    ''' </summary>
    Private Sub EpanechnikovKernel()
        Dim mDocu As String
        Dim c, z, dFunc As Double
        Dim i, j, k As Integer
        mDocu = ""
        c = (dGraphEnd - dGraphStart) / iSize

        setZero()

        If bAutoBand = True Then
            dBandwidth = dEpanechnikov
        Else
        End If

        mDocu = mDocu + "EPANECHNIKOV KERNEL" & vbCrLf & vbCrLf

        For j = 1 To iLess
            i = (dData(1, j) - dGraphStart) / c
            iCount(i) = iCount(i) + 1
        Next j
        For i = 0 To iSize
            z = dGraphStart + i * c

            For j = 1 To iLess
                dFunc = (z - dData(1, j)) / dBandwidth
                ' This kernel is zero for |u| ≥ 1, so only observations within one bandwidth of z
                ' contribute.
                If Math.Abs(dFunc) < 1 Then
                    dDensity(i) = dDensity(i) + 3 / 4 * (1 - dFunc ^ 2)
                Else
                End If
            Next j
        Next i
        sDocu = sDocu + mDocu
        showDensityFunction()
    End Sub

    ''' <summary>
    ''' Same structure with the biweight 15/16·(1−u²)², also zero outside |u| &lt; 1.
    ''' </summary>
    Private Sub BiweightKernel()
        Dim mDocu As String
        Dim c, z, dFunc As Double
        Dim i, j, k As Integer
        mDocu = ""
        c = (dGraphEnd - dGraphStart) / iSize

        setZero()

        If bAutoBand = True Then
            dBandwidth = dBiweight
        Else
        End If

        mDocu = mDocu + "BIWEIGHT KERNEL" & vbCrLf & vbCrLf

        For j = 1 To iLess
            i = (dData(1, j) - dGraphStart) / c
            iCount(i) = iCount(i) + 1
        Next j
        For i = 0 To iSize
            z = dGraphStart + i * c
            For j = 1 To iLess
                dFunc = (z - dData(1, j)) / dBandwidth
                If Math.Abs(dFunc) < 1 Then
                    dDensity(i) = dDensity(i) + 15 / 16 * (1 - dFunc ^ 2) ^ 2
                Else
                End If
            Next j
        Next i
        sDocu = sDocu + mDocu
        showDensityFunction()
    End Sub

    ''' <summary>
    ''' Same structure with the triweight 35/32·(1−u²)³, also zero outside |u| &lt; 1.
    ''' </summary>
    Private Sub TriweightKernel()
        Dim mDocu As String
        Dim c, z, dFunc As Double
        Dim i, j, k As Integer
        mDocu = ""
        c = (dGraphEnd - dGraphStart) / iSize
        setZero()

        If bAutoBand = True Then
            dBandwidth = dTriweight
        Else
        End If

        mDocu = mDocu + "TRIWEIGHT KERNEL" & vbCrLf & vbCrLf

        For j = 1 To iLess
            i = (dData(1, j) - dGraphStart) / c
            iCount(i) = iCount(i) + 1
        Next j
        For i = 0 To iSize
            z = dGraphStart + i * c
            For j = 1 To iLess
                dFunc = (z - dData(1, j)) / dBandwidth
                If Math.Abs(dFunc) < 1 Then
                    dDensity(i) = dDensity(i) + 35 / 32 * (1 - dFunc ^ 2) ^ 3
                Else
                End If
            Next j
        Next i

        sDocu = sDocu + mDocu
        showDensityFunction()
    End Sub

    ''' <summary>
    ''' Same structure with a flat weight of 1/2 for every observation within one bandwidth of z.
    ''' </summary>
    Private Sub UniformKernel()
        Dim mDocu As String
        Dim c, z, dFunc As Double
        Dim i, j, k As Integer
        mDocu = ""
        c = (dGraphEnd - dGraphStart) / iSize

        setZero()

        If bAutoBand = True Then
            dBandwidth = dUniform
        Else
        End If

        mDocu = mDocu + "UNIFORM KERNEL" & vbCrLf & vbCrLf

        For j = 1 To iLess
            i = (dData(1, j) - dGraphStart) / c
            iCount(i) = iCount(i) + 1
        Next j
        For i = 0 To iSize
            z = dGraphStart + i * c
            For j = 1 To iLess
                dFunc = (z - dData(1, j)) / dBandwidth
                If Math.Abs(dFunc) < 1 Then
                    dDensity(i) = dDensity(i) + 1 / 2
                Else
                End If
            Next j
        Next i
        sDocu = sDocu + mDocu
        showDensityFunction()
    End Sub

    Private Sub graphReady()
        frmGraph.PictureBox1.Width = 800
        ' Each panel takes iGraphSize+160 pixels of height, plus a 50-pixel margin; two kernels at
        ' 480 give 640·2+50 = 1330.
        frmGraph.PictureBox1.Height = (iGraphSize + 160) * iHowManyFunction + 50
        ' The previous bitmap and Graphics are disposed before new ones replace them.
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height)
        g = Graphics.FromImage(b)
        frmGraph.PictureBox1.Image = b
        g.Clear(Color.White)
    End Sub

    Private Sub graphEmptyArray()
        Dim j As Integer
        For j = 0 To iGraphSize
            gCount(j) = 0
            gDensity(j) = 0.0
        Next j
    End Sub

    ''' <summary>
    ''' Draws one panel: a rug of observation ticks, the normalised curve in red, a frame, titles,
    ''' and five ticks per axis.
    ''' </summary>
    Private Sub graphDensityFunction(ByVal jKernel As Integer, ByVal cTitle As String, ByVal jCount() As Integer, ByVal dFunc() As Double)
        Dim dGraphMax, dLimit As Double
        Dim dGIndicate(4), dDIndicate(4) As Double
        Dim i, j, xVert, yVert, xVertNext, yVertNext As Integer
        Dim x1, y1, x2, y2 As Integer
        Dim xLeft, yTop, xRight, yBottom As Integer
        Dim z As Integer() 'point to be plotted.
        Dim cString, dStr As String
        x1 = 80 : x2 = x1 + iGraphSize
        ' Panels stack vertically; with size 480, panel 2 starts at y = 80+640 = 720.
        y1 = 80 + (jKernel - 1) * (iGraphSize + 160) : y2 = y1 + iGraphSize


        ' Each pixel column holding at least one observation gets a 20-pixel blue tick below the
        ' baseline.
        For j = 0 To iGraphSize
            If jCount(j) > 0 Then
                xVert = x1 + j
                g.DrawLine(Me.kBlue, xVert, y2, xVert, y2 + 20)
            End If
        Next j
        For i = 0 To iGraphSize
            ' dFunc refers to the same array as gDensity, so this normalisation by n·h also
            ' changes gDensity, which findMax reads next.
            dFunc(i) = dFunc(i) / iLess / dBandwidth
        Next i

        dGraphMax = findMax(gDensity)
        ReDim z(iGraphSize)
        For i = 0 To iGraphSize
            ' Scales so the peak is 85% of the plot height; at size 480 the peak is 408 pixels
            ' above the baseline.
            z(i) = dFunc(i) * 85 / 100 * iGraphSize / dGraphMax
        Next

        ' Joins each pixel's value to the next, giving iGraphSize segments.
        For i = 0 To iGraphSize - 1
            xVert = x1 + i
            yVert = y2 - z(i)
            xVertNext = x1 + i + 1
            yVertNext = y2 - z(i + 1)
            g.DrawLine(Me.kRed, xVert, yVert, xVertNext, yVertNext)
        Next i

        ' The frame is 20 pixels outside the plot area on every side.
        xLeft = x1 - 20 : yTop = y1 - 20
        xRight = x2 + 20 : yBottom = y2 + 20
        g.DrawLine(Me.kBlack, xLeft, yTop, xLeft, yBottom)
        g.DrawLine(Me.kBlack, xLeft, yBottom, xRight, yBottom)
        g.DrawLine(Me.kBlack, xRight, yBottom, xRight, yTop)
        g.DrawLine(Me.kBlack, xRight, yTop, xLeft, yTop)

        cString = "Values" : dStr = "Density"

        g.DrawString(cTitle, Me.dFont, Me.dBlack, xLeft - 20, yTop - 36, dFormat)
        ' Only "Density" is drawn vertically; the flags are then reset for the later labels.
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(dStr, Me.dFont, Me.dBlack, xLeft - 60, yBottom - 120, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl
        g.DrawString(cString, Me.dFont, Me.dBlack, xLeft + 10, yBottom + 36, dFormat)

        dLimit = dGraphMax * 1.2
        dGIndicate(0) = 0.0
        dGIndicate(4) = dGraphMax * 1.2
        dGIndicate(2) = dGIndicate(4) / 2
        dGIndicate(1) = dGIndicate(2) / 2
        dGIndicate(3) = (dGIndicate(2) + dGIndicate(4)) / 2

        dDIndicate(0) = dGraphStart
        dDIndicate(4) = dGraphEnd
        dDIndicate(2) = (dDIndicate(0) + dDIndicate(4)) / 2
        dDIndicate(1) = (dDIndicate(0) + dDIndicate(2)) / 2
        dDIndicate(3) = (dDIndicate(2) + dDIndicate(4)) / 2

        ' The x ticks run from the start to the end of the range. The y ticks run from the top,
        ' labelled 1.2 times the peak, down to 0.
        For i = 0 To 4
            xVert = x1 + i * iGraphSize / 4
            g.DrawLine(kBlack, xVert, yBottom, xVert, yBottom + 5)
            g.DrawString(writeDAL(iGraphSize / 4, dDIndicate(i)), dFont, dBlack, xVert - 5, yBottom + 15)
            yVert = y1 + i * iGraphSize / 4
            g.DrawLine(kBlack, xLeft, yVert, xLeft - 5, yVert)
            g.DrawString(writeDoubleRight(5, 3, dGIndicate(4 - i)), dFont, dBlack, xLeft - 48, yVert - 8)
        Next i
    End Sub

    ''' <summary>
    ''' Pixel-resolution Gaussian estimate: one evaluation point per pixel column, then the next
    ''' panel number is drawn.
    ''' </summary>
    Private Sub graphGaussian()
        Dim c As Double
        Dim j, jz, zj As Integer
        Dim z, dFunc As Double
        ' Step per pixel; for example, range 0..4.8 at size 480 gives c = 0.01.
        c = (dGraphEnd - dGraphStart) / iGraphSize

        graphEmptyArray()

        If bAutoBand = True Then
            dBandwidth = dGaussian
        Else
        End If
        For jz = 1 To iLess
            zj = (dData(1, jz) - dGraphStart) / c
            gCount(zj) = gCount(zj) + 1
        Next jz

        For j = 0 To iGraphSize
            z = dGraphStart + j * c
            For jz = 1 To iLess
                dFunc = (z - dData(1, jz)) / dBandwidth
                gDensity(j) = gDensity(j) + 1 / Math.Sqrt(2 * Math.PI) * Math.E ^ (-1 / 2 * dFunc ^ 2)
            Next jz
        Next j

        ' The counter is raised before drawing so that this panel's position follows the ones
        ' already drawn.
        jKernel = jKernel + 1
        graphDensityFunction(jKernel, "GAUSSIAN KERNEL", gCount, gDensity)
    End Sub

    ''' <summary>
    ''' Same as graphGaussian, using the Epanechnikov weight and bandwidth.
    ''' </summary>
    Private Sub graphEpanechnikov()
        Dim c, z, dFunc As Double
        Dim i, j, k, xVert As Integer
        c = (dGraphEnd - dGraphStart) / iGraphSize

        graphEmptyArray()

        If bAutoBand = True Then
            dBandwidth = dEpanechnikov
        Else
        End If

        For j = 1 To iLess
            i = (dData(1, j) - dGraphStart) / c
            gCount(i) = gCount(i) + 1
        Next j
        For i = 0 To iGraphSize
            z = dGraphStart + i * c

            For j = 1 To iLess
                dFunc = (z - dData(1, j)) / dBandwidth
                If Math.Abs(dFunc) < 1 Then
                    gDensity(i) = gDensity(i) + 3 / 4 * (1 - dFunc ^ 2)
                Else
                End If
            Next j
        Next i

        jKernel = jKernel + 1
        graphDensityFunction(jKernel, "EPANECHNIKOV KERNEL", gCount, gDensity)
    End Sub

    ''' <summary>
    ''' Same as graphGaussian, using the biweight and its bandwidth.
    ''' </summary>
    Private Sub graphBiweight()
        Dim c, z, dFunc As Double
        Dim i, j, k, xVert As Integer
        c = (dGraphEnd - dGraphStart) / iGraphSize

        graphEmptyArray()

        If bAutoBand = True Then
            dBandwidth = dBiweight
        Else
        End If

        For j = 1 To iLess
            i = (dData(1, j) - dGraphStart) / c
            gCount(i) = gCount(i) + 1
        Next j
        For i = 0 To iGraphSize
            z = dGraphStart + i * c
            For j = 1 To iLess
                dFunc = (z - dData(1, j)) / dBandwidth
                If Math.Abs(dFunc) < 1 Then
                    gDensity(i) = gDensity(i) + 15 / 16 * (1 - dFunc ^ 2) ^ 2
                Else
                End If
            Next j
        Next i

        jKernel = jKernel + 1
        graphDensityFunction(jKernel, "BIWEIGHT KERNEL", gCount, gDensity)
    End Sub

    ''' <summary>
    ''' Same as graphGaussian, using the triweight and its bandwidth.
    ''' </summary>
    Private Sub graphTriweight()
        Dim c, z, dFunc As Double
        Dim i, j, k, xVert As Integer
        c = (dGraphEnd - dGraphStart) / iGraphSize

        graphEmptyArray()

        If bAutoBand = True Then
            dBandwidth = dTriweight
        Else
        End If

        For j = 1 To iLess
            i = (dData(1, j) - dGraphStart) / c
            gCount(i) = gCount(i) + 1
        Next j
        For i = 0 To iGraphSize
            z = dGraphStart + i * c
            For j = 1 To iLess
                dFunc = (z - dData(1, j)) / dBandwidth
                If Math.Abs(dFunc) < 1 Then
                    gDensity(i) = gDensity(i) + 35 / 32 * (1 - dFunc ^ 2) ^ 3
                Else
                End If
            Next j
        Next i

        jKernel = jKernel + 1
        graphDensityFunction(jKernel, "TRIWEIGHT KERNEL", gCount, gDensity)
    End Sub

    ''' <summary>
    ''' Same as graphGaussian, using the uniform weight and its bandwidth.
    ''' </summary>
    Private Sub graphuniform()
        Dim c, z, dFunc As Double
        Dim i, j, k, xVert As Integer
        c = (dGraphEnd - dGraphStart) / iGraphSize

        graphEmptyArray()

        If bAutoBand = True Then
            dBandwidth = dUniform
        Else
        End If

        For j = 1 To iLess
            i = (dData(1, j) - dGraphStart) / c
            gCount(i) = gCount(i) + 1
        Next j
        For i = 0 To iGraphSize
            z = dGraphStart + i * c
            For j = 1 To iLess
                dFunc = (z - dData(1, j)) / dBandwidth
                If Math.Abs(dFunc) < 1 Then
                    gDensity(i) = gDensity(i) + 1 / 2
                Else
                End If
            Next j
        Next i

        jKernel = jKernel + 1
        graphDensityFunction(jKernel, "UNIFORM KERNEL", gCount, gDensity)
    End Sub
End Class
