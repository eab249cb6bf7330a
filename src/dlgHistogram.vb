''' <summary>
''' A dialog that bins sample 1 of the shared data into equal-width classes, appends a text
''' histogram to sDocu and, if graphic mode is checked, also draws a bar chart into a bitmap shown
''' on frmGraph. OK_Button_Click runs the steps in a fixed order: readInterval, then readStart,
''' makeStringArray, countFrequency, adjustFrequency and makeHistogram. Each step fills class fields
''' (dStep, dStart, iKesu, iFreq, iFreqOri, iMax, iRepeat) that the later steps and the drawing code
''' read. Because of that, readInterval must run before readStart, which needs dHalfStep, and the
''' graph can only be drawn after the loop has run.
''' </summary>
Public Class dlgHistogram
    Dim dStart As Double
    Dim dStep As Double
    Dim dHalfStep As Double
    ''' <summary>
    ''' Star counts per class after adjustFrequency has divided them by iRepeat; iFreqOri keeps the
    ''' raw counts.
    ''' </summary>
    Dim iFreq() As Integer
    Dim iFreqOri() As Integer
    Dim iMax As Integer
    ''' <summary>
    ''' Number of printed classes; both arrays span 0..iKesu, so slot iKesu is one spare entry that
    ''' is never filled by countFrequency.
    ''' </summary>
    Dim iKesu As Integer
    ''' <summary>
    ''' Frequency units represented by one star, chosen so the longest bar fits in 60 characters.
    ''' </summary>
    Dim iRepeat As Integer
    Dim bGraphicMode As Boolean
    Dim iHeight As Integer
    Dim iWidth As Integer
    Dim kBlack As New Pen(Color.Black, 1)
    Dim kBlue As New Pen(Color.Blue, 1)
    Dim kGray As New Pen(Color.Gray, 1)
    Dim kRed As New Pen(Color.Red, 1)
    Dim kPink As New Pen(Color.Pink, 1)
    Dim kGreen As New Pen(Color.Green, 1)
    Dim dFont As New Font("Courier New", 10)
    Dim dBlack As New SolidBrush(Color.Black)
    Dim dBlue As New SolidBrush(Color.Blue)
    Dim dRed As New SolidBrush(Color.Red)
    Dim dPink As New SolidBrush(Color.Pink)
    Dim dGreen As New SolidBrush(Color.Green)
    ''' <summary>
    ''' Shared by every DrawString in graphHistogram; its flags are switched to vertical text and
    ''' back around each vertical label.
    ''' </summary>
    Dim dFormat As New StringFormat


    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        ' Cancel discards the whole shared document text, not just this dialog's output.
        sDocu = ""
        activateOtherForms()
        Me.Close()
    End Sub


    ''' <summary>
    ''' Close from either button also disposes the form, so activateOtherForms runs here a second
    ''' time in those cases.
    ''' </summary>
    Private Sub dlgHistogram_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        activateOtherForms()
    End Sub

    Private Sub dlgHistogram_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sMax As String
        Dim sMax_2 As String

        sMax = ""
        sMax_2 = ""

        MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' The default interval offered in the combo box is derived from the maximum and minimum of
        ' sample 1.
        sMax = findLessTen(dMax(1), dMin(1))

        If isDecimalComma = True Then
            sMax_2 = Replace(sMax, ".", ",")
        End If

        lblMinimum.Text = "Minimum Value of Sample 1 = " & dMin(1)
        ' Int floors toward negative infinity, so a minimum of 3.7 proposes 3 and -2.3 proposes
        ' -3, which keeps the start at or below the minimum.
        txtStart.Text = Int(dMin(1))

        If isDecimalComma = True Then
            With cboInterval
                .Items.Add("10000")
                .Items.Add("1000")
                .Items.Add("500")
                .Items.Add("100")
                .Items.Add("50")
                .Items.Add("10")
                .Items.Add("5")
                .Items.Add("2")
                .Items.Add("1")
                .Items.Add("0,1")
                .Text = sMax_2
            End With
        Else
            With cboInterval
                .Items.Add("10000")
                .Items.Add("1000")
                .Items.Add("500")
                .Items.Add("100")
                .Items.Add("50")
                .Items.Add("10")
                .Items.Add("5")
                .Items.Add("2")
                .Items.Add("1")
                .Items.Add("0.1")
                .Text = sMax
            End With
        End If

        CheckBoxGraphic.Checked = False
        bGraphicMode = False

        ' Size fields hold defaults and stay disabled until the graphic checkbox is ticked.
        TextBoxHeight.Text = 200
        TextBoxHeight.Enabled = False

        TextBoxWidth.Text = 360
        TextBoxWidth.Enabled = False
    End Sub


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i As Integer

        DialogResult = DialogResult.OK
        activateOtherForms()

        readInterval()

        ' Only sample 1 is processed; the helpers take a group number but share one set of class
        ' fields.
        For i = 1 To 1
            readStart(i)
            makeStringArray(i)
            countFrequency(i)
            adjustFrequency(i)
            makeHistogram(i)
        Next i

        If bGraphicMode = True Then
            ' The size is read and the bitmap created before frmGraph is shown and drawn on.
            readGraphSize()
            graphReady()
            frmGraph.Show()
            graphHistogram(i)
        End If

        writeTheResults()

        Me.Close()
        ' Focus to richText
        frmDocu.richText.Focus()

    End Sub

    Private Sub readInterval()
        ' Text that is not numeric, or that parses to zero, falls back to an interval of 10, so
        ' dStep is never zero and the later divisions by dStep are defined.
        If IsNumeric(cboInterval.Text) = True AndAlso Val(numCP(cboInterval.Text)) <> 0 Then
            dStep = Val(numCP(cboInterval.Text))
        Else
            dStep = 10
        End If
        ' Used by readStart as the fallback offset below the minimum.
        dHalfStep = dStep / 2
    End Sub


    Private Sub readStart(ByVal iGroupNumber As Integer)
        Dim sStart As String

        sStart = ""

        sStart = txtStart.Text
        If IsNumeric(sStart) = True Then
            dStart = Val(numCP(sStart))
        Else
            dStart = dMin(iGroupNumber) - dHalfStep
        End If

        ' A start above the minimum would give the smallest values negative class indices, which
        ' countFrequency drops. In that case the start is moved half a step below the minimum:
        ' minimum 3 and step 2 with a typed start of 5 gives 2.
        If dStart > dMin(iGroupNumber) Then
            dStart = dMin(iGroupNumber) - dHalfStep
        End If
    End Sub

    Private Sub makeStringArray(ByVal iGroupNumber As Integer)
        Dim i As Integer

        Try
            ' Class count is floor((max - start) / step) + 1, rounded to 10 places before
            ' flooring. For example, start 2, max 9 and step 2 give 4.5, which becomes 4 classes:
            ' [2,4), [4,6), [6,8), [8,10).
            iKesu = Int(Math.Round((dMax(iGroupNumber) - dStart + dStep) / dStep, 10))

            ' Ensures at least one class.
            If iKesu < 1 Then
                iKesu = 1
            End If

            ' ReDim creates arrays of iKesu + 1 zeroed slots. The largest value lands at index
            ' iKesu - 1, so slot iKesu stays empty.
            ReDim iFreq(iKesu)
            ReDim iFreqOri(iKesu)
            For i = 0 To iKesu
                iFreq(i) = 0
            Next

        Catch ex As Exception
            ' On failure only a message is shown; the caller still runs the later steps.
            MsgBox(ex.Message)

        End Try

    End Sub

    Private Sub countFrequency(ByVal iGr As Integer)
        Dim d As Long
        Dim iLokasi As Integer


        For d = 1 To iElement(iGr)
            ' Rounded first, so a value on a class edge opens its class: (1.4 - 1) / 0.2 alone is
            ' 1.9999999999999996.
            iLokasi = Int(Math.Round((dData(iGr, d) - dStart) / dStep, 10))
            ' Values below dStart give a negative index and are not counted. The maximum value
            ' maps to index iKesu - 1 by the same formula as makeStringArray, so the upper bound
            ' is kept.
            If iLokasi >= 0 Then
                iFreq(iLokasi) += 1
            End If

        Next d

    End Sub

    Private Sub adjustFrequency(ByVal igroupnumber As Integer)
        Dim i As Integer

        ' Raw counts are kept before scaling, because makeHistogram prints them and graphHistogram
        ' draws from them.
        For i = 0 To iKesu
            iFreqOri(i) = iFreq(i)
        Next

        iMax = 0
        For i = 0 To iKesu
            If iFreq(i) > iMax Then
                iMax = iFreq(i)
            End If
        Next


        ' Smallest integer with iMax / iRepeat <= 60. For example, iMax 150 tries 2 (75) and then
        ' 3 (50), giving 3; iMax 0 gives 1.
        iRepeat = 1
        Do Until iMax / iRepeat <= 60
            iRepeat += 1
        Loop

        For i = 0 To iKesu
            ' Assigning the Double quotient to an Integer rounds half to even: with iRepeat 2, a
            ' count of 5 gives 2 stars and 7 gives 4. Small counts can therefore show no stars
            ' while their raw count is still printed.
            iFreq(i) = iFreq(i) / iRepeat
            If iFreq(i) < 0 Then
                iFreq(i) = 0
            End If
        Next

    End Sub

    Private Sub makeHistogram(ByVal iGroupNumber As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim sHasil As String

        sHasil = ""

        sHasil = sHasil & "HISTOGRAM FOR " & sGroupName(iGroupNumber) & vbCrLf & vbCrLf
        ' Scale marks fall every 10 characters, so each mark is 10 * iRepeat; with iRepeat 3 the
        ' marks read 30, 60 and so on up to 180.
        sHasil = sHasil & "                       0"
        For i = 1 To 6
            sHasil = sHasil & writeIntegerRight(10, 10 * i * iRepeat)
        Next
        sHasil = sHasil & vbCrLf
        sHasil = sHasil & "                       +---------+---------+---------+---------+---------+---------+ Freq " & vbCrLf

        ' Only classes 0 to iKesu - 1 are printed, so the spare slot is skipped.
        For i = 0 To iKesu - 1
            ' Value
            sHasil = sHasil & "  " & writeDoubleRight(6, 1, dStart + dStep * i) & " <= X < "
            ' Each class is half-open, from dStart + i*dStep up to but excluding the next edge,
            ' matching the floor used in countFrequency.
            sHasil = sHasil & writeDoubleRight(6, 1, dStart + dStep * (i + 1)) & " |"
            For j = 1 To iFreq(i)
                sHasil = sHasil & "*"
            Next
            ' Padding to 60 characters keeps the right border in a fixed column for monospaced
            ' text.
            For j = iFreq(i) + 1 To 60
                sHasil = sHasil & " "
            Next
            sHasil = sHasil & "|"
            ' Empty classes show a blank count rather than 0.
            If iFreqOri(i) > 0 Then
                sHasil = sHasil & writeIntegerRight(4, iFreqOri(i)) & vbCrLf
            Else
                sHasil = sHasil & writeStringRight(4, " ") & vbCrLf
            End If
        Next

        sHasil = sHasil & "                       +---------+---------+---------+---------+---------+---------+ Freq " & vbCrLf

        sHasil = sHasil & "                       0"
        For i = 1 To 6
            sHasil = sHasil & writeIntegerRight(10, 10 * i * iRepeat)
        Next
        sHasil = sHasil & vbCrLf & vbCrLf

        sDocu = sDocu & sHasil

    End Sub

    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        If CheckBoxGraphic.Checked = True Then
            bGraphicMode = True
            TextBoxHeight.Enabled = True
            TextBoxWidth.Enabled = True

        Else
            bGraphicMode = False
            TextBoxHeight.Enabled = False
            TextBoxWidth.Enabled = False

        End If
    End Sub

    Private Sub readGraphSize()

        Try
            iHeight = Int32.Parse(TextBoxHeight.Text)
            iWidth = Int32.Parse(TextBoxWidth.Text)

            ' Parsed sizes are clamped to 100–400 high and 160–640 wide; unparseable text gives
            ' 300 by 480.
            If iHeight < 100 Then iHeight = 100
            If iHeight > 400 Then iHeight = 400
            If iWidth < 160 Then iWidth = 160
            If iWidth > 640 Then iWidth = 640

        Catch ex As Exception
            iHeight = 300
            iWidth = 480

        End Try

        ' Height becomes a multiple of 7 so the seven grid bands are equal: 200 / 7 = 28.57 rounds
        ' to 29, giving 203.
        iHeight = CInt(iHeight / 7) * 7
    End Sub

    Private Sub graphReady()
        ' The previous drawing surface and bitmap are disposed before replacing them. The new
        ' bitmap takes the picture box size at this moment, before graphHistogram enlarges the
        ' box.
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height)
        g = Graphics.FromImage(b)
        frmGraph.PictureBox1.Image = b
        g.Clear(Color.White)
    End Sub


    Private Sub graphHistogram(ByVal iGroupNumber As Integer)
        Dim dData() As Double
        Dim j As Integer
        Dim s As Integer
        Dim val As Integer
        Dim iKali As Integer
        Dim iVScale As Integer
        Dim y2 As Integer
        Dim x As Integer
        Dim iGrapWidth As Integer
        Dim iMaxFreq As Integer
        Dim compTop As Integer
        Dim compLeft As Integer
        Dim compRight As Integer
        Dim compBottom As Integer
        Dim graphTop As Integer
        Dim graphLeft As Integer
        Dim graphRight As Integer
        Dim graphBottom As Integer
        Dim gridRight As Integer

        With frmGraph
            ' The picture box grows to screen size, while the bitmap keeps the size it was created
            ' with in graphReady.
            .PictureBox1.Width = Screen.PrimaryScreen.Bounds.Width
            .PictureBox1.Height = Screen.PrimaryScreen.Bounds.Height
        End With

        g.DrawString("HISTOGRAM", dFont, dBlack, 40, 10, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString("Frequency", dFont, dBlack, 20, 80, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl

        ' Plot area sits 80 pixels from the left and 40 from the top and measures iWidth by
        ' iHeight.
        compTop = 40
        compLeft = 80
        compRight = compLeft + iWidth
        compBottom = compTop + iHeight
        graphTop = compTop
        graphLeft = compLeft
        graphRight = compRight
        graphBottom = compBottom
        gridRight = graphRight 'space & grid

        ' Garis Batas
        iVScale = CInt(iHeight / 7)
        ' Six gray lines split the height into seven bands; the sixth line marks the top of the
        ' scale.
        For j = 1 To 6
            g.DrawLine(kGray, graphLeft, graphTop + j * iVScale, graphRight, graphTop + j * iVScale)
        Next

        g.DrawRectangle(kBlack, compLeft, compTop, graphRight - graphLeft, graphBottom - graphTop)

        ' x
        s = CInt(graphLeft + iWidth / 8)
        ' Bars start one eighth of the width in and share six eighths of it. For example, width
        ' 360 and 4 classes give a start at 125 and CInt(67.5) = 68 pixels per bar.
        iGrapWidth = CInt((iWidth * 6 / 8) / iKesu)  'lebar gambar

        ' Normalisasi / Penyesuaian
        If iWidth < 1 Then iWidth = 1

        ' frekuensi terbesar
        iMaxFreq = 0
        For j = 1 To iKesu
            If iFreqOri(j) > iMaxFreq Then
                iMaxFreq = iFreqOri(j)
            End If
        Next

        ' Six bands of height form the drawable bar range; with height 203 this is 174 pixels.
        iKali = CInt(iHeight / 7 * 6)  'tinggi gambar
        For j = 0 To iKesu
            ' The full scale is 6, 12, 30 or 60 * iRepeat depending on iMax. For example, iMax 10
            ' uses 12, so a count of 10 is CInt(10 * 174 / 12) = 145 pixels tall.
            If iMax <= 6 Then
                val = CInt(iFreqOri(j) * iKali / 6)
            ElseIf iMax <= 12 Then
                val = CInt(iFreqOri(j) * iKali / 12)
            ElseIf iMax <= 30 Then
                val = CInt(iFreqOri(j) * iKali / 30)
            Else
                val = CInt((iFreqOri(j) / iRepeat) * iKali / 60)
            End If

            ' Screen y grows downward, so a bar's top edge is the bottom edge minus its height.
            y2 = graphBottom - val
            g.FillRectangle(Brushes.LightGray, s + iGrapWidth * j, y2, iGrapWidth, val)
            g.DrawRectangle(kBlack, s + iGrapWidth * j, y2, iGrapWidth, val)
        Next

        ' y
        x = 10
        ' Axis labels match the bar scale. Whenever iMax <= 60, iRepeat is 1, so labels run 1–6,
        ' 2–12, 5–30 or 10–60; above 60 they run 10 * iRepeat to 60 * iRepeat.
        iVScale = CInt(iHeight / 7)
        For j = 1 To 6
            If iMax <= 6 Then
                x = 1

            ElseIf iMax <= 12 Then
                x = 2

            ElseIf iMax <= 30 Then
                x = 5

            Else
                x = 10
            End If

            g.DrawString(x * j * iRepeat, dFont, dBlack, graphLeft - 30, graphBottom - j * iVScale - 5, dFormat)
        Next


        Dim dwidth As Integer = 0
        ' This local array shadows the shared dData and holds the iKesu + 1 class edges.
        ReDim dData(iKesu)
        For j = 0 To iKesu
            dFormat.FormatFlags = StringFormatFlags.DirectionVertical
            dData(j) = dStart + j * dStep
            ' The longest edge label sets how far below the axis the variable name is placed, at
            ' 12 pixels per character.
            If dData(j).ToString.Length > dwidth Then
                dwidth = dData(j).ToString.Length
            End If
            ' Each edge value is written vertically under the left edge of its bar.
            g.DrawString(dData(j), dFont, dBlack, s + iGrapWidth * j - 10, graphBottom + 5, dFormat)
            dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl
        Next

        ' var name
        g.DrawString(sGroupName(1), dFont, dBlack, graphLeft + iWidth / 2, graphBottom + 12 * dwidth + 5, dFormat)

    End Sub

End Class
