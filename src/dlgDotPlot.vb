Public Class dlgDotPlot
    Dim iDotPlotSize As Integer     'size can be chosen by the users
    Dim bVLabel As Boolean  'boolean statement used to define true or false of vertical label 
    Dim kBlack As New Pen(Color.Black, 1), kBlue As New Pen(Color.Blue, 2) 'drawing tools
    Dim dFont As New Font("Courier New", 10), dColor As New SolidBrush(Color.Black), dFormat As New StringFormat 'drawing tools
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        'Dialog Result return predefined (Cancel to the parent form) close and end function after template return to frmMain
        activateOtherForms() : sDocu = "" 'other form no longer need disable, reset variable to null
        Me.Close()
    End Sub
    Private Sub dlgDotPlot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain  'assign parent form (container form) 
        With Me : .Top = (frmMain.Height - .Height) / 2 : .Left = (frmMain.Width - .Width) / 2 : End With 'based on parent form.
        TextBoxSize.Text = 240  'default size for each dot plot is 240 (pixel)
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK 'Return Result Predefined
        ' Both settings must be read before any drawing, because the graph routines use the fields
        ' directly.
        Call readLabelBool()    'read boolean statement of label ON or OFF
        Call readDotPlotSize() 'read size of dot plot
        Call drawDotPlot()
        Call writeTheResults() 'put results into textbox
        Call frmGraph.Show()
        ' Creates the bitmap and g that graphDotPlotAll draws into, so it must come before that
        ' call.
        Call graphReady()
        Call graphDotPlotAll() 'plot dot plot
        Me.Close()         'close Dialog Form
    End Sub
    '***************************************************************************************************************************
    Private Sub readLabelBool() 'definition for Boolean statement 'True' if the ticking box checked
        If CheckBoxVLabel.Checked = True Then   'if checked then define bVLabel = TRUE 
            bVLabel = True
        Else                'else define bVLabel as False
            bVLabel = False
        End If
    End Sub
    Private Sub readDotPlotSize()
        Dim X As Integer
        Try
            X = Val(TextBoxSize.Text) 'X value is read from textbox, reading as string
            ' Val returns 0 for non-numeric text, so bad input also falls back to 240. A number
            ' too large for Integer throws and is caught below.
            If X < 100 Or X > 600 Then X = 240 'choose the range 100-600 as dot plot dimension
        Catch ex As Exception
            X = 240
        End Try
        iDotPlotSize = X
    End Sub
    Private Sub graphReady()
        frmGraph.PictureBox1.Width = Screen.PrimaryScreen.Bounds.Width 'Picture width determined by the Screen width
        frmGraph.PictureBox1.Height = 2000 'Picturebox default height
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height)  'assign size for a new Bitmap based on Picturebox
        g = Graphics.FromImage(b)   'g = the Graphic occupy in Bitmap sheet
        frmGraph.PictureBox1.Image = b 'Picturebox image is the same as Bitmap b
        ' A new Bitmap starts transparent, so it is filled white here.
        g.Clear(Color.White)    'erase all graphic
    End Sub
    '**********************************************************************************************************************
    Private Sub graphDotPlotAll()
        Dim dDistance As Double  'dDistance = (totalMax - totalMin)/4
        Dim i As Integer    'count iGroup = i
        Dim iLDotPlot As Integer        'starting point of dot plot graph on left side = iLDotplot = first division
        Dim iTDotPlot As Integer        'distance from top of picture to the dot plot graph
        Dim iXAxi As Integer  'x coordinate of x Axis of each dot plot graph, lowest limit = (totalMin)
        Dim iX As Integer   'x coordinate on the graph(not exactly place but distance from axi)
        Dim iTotalHeight As Integer     'total height of all dot plots (plural form) on the graph
        'Setting graph coordinate parameters
        Dim iStartx As Integer = 40     'starting coordinate from left of the picture
        Dim iStarty As Integer = 10     'starting coordinate from top of the picture
        Dim iH As Integer = 20      'Size of individual dot plot unit (the axi and space between axi)
        g.DrawString("DOT PLOT(S)", dFont, dColor, iStartx, iStarty, dFormat)    'draw a tittle of dot plot
        iLDotPlot = iStartx + 40    'starting point of diagram base on the starting point of the picture plus 40 pixels
        iTDotPlot = iStarty + 40    'start drawing 40 pixels down from the top
        iTotalHeight = iGroupSu * (5 + iH + 5)  'define the total height of all dot plot, + 5 on top & bottom for further use
        For i = 1 To iGroupSu   'working on each iGroup (i value) one by one
            ' Every group uses the same overall min and max, so the rows stay comparable and match
            ' the single axis below.
            Call graphOneDotPlot(i, dTotMin, dTotMax)   'call one dot plot graph with defined parameters of starting iGroup value, minimum and maximum values
        Next i
        '
        dDistance = dTotMax - dTotMin           'distance of maximum/minimum values on graph
        ' The axis sits at 50 + 30 × group count. Past about 65 groups it falls outside the
        ' 2000-pixel bitmap.
        iXAxi = iTDotPlot + iTotalHeight    'defined x coordinate of x axi = total height of all dot plots + top margin
        '           draw x Axi
        g.DrawLine(kBlack, iLDotPlot - 20, iXAxi, iLDotPlot + iDotPlotSize + 20, iXAxi) 'draw x axi
        'Graph 5 equal division lines along x Axi with DIVISION LABEL BELOW it
        For i = 0 To 4  'The for loop allows to draw vertical lines and vertical labels 5 devisions
            ' The "/" gives a Double that is rounded to an Integer. Size 240 puts ticks at 80,
            ' 140, 200, 260 and 320.
            iX = iLDotPlot + i * iDotPlotSize / 4   'coordinate of the iX v. lines = starting point + i*total dimension of dot plot/4 (4 divisions)
            g.DrawLine(kBlack, iX, iXAxi - 5, iX, iXAxi + 5) 'draw line .
            If bVLabel = True Then   'draw label
                dFormat.FormatFlags = StringFormatFlags.DirectionVertical 'setup the boolean statement Vertical on dFormat
                ' Labels are min + i × range / 4, so min 0 and max 10 give 0, 2.5, 5, 7.5 and 10.
                g.DrawString(wDD(dTotMin + i * dDistance / 4), dFont, dColor, iX - 10, iXAxi + 10, dFormat)
                ' Resets the shared dFormat so that later DrawString calls, such as the group
                ' names, are not drawn rotated.
                dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl  'setup the boolean statement Vertical off on dFormat
            Else
                g.DrawString(wDD(dTotMin + i * dDistance / 4), dFont, dColor, iX - 10, iXAxi + 10, dFormat)
            End If 'draw vertical label by defining 5 different points on x axi, each point has distance of Distance/4 from the nearby ones
        Next
    End Sub
    '***************************************************************************************************************************
    Private Sub graphOneDotPlot(ByVal i As Integer, ByVal totalMin As Double, ByVal totalMax As Double)
        'i is iGroup value
        Dim dDis As Double
        Dim iPlotSize As Integer = iDotPlotSize '240
        Dim iDisX As Integer
        Dim iTopVDotPlot As Integer = 20    'starting coordinate of y from top of the graph = 20
        ' This must equal iLDotPlot (40 + 40) in graphDotPlotAll, or the dots will not line up
        ' with the tick marks.
        Dim iStartDotPlot As Integer = 80   'starting coordinate of x from (80,y) on left of the graph
        Dim iBottomVDotPlot As Integer
        Dim iSub As Integer

        'Draw x Axi to with desired distance from top of the vertical location
        '
        dDis = totalMax - totalMin 'keep minimum and maximum values from GraphDotPlotAll
        If dDis = 0 Then dDis = 1 'all values equal: keep the range nonzero
        Dim pBlack As New Pen(Color.Black, 1), pBlue As New Pen(Color.Blue, 2) 'drawing tools
        ' Rows sit 30 pixels apart (y = 45, 75, 105, …), which matches the 5 + iH + 5 per group
        ' that graphDotPlotAll uses to place the shared axis.
        iBottomVDotPlot = 20 + i * (iTopVDotPlot + 10) - 5  'defined y coordinate of the row of this dot plot
        For iSub = 1 To iElement(i) 'starting from most left point to the most right point of the dot plot
            ' Maps a value onto the shared scale: x = (value − min) / range × plot size + 80. With
            ' min 0, max 10, size 240, a value of 5 lands at 200. dDis is kept nonzero above, since
            ' a zero range would make the quotient not finite and the Integer assignment throw.
            iDisX = (dData(i, iSub) - totalMin) / dDis * iPlotSize + iStartDotPlot
            'the current round variable divided by total value = proportion of distance of data points on the dot plot, to get how many pixels
            'that should the dot has to move rightward from the starting point
            g.DrawEllipse(pBlack, iDisX - 3, iBottomVDotPlot + 3, 6, 6) ' draw ellipse with ViewX = iDisX-3: to make the dot in the middle
        Next iSub
        pBlack.Dispose() : pBlue.Dispose() 'release drawing tools
        'Draw the GROUP NAME on the right margin of the row(i) aware to keep the dot plot unchanged from right
        g.DrawString(sGroupName(i), dFont, dColor, iStartDotPlot + iDotPlotSize + 25, iBottomVDotPlot, dFormat)
    End Sub
End Class
