Public Class dlgRearrange
    ''' <summary>
    ''' Values per output line, with 0 meaning each group's values all go on one line.
    ''' OK_Button_Click uses it to choose a layout, and the many-line arrangers use it as the Mod
    ''' divisor, which is never 0 there because that case is routed to the one-line arrangers.
    ''' </summary>
    Dim iNoDataInLine As Integer
    ''' <summary>
    ''' isSorting takes values from dDataSorted instead of dData; isReverse walks each group from
    ''' its last element to its first.
    ''' </summary>
    Dim isSorting, isReverse As Boolean
    ''' <summary>
    ''' Set by readDelimiter, so it always ends with one space.
    ''' </summary>
    Dim cDelimiter As String
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Cancel empties sDocu, while OK appends to it.
        sDocu = ""
        Close()
    End Sub

    Private Sub dlgRearrange_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Close on either button disposes this MDI child, so activateOtherForms runs here a second
        ' time on those paths.
        activateOtherForms()
    End Sub

    Private Sub dlgRearrange_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MdiParent = frmMain
        With Me
            ' Centres the dialog in frmMain: for example, frmMain 800 wide and the dialog 400 wide
            ' gives Left = 200.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        activateOtherForms()
        ' The three reads must come first because the arrangers depend on the fields they set, and
        ' writeTheResults must follow the arranger that appended to sDocu.
        readHowManyDataInLine()
        readDelimiter()
        readCheckOrNot()
        ' Four layouts: forward or reverse order, each either on one line or wrapped.
        If isReverse = False Then
            If iNoDataInLine = 0 Then
                arrangeDataInOneLine()
            Else
                arrangeDataInManyLine()
            End If
        Else
            If iNoDataInLine = 0 Then
                arrangeDataInOneLineReverse()
            Else
                arrangeDataInManyLineReverse()
            End If
        End If
        writeTheResults()
        Close()
        frmDocu.richText.Focus()
    End Sub
    '########## All sub below
    Private Sub readHowManyDataInLine()
        If IsNumeric(txtHowManyDataInLine.Text) Then
            ' Int rounds down, so "3.7" gives 3 and "-2.5" gives -3, which the next line turns
            ' into 0.
            iNoDataInLine = Int(Val(txtHowManyDataInLine.Text))
        Else
            iNoDataInLine = 0   'default if no data in line = to end all data in ONE line
        End If
        If iNoDataInLine < 0 Then iNoDataInLine = 0 'if negative = error, then go ONE line
    End Sub
    Private Sub readDelimiter()
        Dim temp As String
        temp = txtDelimiter.Text
        ' Numeric or blank text falls back to one space; any other text is trimmed and followed by
        ' a space, so "," becomes ", ".
        If IsNumeric(temp) = True Then
            temp = " "  'default, separ the value by ONE space
        ElseIf Len(Trim(temp)) = 0 Then     'nothing in txtDelimiter
            temp = " "
        Else
            temp = Trim(temp) & " "
        End If
        cDelimiter = temp
    End Sub
    Private Sub readCheckOrNot()
        If chkSort.Checked = True Then
            isSorting = True
        Else
            isSorting = False
        End If
        If chkReverse.Checked = True Then
            isReverse = True
        Else
            isReverse = False
        End If
    End Sub
    Private Sub arrangeDataInOneLine()
        Dim temp As String = ""
        Dim i, X As Integer
        For X = 1 To iGroupSu
            ' Each group becomes "[name] = { v1, v2 }" followed by a blank line, with groups and
            ' elements indexed from 1.
            temp = temp & "[" & sGroupName(X) & "] = { "
            For i = 1 To iElement(X)
                If isSorting = False Then   'NOT SORT
                    temp = temp & wDD(dData(X, i))
                Else        'SORT
                    temp = temp & wDD(dDataSorted(X, i))
                End If
                ' The delimiter goes only between values, never after the last one.
                If i < iElement(X) Then temp = temp & cDelimiter
            Next
            temp = temp & " }" & vbCrLf & vbCrLf
        Next
        ' The result is appended to any existing sDocu rather than replacing it.
        sDocu = sDocu & temp
    End Sub
    Private Sub arrangeDataInManyLine()
        Dim temp As String = ""
        Dim i, X As Integer
        For X = 1 To iGroupSu
            temp = temp & "[" & sGroupName(X) & "] = { "
            For i = 1 To iElement(X)
                If isSorting = False Then   'NOT SORT
                    temp = temp & wDD(dData(X, i))
                Else        'SORT
                    temp = temp & wDD(dDataSorted(X, i))
                End If
                If i < iElement(X) Then
                    temp = temp & cDelimiter
                    ' The break follows the delimiter after every iNoDataInLine-th value except
                    ' the last. With 5 values and 2 per line, breaks come after values 2 and 4;
                    ' with 4 values, the break comes only after value 2.
                    If i Mod iNoDataInLine = 0 Then temp = temp & vbCrLf
                End If
            Next
            temp = temp & " }" & vbCrLf & vbCrLf
        Next
        sDocu = sDocu & temp
    End Sub
    Private Sub arrangeDataInOneLineReverse()
        Dim temp As String = ""
        Dim i, X, K As Integer
        For X = 1 To iGroupSu
            temp = temp & "[" & sGroupName(X) & "] = { "
            For i = 1 To iElement(X)
                ' K mirrors i: with 4 elements, i=1 gives K=4 and i=4 gives K=1.
                K = iElement(X) - i + 1
                If isSorting = False Then   'NOT SORT
                    temp = temp & wDD(dData(X, K))
                Else        'SORT
                    temp = temp & wDD(dDataSorted(X, K))
                End If
                If i < iElement(X) Then temp = temp & cDelimiter
            Next
            temp = temp & " }" & vbCrLf & vbCrLf
        Next
        sDocu = sDocu & temp
    End Sub
    Private Sub arrangeDataInManyLineReverse()
        Dim temp As String = ""
        Dim i, X, K As Integer
        For X = 1 To iGroupSu
            temp = temp & "[" & sGroupName(X) & "] = { "
            For i = 1 To iElement(X)
                K = iElement(X) - i + 1
                If isSorting = False Then   'NOT SORT
                    temp = temp & wDD(dData(X, K))
                Else        'SORT
                    temp = temp & wDD(dDataSorted(X, K))
                End If
                If i < iElement(X) Then
                    temp = temp & cDelimiter
                    ' Mod counts output position i, not K, so wrapping falls at the same places as
                    ' in the forward layout.
                    If i Mod iNoDataInLine = 0 Then temp = temp & vbCrLf
                End If
            Next
            temp = temp & " }" & vbCrLf & vbCrLf
        Next
        sDocu = sDocu & temp
    End Sub
End Class
