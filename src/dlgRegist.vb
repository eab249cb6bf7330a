''' <summary>
''' Registration dialog that gates product-key entry behind an EULA checkbox, validates the key, and
''' updates trial state whenever it closes. Load fills the EULA and disables the key boxes and OK;
''' ticking chkAgree enables them. OK joins the three key boxes, checks the key with isTrueKey,
''' records the outcome in the shared bRealKey and sDocu, stores the key in settings and closes.
''' Every close, whether from OK, Cancel or otherwise, runs FormClosing, which counts down a 30-day
''' trial from My.Settings.StartDate unless bRealKey is set, and sets bExpired and the status text
''' on frmDocu.
''' </summary>
Public Class dlgRegist
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim sKey As String = ""

        DialogResult = Windows.Forms.DialogResult.OK
        ' The boxes are joined and then every dash is removed, so "AB-12" & "CD" & "34" becomes
        ' "AB12CD34" before it is validated and stored.
        sKey = TextBox1.Text & TextBox2.Text & TextBox3.Text
        sKey = Replace(sKey, "-", "")

        ' A valid key appends the thank-you text to whatever sDocu already holds. An invalid key
        ' replaces sDocu entirely.
        If isTrueKey(sKey) Then
            bRealKey = True
            sDocu &= "Thank you for purchasing Bravivio. The product was registered."
        Else
            bRealKey = False
            sDocu = "This is not a product key. The product could not be registered."
        End If
        writeTheResults()
        ' The key is saved after writeTheResults, and it is saved whether or not isTrueKey
        ' accepted it.
        My.Settings.Key = sKey

        ' Closing raises dlgRegist_FormClosing, which reads the bRealKey value just set above.
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

    Private Sub dlgRegist_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim MAX_DAY As Integer = 30
        Dim remainingDays As Integer
        ' A registered key skips all trial bookkeeping and leaves DialogResult as set by OK.
        If bRealKey Then
        Else
            ' This replaces the OK result set by OK_Button_Click, so an unaccepted key still ends
            ' as Cancel.
            DialogResult = Windows.Forms.DialogResult.Cancel

            Try
                ' While StartDate still equals this fixed date, the trial is treated as not yet
                ' started. It is stamped with the current time and no message is shown.
                If My.Settings.StartDate = CDate("7/13/1984") Then
                    My.Settings.StartDate = Date.Now
                Else
                    ' Only whole calendar days count, because both sides use .Date. For example, a
                    ' start 10 days ago gives 30 - 10 = 20 days left.
                    remainingDays = (Date.Now.Date - My.Settings.StartDate.Date).Days
                    remainingDays = MAX_DAY - remainingDays
                    ' The valid range is 0 to 30. A start 31 days ago gives -1, so the trial is
                    ' expired. A StartDate later than today, such as 2 days ahead, gives 32, which
                    ' is above MAX_DAY and also counts as expired.
                    If remainingDays > -1 And remainingDays <= MAX_DAY Then
                        bExpired = False
                        frmDocu.richText.Text = "You have " & remainingDays & " days of trial left." & vbNewLine
                    Else
                        bExpired = True
                        ' Expiry disables the code editor's text box in addition to changing the
                        ' message.
                        frmCode.richText.Enabled = False
                        frmDocu.richText.Text = "Your trial has expired. Please purchase a licence." & vbNewLine
                    End If
                End If
            Catch ex As Exception

            End Try

        End If
    End Sub

    Private Sub dlgReg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The dialog becomes an MDI child of frmMain and is centred within frmMain's outer size.
        ' The division result is rounded when it is assigned to Top and Left.
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' Key entry and OK stay disabled until chkAgree_CheckedChanged sees the box ticked.
        TextBox1.Enabled = False
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        OK_Button.Enabled = False

        chkAgree.Text = "I have read and agree to the terms and conditions of the End User License Agreement above."

        fillEULA()
    End Sub

    Private Sub fillEULA()
        Dim sText As String = ""

        sText &= "End User License Agreement" & vbNewLine & vbNewLine
        sText &= "1. Under this End User License Agreement (the 'EULA'), BRAVIVIO LLC (the 'Vendor') grants to "
        sText &= "the user (the 'Licensee') a non-exclusive and non-transferable license (the 'License') to "
        sText &= "use BRAVIVIO (the 'Software')." & vbNewLine
        sText &= "2. The Software includes the executable computer programs and any related printed, "
        sText &= "electronic and online documentation and any other files that may accompany the product." & vbNewLine
        sText &= "3. Title, copyright, intellectual property rights and distribution rights of the Software "
        sText &= "remain exclusively with the Vendor. Intellectual property rights include the look and feel "
        sText &= "of the Software. This EULA constitutes a license for use only and is not in any way a transfer of "
        sText &= "ownership rights to the Software." & vbNewLine
        sText &= "4. The Software may be loaded onto no more than one computer. "
        sText &= "A single copy may be made for backup purposes only." & vbNewLine
        sText &= "5. The rights and obligations of this EULA are personal rights granted to the Licensee only. "
        sText &= "The Licensee may not transfer or assign any of the rights or obligations granted "
        sText &= "under this EULA to any other person or legal entity. The Licensee may not make available "
        sText &= "the Software for use by one or more third parties." & vbNewLine
        sText &= "6. The Software may not be modified, reverse-engineered, or de-compiled in any manner through "
        sText &= "current or future available technologies." & vbNewLine
        sText &= "7. Failure to comply with any of the terms and conditions of this EULA will be considered "
        sText &= "a material breach of this EULA. In such event, you must destroy all copies "
        sText &= "of the Software in your possession." & vbNewLine
        sText &= "8. The original purchase price paid by the Licensee will constitute the entire license fee "
        sText &= "and is the full consideration for this EULA." & vbNewLine
        sText &= "9. The Software basically handles numbers whose decimal delimiter is a point." & vbNewLine
        sText &= "10. The Software is designed for educational use by students and faculty of educational "
        sText &= "institutes, only." & vbNewLine
        sText &= "11. The Software may not be used for, or distributed to any party for, any commercial purpose." & vbNewLine
        sText &= "12. The Licensee may not modify the Software or create derivative works based upon "
        sText &= "the Software." & vbNewLine
        sText &= "13. The Licensee shall not use the Software to develop any product having "
        sText &= "the same primary function as the Software." & vbNewLine
        sText &= "14. The Software uses the dot(.) as the decimal separator. " & vbNewLine
        sText &= "15. As full-featured trial version of the Software is available for evaluation, "
        sText &= "the Vendor does not offer a return policy." & vbNewLine & vbNewLine

        txtEULA.Text = sText
    End Sub

    ''' <summary>
    ''' Unticking the box disables the inputs again but keeps any key already typed.
    ''' </summary>
    Private Sub chkAgree_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAgree.CheckedChanged
        If chkAgree.Checked Then
            TextBox1.Enabled = True
            TextBox2.Enabled = True
            TextBox3.Enabled = True
            OK_Button.Enabled = True
        Else
            TextBox1.Enabled = False
            TextBox2.Enabled = False
            TextBox3.Enabled = False
            OK_Button.Enabled = False
        End If
    End Sub
End Class
