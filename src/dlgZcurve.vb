''' <summary>
''' A dialog for choosing one of six Z-curve operations, which it runs when OK is pressed. Radio
''' buttons pick the operation. TextBox1 and TextBox2 give a range, TextBox3 gives an area, and
''' focusing a box checks the option that uses it. The validation functions parse the input into the
''' class fields before the matching show routine reads them. Invalid input adds a message to sDocu
''' and calls writeTheResults instead of computing anything.
''' </summary>
Public Class dlgZcurve
    Dim dFromHere As Double
    Dim dToHere As Double
    Dim dArea As Double

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        activateOtherForms()

        If RadioButton1.Checked = True Then
            Call showYofZcurve()
        ElseIf RadioButton2.Checked = True Then
            Call showZarea()
        ElseIf RadioButton3.Checked = True Then
            Call showZareaR()
        ElseIf RadioButton4.Checked = True Then
            Call showZareaL()
        ElseIf RadioButton5.Checked = True Then
            If isTwoValues() = True Then
                ' dFromHere and dToHere are only filled by isTwoValues, so the check must run
                ' before this call.
                Call showZareaFromZtoZ(dFromHere, dToHere)
            End If
        Else
            If isProperArea() = True Then
                Call showZvalueFromArea(dArea)
            End If
        End If
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Cancelling clears sDocu, so any text gathered for output is dropped.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgZcurve_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' This repeats the reactivation so that closing the dialog another way still restores the
        ' other forms.
        activateOtherForms()
    End Sub

    Private Sub dlgZcurve_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain
        With Me
            ' This centres the dialog inside frmMain; for example, a parent height of 800 and a
            ' dialog height of 300 gives Top 250.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
        ' The range defaults to 0 to 1, and the area-under-curve option starts selected.
        TextBox1.Text = 0
        TextBox2.Text = 1
        RadioButton1.Checked = False
        RadioButton2.Checked = True
        RadioButton3.Checked = False
        RadioButton4.Checked = False
        RadioButton5.Checked = False
    End Sub

    Function isTwoValues() As Boolean
        ' Both boxes must be numeric; if either one fails, the range is rejected.
        If Not IsNumeric(TextBox1.Text) = True Or Not IsNumeric(TextBox2.Text) = True Then
            Dim sTemp As String = vbCrLf
            sTemp = sTemp & "    Two real numbers are required." & vbCrLf
            sTemp = sTemp & vbCrLf
            sDocu = sDocu & sTemp
            Call writeTheResults()

            Return False
        Else
            dFromHere = stringToDouble(TextBox1.Text)
            dToHere = strToDouble(TextBox2.Text)

            Return True
        End If
    End Function

    Function isProperArea() As Boolean
        Dim sTemp As String = ""
        If Not IsNumeric(TextBox3.Text) = True Then
            sTemp = sTemp & vbCrLf
            sTemp = sTemp & "    A real number (0 < x < 1) is required." & vbCrLf & vbCrLf
            sDocu = sDocu & sTemp
            Call writeTheResults()
            Return False
        Else

            Dim dNumber As Double = strToDouble(TextBox3.Text)

            ' Both bounds are exclusive, so 0.95 is accepted while 0 and 1 are rejected with the
            ' same message as non-numeric input.
            If dNumber > 0 And dNumber < 1 Then
                dArea = dNumber
                Return True
            Else
                sTemp = sTemp & vbCrLf
                sTemp = sTemp & "    A real number (0 < x < 1) is required." & vbCrLf & vbCrLf
                sDocu = sDocu & sTemp
                Call writeTheResults()
                Return False
            End If
        End If

    End Function

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        RadioButton5.Checked = True
    End Sub

    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        RadioButton5.Checked = True
    End Sub

    Private Sub TextBox3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.GotFocus
        RadioButton6.Checked = True
    End Sub
End Class
