''' <summary>
''' Dialog that collects inputs for one of two F-value calculations and, on OK, checks them before
''' passing them on. The first radio button pairs TextBox1, TextBox2 and the alpha combo with
''' showFvalues; the second pairs TextBox3, TextBox4 and TextBox5 with showRightFromV1V2F. The check
''' functions parse the fields into lDF1, lDF2, dRight and dFvalue, which the OK handler then reads,
''' so each check must run before its value is used. Failed checks append a message to sDocu and
''' call writeTheResults.
''' </summary>
Public Class dlgFcurve
    ''' <summary>
    ''' Written only by checkDF: indexes 1 and 3 fill lDF1, while 2 and 4 fill lDF2.
    ''' </summary>
    Dim lDF1 As Long, lDF2 As Long
    Dim dRight As Double, dFvalue As Double


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()

        If Me.RadioButton1.Checked = True Then
            Dim bDF1 As Boolean, bDF2 As Boolean, bRight As Boolean
            bDF1 = checkDF(1)
            bDF2 = checkDF(2)
            ' Both checkDF calls have already run, so a message is written for each bad field, not
            ' just the first.
            If bDF1 = True And bDF2 = True Then
                bRight = checkRight()
                If bRight = True Then
                    showFvalues(lDF1, lDF2, dRight)
                End If
            End If
        ElseIf Me.RadioButton2.Checked = True Then
            Dim bDF1 As Boolean, bDF2 As Boolean, bF As Boolean
            bDF1 = checkDF(3)
            bDF2 = checkDF(4)
            If bDF1 = True And bDF2 = True Then
                bF = checkFvalue(5)
                If bF = True Then
                    showRightFromV1V2F(lDF1, lDF2, dFvalue)
                End If
            End If
        End If

        ' The dialog closes whether or not the checks passed, so errors are reported only through
        ' sDocu.
        Me.Close()
        My.Forms.frmDocu.richText.Focus()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Cancel discards any text gathered in sDocu.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgFcurve_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        activateOtherForms()
    End Sub

    Private Sub dlgFcurve_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = My.Forms.frmMain

        With Me
            .Top = (My.Forms.frmMain.Height - .Height) / 2
            .Left = (My.Forms.frmMain.Width - .Width) / 2
        End With

        With cboAlpha
            .Items.Add("0.1")
            .Items.Add("0.05")
            .Items.Add("0.01")
            .Text = "0.05"
        End With

        ' Defaults of 1 make every field pass its check at start.
        TextBox1.Text = 1 : TextBox2.Text = 1
        TextBox3.Text = 1 : TextBox4.Text = 1
        TextBox5.Text = 1
        RadioButton1.Checked = True
    End Sub

    ''' <summary>
    ''' Rounds to the nearest integer with Int(x + 0.5): "2.6" gives 3; "0.4" gives Int(0.9) = 0 and
    ''' is rejected; "-3" gives Int(-2.5) = -3 and is rejected.
    ''' </summary>
    Public Function checkDF(ByVal i As Integer) As Boolean
        Dim bool As Boolean
        Dim strDF As String, temp As String
        temp = "" : strDF = "" : bool = True
        If i = 1 Then
            strDF = TextBox1.Text
        ElseIf i = 2 Then
            strDF = TextBox2.Text
        ElseIf i = 3 Then
            strDF = TextBox3.Text
        ElseIf i = 4 Then
            strDF = TextBox4.Text
        End If

        ' Non-numeric text is replaced by "1", so the next test passes and the degrees of freedom
        ' become 1, yet the result stays False and the message is added only once.
        If IsNumeric(strDF) = False Then
            bool = False
            strDF = "1"
            temp += "    Degrees of freedom must be positive integers!" & vbCrLf
            temp += vbCrLf
        End If

        If IsNumeric(strDF) = True And Int(strToDouble(strDF) + 0.5) > 0 Then
            If i = 1 Or i = 3 Then
                lDF1 = Int(strToDouble(strDF) + 0.5)
            Else
                lDF2 = Int(strToDouble(strDF) + 0.5)
            End If
        Else
            bool = False
            temp += "    Degrees of freedom must be positive integers!" & vbCrLf
            temp += vbCrLf
        End If

        If bool = False Then
            sDocu += temp
            writeTheResults()
        End If

        Return bool
    End Function

    ''' <summary>
    ''' Alpha must lie strictly between 0 and 1, so "0" and "1" both fail. Unlike the other checks,
    ''' sDocu is appended to and writeTheResults is called even on success, with temp empty.
    ''' </summary>
    Public Function checkRight() As Boolean
        Dim bool As Boolean
        Dim temp As String = "", strRight As String = ""

        strRight = cboAlpha.Text
        If strToDouble(strRight) > 0 And strToDouble(strRight) < 1 Then
            bool = True
            dRight = strToDouble(strRight)
        Else
            bool = False
            temp += vbCrLf
            temp += "  ALPHA MUST BE BETWEEN 0 AND 1" & vbCrLf
            temp += vbCrLf
        End If

        sDocu += temp
        writeTheResults()

        Return bool
    End Function

    ''' <summary>
    ''' Only index 5 reads TextBox5; any other index leaves strF empty, which takes the non-numeric
    ''' path.
    ''' </summary>
    Public Function checkFvalue(ByVal i As Integer) As Boolean
        Dim bool As Boolean
        Dim strF As String, temp As String
        temp = "" : strF = "" : bool = True
        If i = 5 Then
            strF = TextBox5.Text
        End If

        ' With a decimal comma, "2,5" becomes "2.5" before the numeric test.
        If isDecimalComma Then strF = Replace(strF, ",", ".")

        ' As in checkDF, non-numeric text becomes "1", so dFvalue is set to 1 while the function
        ' still returns False.
        If IsNumeric(strF) = False Then
            bool = False
            strF = "1"
            temp += "    F-value must be positive real." & vbCrLf
        End If

        ' Zero and negative values are rejected here, for example "0" or "-2".
        If strToDouble(strF) > 0 Then
            dFvalue = strToDouble(strF)
        Else
            bool = False
            temp += "    F-value must be positive real." & vbCrLf
            temp += vbCrLf
        End If

        If bool = False Then
            sDocu += temp
            writeTheResults()
        End If

        Return bool
    End Function


    ''' <summary>
    ''' Focusing an input selects its mode's radio button, so OK checks the fields just edited.
    ''' </summary>
    Private Sub cboAlpha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAlpha.GotFocus
        RadioButton1.Checked = True
    End Sub

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        RadioButton1.Checked = True
    End Sub

    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        RadioButton1.Checked = True
    End Sub

    Private Sub TextBox3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.GotFocus
        RadioButton2.Checked = True
    End Sub

    Private Sub TextBox4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.GotFocus
        RadioButton2.Checked = True
    End Sub

    Private Sub TextBox5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.GotFocus
        RadioButton2.Checked = True

    End Sub

End Class
