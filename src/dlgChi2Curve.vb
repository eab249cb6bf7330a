''' <summary>
''' Dialog for chi-square output: the user picks one of four radio options and fills the text boxes
''' that option reads. OK runs the matching check functions and then the matching report routine.
''' Each check parses one text box into a shared field (lDF, dChi2 or dRight). On bad input the
''' check appends a message to sDocu and calls writeTheResults, and the report call is skipped.
''' Focusing a text box selects the option that reads it.
''' </summary>
Public Class dlgChi2Curve
    ''' <summary>
    ''' Degrees of freedom from checkDF, rounded to a whole number and capped at 500.
    ''' </summary>
    Dim lDF As Long
    Dim dChi2 As Double
    Dim dRight As Double
    'OK and Cancel button
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()
        ' The number passed to each check picks the text box it reads: 2, 3 and 5 for the DF
        ' boxes, 4 for chi-square, 6 for the right tail area.
        Dim bFromDF As Boolean, bChi2 As Boolean, bP As Boolean
        If RadioButton1.Checked = True Then 'show typical chi-sq. table
            Call showChiValues()
        ElseIf RadioButton2.Checked = True Then ' show chi table using df
            bFromDF = checkDF(2)
            If bFromDF Then Call showChiValuesOneDF(lDF)
        ElseIf RadioButton3.Checked = True Then ' show right % given df and chi2
            bFromDF = checkDF(3)
            bChi2 = checkChi2(4)
            ' Both checks have already run, so a message is written for every bad field, not only
            ' the first.
            If bFromDF And bChi2 Then Call showRightFromDFandChi2(lDF, dChi2)
        ElseIf RadioButton4.Checked = True Then ' show chi2 given df and right %
            bFromDF = checkDF(5)
            bP = checkP(6)
            If bFromDF And bP Then Call showChi2FromDFandRight(lDF, dRight)
        End If
        ' The dialog closes whether or not validation passed.
        Me.Close()
        frmDocu.richText.Focus()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Call activateOtherForms()
        ' Cancel clears sDocu, so nothing built so far is kept.
        sDocu = ""
        Me.Close()
    End Sub
    'Form dispose and load
    Private Sub dlgChi2Curve_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Call activateOtherForms()
    End Sub
    Private Sub dlgChi2Curve_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - Me.Height) / 2
            .Left = (frmMain.Width - Me.Width) / 2
        End With
        ' TextBox5 starts at 0.05, formatted through wDD.
        TextBox1.Text = 1
        TextBox2.Text = 1
        TextBox3.Text = 1
        TextBox4.Text = 1
        TextBox5.Text = wDD(0.05)
        RadioButton1.Checked = True
        RadioButton2.Checked = False
        RadioButton3.Checked = False
        RadioButton4.Checked = False
    End Sub
    Public Function checkDF(ByVal i As Integer) As Boolean
        Dim s As String = ""
        Dim x As String = ""
        checkDF = True
        If i = 2 Then x = TextBox1.Text
        If i = 3 Then x = TextBox2.Text
        If i = 5 Then x = TextBox4.Text
        ' A non-numeric entry is replaced by 1 so the next test passes. lDF then becomes 1 while
        ' checkDF stays False, and the message is added only once.
        If IsNumeric(x) = False Then
            x = 1
            checkDF = False
            s += "    Degree of freedom(DF) must be a postive number." & vbCrLf
        End If
        ' Int(x + 0.5) rounds to the nearest whole number: "2.6" gives 3, but "0.4" gives 0 and is
        ' rejected.
        If IsNumeric(x) And Int(strToDouble(x) + 0.5) >= 1 Then
            lDF = Int(strToDouble(x) + 0.5)
            If lDF > 500 Then lDF = 500 ' prevent loop error in calculating p-value
        Else
            checkDF = False
            s += "    Degree of freedom(DF) must be a postive number." & vbCrLf
        End If
        If Not checkDF Then
            sDocu += s
            writeTheResults()
        End If
    End Function
    Public Function checkChi2(ByVal i As Integer) As Boolean
        Dim s As String = ""
        Dim x As String = ""
        checkChi2 = True
        If i = 4 Then x = TextBox3.Text
        ' As in checkDF, a non-numeric entry becomes 1, so dChi2 is 1, the result is False and one
        ' message is written. Zero or negative values are rejected.
        If IsNumeric(x) = False Then
            x = 1
            checkChi2 = False
            s += "    Chi-square must be a positive number." & vbCrLf
        End If
        If IsNumeric(x) And strToDouble(x) > 0 Then
            dChi2 = strToDouble(x)
        Else
            checkChi2 = False
            s += "    Chi-square must be a positive number." & vbCrLf
        End If
        If Not checkChi2 Then
            sDocu += s & vbCrLf
            writeTheResults()
        End If
    End Function
    Public Function checkP(ByVal i As Integer) As Boolean
        Dim s As String = ""
        Dim x As String = ""
        checkP = True
        If i = 6 Then x = TextBox5.Text
        ' Commas are turned into dots before parsing when the decimal comma setting is on.
        If isDecimalComma Then
            x = Replace(x, ",", ".")
        End If
        If IsNumeric(x) = False Then
            ' The fallback 0.05 passes the range test below, so dRight is 0.05 and only one
            ' message is added.
            x = 0.05
            checkP = False
            s += "    Right tail area must be a number between 0 and 1." & vbCrLf
        End If
        ' Both bounds are exclusive, so 0 and 1 are refused.
        If strToDouble(x) > 0 And strToDouble(x) < 1 Then
            dRight = strToDouble(x)
        Else
            checkP = False
            s += "    Right tail area must be a number between 0 and 1." & vbCrLf
        End If
        If Not checkP Then
            sDocu += s & vbCrLf
            writeTheResults()
        End If
    End Function
    ''' <summary>
    ''' Typing into a box switches OK to the option that uses it; TextBox2 and TextBox3 both feed
    ''' option 3.
    ''' </summary>
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        RadioButton2.Checked = True
    End Sub
    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        RadioButton3.Checked = True
    End Sub
    Private Sub TextBox3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.GotFocus
        RadioButton3.Checked = True
    End Sub
    Private Sub TextBox4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.GotFocus
        RadioButton4.Checked = True
    End Sub
    Private Sub TextBox5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.GotFocus
        RadioButton4.Checked = True
    End Sub
End Class
