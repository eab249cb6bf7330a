''' <summary>
''' A dialog for choosing one of six t-distribution outputs with radio buttons and text boxes. The
''' OK handler picks the first checked option and validates its inputs through checkDF, checkTvalue
''' or checkRightArea. These validators store the parsed values in the shared fields iDF, dTvalue
''' and dRightArea, which the display routine then reads. When validation fails, the message is
''' appended to sDocu and writeTheResults is called instead of the display. Focusing a text box
''' checks the radio button that uses it, so the value typed there is the one applied.
''' </summary>
Public Class dlgTcurve
    ''' <summary>
    ''' Rounded to the nearest whole number and clamped to the range 1 to 5000.
    ''' </summary>
    Dim iDF As Integer 'Set by the checkDF()
    Dim dTvalue As Double  'Set by the checkTvalue()
    Dim dRightArea As Double 'Set by the right tail area function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Call activateOtherForms()

        ' The options are tested in order, and each branch jumps to exitHandler, so at most one
        ' display routine runs.
        If radioFromZeroToT.Checked Then
            Call showTvaluesFromZeroToT()
            GoTo exitHandler
        End If
        If radioFromTToRight.Checked Then
            Call showTvaluesFromTToRight()
            GoTo exitHandler
        End If
        If radioFromLeftToT.Checked Then
            Call showTvaluesFromLeftToT()
            GoTo exitHandler
        End If

        If radioTableWithDF.Checked Then
            Dim bDFOK As Boolean = checkDF(1)
            If bDFOK Then Call showTvaluesFromDF(iDF)
            GoTo exitHandler
        End If

        If radioRightWithDF.Checked Then
            ' Both checks run before the combined test, so each invalid field adds its own
            ' message.
            Dim bInputOK As Boolean = checkTvalue(2)
            Dim bDFOK As Boolean = checkDF(3)
            Dim bAllOK As Boolean = bDFOK And bInputOK
            If bAllOK Then Call showRightFromTandDF(iDF, dTvalue)
            GoTo exitHandler
        End If

        If radioTValueWithDF.Checked Then
            Dim bInputOK As Boolean = checkRightArea(4)
            Dim bDFOK As Boolean = checkDF(5)
            Dim bAllOK As Boolean = bDFOK And bInputOK
            If bAllOK Then Call showTfromRightAreaAndDF(iDF, dRightArea)
            GoTo exitHandler
        End If

        ' Fallback when no option is checked; it matches the default that Load selects.
        Call showTvaluesFromTToRight()

exitHandler:
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Call activateOtherForms()
        ' Discards any pending output text, so nothing from this dialog is written.
        sDocu = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing by any path, including the window's own close box, reactivates the other forms.
    ''' </summary>
    Private Sub dlgTcurve_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Call activateOtherForms()
    End Sub

    Private Sub dlgTcurve_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain
        With Me
            ' Centres the dialog inside frmMain; the quotient is rounded when assigned to the
            ' integer property.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        TextBox1.Text = 1
        TextBox2.Text = 1
        TextBox3.Text = 1
        ' The default right tail area of 0.05 lies inside the (0, 0.5] range that checkRightArea
        ' accepts.
        TextBox4.Text = wDD(0.05)
        TextBox5.Text = 1
        radioFromZeroToT.Checked = False
        radioFromTToRight.Checked = True
        radioFromLeftToT.Checked = False
        radioTableWithDF.Checked = False
        radioRightWithDF.Checked = False
        radioTValueWithDF.Checked = False
    End Sub

    ''' <summary>
    ''' The argument selects TextBox1, 3 or 5; any other value leaves st empty, which fails
    ''' IsNumeric. For example, "2.5" gives Int(3.0) = 3, "0.3" gives Int(0.8) = 0 and is clamped to
    ''' 1, and "9999" becomes 5000.
    ''' </summary>
    Function checkDF(ByVal i As Integer) As Boolean
        Dim sError As String = ""
        Dim st As String = ""
        checkDF = True 'Setting default to true
        If i = 1 Then st = TextBox1.Text
        If i = 3 Then st = TextBox3.Text
        If i = 5 Then st = TextBox5.Text

        If Not (IsNumeric(st)) Then
            ' Substituting "1" lets the next test pass, so non-numeric input adds only one
            ' message, yet the result stays False.
            st = "1"
            checkDF = False
            sError = sError & "    Degree of freedom must a positive number." & vbCrLf
        End If
        If (IsNumeric(st) And strToDouble(st) > 0) Then
            iDF = Int(strToDouble(st) + 0.5)
            If iDF > 5000 Then iDF = 5000
            If iDF < 1 Then iDF = 1
        Else
            checkDF = False
            sError = sError & "    Degree of freedom must a positive number." & vbCrLf
        End If

        If Not checkDF Then
            sDocu = sDocu & sError
            Call writeTheResults()
        End If
    End Function

    Function checkTvalue(ByVal i As Integer) As Boolean
        Dim sError As String = ""
        Dim st As String = ""
        checkTvalue = True 'Setting default to true
        If i = 2 Then st = TextBox2.Text

        If Not (IsNumeric(st)) Then
            ' Substituting "1" leaves dTvalue at 1 while still returning False; zero or a negative
            ' value takes the Else branch instead.
            st = "1"
            checkTvalue = False
            sError = sError & "    t-value must be a positive number." & vbCrLf
        End If
        If strToDouble(st) > 0 Then
            dTvalue = strToDouble(st)
        Else
            checkTvalue = False
            sError = sError & "    t-value must be a positive number." & vbCrLf
        End If

        If Not checkTvalue Then
            sDocu = sDocu & sError
            Call writeTheResults()
        End If
    End Function

    Function checkRightArea(ByVal i As Integer) As Boolean
        Dim sError As String = ""
        Dim st As String = ""
        checkRightArea = True 'Setting default to true

        Dim limL As Single = 0.5

        If i = 4 Then st = TextBox4.Text
        If Not (IsNumeric(st)) Then
            checkRightArea = False
            Dim dL As Double = 0.05
            st = dL.ToString
            sError = sError & "    Right tail area must be a number between 0 and " & _
                limL & "." & vbCrLf
        End If
        ' Accepts the range (0, 0.5]: 0.5 passes and 0 fails. Non-numeric input was already
        ' replaced by 0.05, so it passes here and adds only one message.
        If strToDouble(st) > 0 And strToDouble(st) <= 0.5 Then
            dRightArea = strToDouble(st)
        Else
            checkRightArea = False
            sError = sError & "    Right tail area must be a number between 0 and " & _
                limL & "." & vbCrLf
        End If

        If Not checkRightArea Then
            sDocu = sDocu & sError
            Call writeTheResults()
        End If
    End Function

    ''' <summary>
    ''' Each text box checks the option that reads it; TextBox2 and TextBox3 share radioRightWithDF,
    ''' and TextBox4 and TextBox5 share radioTValueWithDF.
    ''' </summary>
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        radioTableWithDF.Checked = True
    End Sub


    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        radioRightWithDF.Checked = True
    End Sub

    Private Sub TextBox3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.GotFocus
        radioRightWithDF.Checked = True
    End Sub

    Private Sub TextBox4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.GotFocus
        radioTValueWithDF.Checked = True
    End Sub

    Private Sub TextBox5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.GotFocus
        radioTValueWithDF.Checked = True
    End Sub
End Class
