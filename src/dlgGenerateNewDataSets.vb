''' <summary>
''' Turns the loaded groups of data into derived data sets and appends them as text to the shared
''' sDocu report. Clicking OK copies the six checkboxes into Boolean flags and appends a title. It
''' then appends one section per checked transform in a fixed order (square, cube, pairwise product,
''' square root, cube root, natural log), whatever order the boxes were ticked in. Each section
''' reads the same shared arrays, all indexed from 1: iGroupSu groups, iElement(i) values in group
''' i, and dData(i, j). writeTheResults runs once every section is in sDocu, then the dialog closes
''' and focus moves to frmDocu.richText.
''' </summary>
Public Class dlgGenerateNewDataSets

    ' the list of variables to describe the properties
    Dim bSquare, bCube, bProduct, bSquareRoot, bCubeRoot, bNaturalLog As Boolean

    Private Sub dlgGenerateNewDataSets_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' set the parent of the current display to the mainform frmMain()
        Me.MdiParent = frmMain
        With Me
            ' Centres the dialog inside frmMain: with a main form 800 high and a dialog 300 high,
            ' Top becomes (800 - 300) / 2 = 250, and Left is worked the same way from the widths.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' sets Square checkbox as default
        CheckBoxSquare.Checked = True

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        ' gets out of the dialog box
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' readCheckBox must refresh the flags before the If tests below, and the title goes in
        ' first so it heads the sections; each generator only appends, so sections land in this
        ' call order.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        ' read checkBox
        readCheckBox()

        ' write title
        writeTitle()

        ' new data set from square
        If bSquare Then generateSquare()

        ' new data set from cube
        If bCube Then generateCube()

        ' new data set from product
        If bProduct Then generateProduct()

        ' new data set from square root
        If bSquareRoot Then generateSquareRoot()

        ' new data set from cube root
        If bCubeRoot Then generateCubeRoot()

        ' new data set from natural logarithm
        If bNaturalLog Then generateNaturalLog()

        ' write the results
        writeTheResults()

        ' get out of the dialog box
        Me.Close()

        ' focus on the frmDocu window
        frmDocu.richText.Focus()

    End Sub

    ''' <summary>
    ''' Every flag is overwritten on each call, so no choice from an earlier click carries over.
    ''' </summary>
    Private Sub readCheckBox()

        If CheckBoxSquare.Checked = True Then
            bSquare = True
        Else
            bSquare = False
        End If

        If CheckBoxCube.Checked = True Then
            bCube = True
        Else
            bCube = False
        End If

        If CheckBoxProduct.Checked = True Then
            bProduct = True
        Else
            bProduct = False
        End If

        If CheckBoxSquareRoot.Checked = True Then
            bSquareRoot = True
        Else
            bSquareRoot = False
        End If

        If CheckBoxCubeRoot.Checked = True Then
            bCubeRoot = True
        Else
            bCubeRoot = False
        End If

        If CheckBoxNaturalLog.Checked = True Then
            bNaturalLog = True
        Else
            bNaturalLog = False
        End If

    End Sub

    ''' <summary>
    ''' Writes the heading line and two empty lines; nothing already in sDocu is cleared, so each
    ''' run of OK adds a new report after any earlier text.
    ''' </summary>
    Private Sub writeTitle()

        Dim sDocuSub As String = ""

        sDocuSub = sDocuSub & "NEW DATA SETS FROM THE ORIGINAL DATA SETS" & vbCrLf
        sDocuSub = sDocuSub & vbCrLf
        sDocuSub = sDocuSub & vbCrLf

        sDocu = sDocu & sDocuSub

    End Sub

    Private Sub generateSquare()

        Dim sDocuSub As String = ""
        Dim i, j As Integer

        sDocuSub = sDocuSub & "*** Square ***" & vbCrLf
        sDocuSub = sDocuSub & vbCrLf

        ' One line per group: group A holding 1 and 2 gives "A ^ 2 = { ", then writeDD(1), a
        ' space, writeDD(4), then " }" and a blank line, because the space goes only between
        ' values and the brace only after the last one.
        For i = 1 To iGroupSu
            sDocuSub = sDocuSub & sGroupName(i) & " ^ 2 = { "
            For j = 1 To iElement(i)
                sDocuSub = sDocuSub & writeDD(dData(i, j) ^ 2)
                If j < iElement(i) Then
                    sDocuSub = sDocuSub & " "
                Else
                    sDocuSub = sDocuSub & " }" & vbCrLf
                    sDocuSub = sDocuSub & vbCrLf
                End If
            Next
        Next

        sDocuSub = sDocuSub & vbCrLf

        sDocu = sDocu & sDocuSub

    End Sub

    Private Sub generateCube()

        Dim sDocuSub As String = ""
        Dim i, j As Integer

        sDocuSub = sDocuSub & "*** Cube ***" & vbCrLf
        sDocuSub = sDocuSub & vbCrLf

        For i = 1 To iGroupSu
            sDocuSub = sDocuSub & sGroupName(i) & " ^ 3 = { "
            For j = 1 To iElement(i)
                sDocuSub = sDocuSub & writeDD(dData(i, j) ^ 3)
                If j < iElement(i) Then
                    sDocuSub = sDocuSub & " "
                Else
                    sDocuSub = sDocuSub & " }" & vbCrLf
                    sDocuSub = sDocuSub & vbCrLf
                End If
            Next
        Next

        sDocuSub = sDocuSub & vbCrLf

        sDocu = sDocu & sDocuSub

    End Sub

    Private Sub generateProduct()

        Dim sDocuSub As String = ""
        Dim i, j, m, n As Integer

        sDocuSub = sDocuSub & "*** Product ***" & vbCrLf
        sDocuSub = sDocuSub & vbCrLf

        ' Each pair of groups with i < j is multiplied once, so 3 groups give the pairs (1,2),
        ' (1,3) and (2,3); with fewer than two groups the loop does not run and only the heading
        ' is written.
        For i = 1 To (iGroupSu - 1)
            For j = (i + 1) To iGroupSu
                sDocuSub = sDocuSub & sGroupName(i) & " * " & sGroupName(j) & " = { "
                ' Values are multiplied position by position only up to the shorter group: sizes 3
                ' and 5 give n = 3, and the last two values of the longer group are left out.
                n = iElement(i)
                If iElement(j) < n Then
                    n = iElement(j)
                End If
                For m = 1 To n
                    sDocuSub = sDocuSub & writeDD(dData(i, m) * dData(j, m))
                    If m < n Then
                        sDocuSub = sDocuSub & " "
                    Else
                        sDocuSub = sDocuSub & " }" & vbCrLf
                        sDocuSub = sDocuSub & vbCrLf
                    End If
                Next
            Next
        Next

        sDocuSub = sDocuSub & vbCrLf

        sDocu = sDocu & sDocuSub

    End Sub

    Private Sub generateSquareRoot()

        Dim sDocuSub As String = ""
        Dim i, j As Integer

        sDocuSub = sDocuSub & "*** Square root ***" & vbCrLf
        sDocuSub = sDocuSub & vbCrLf

        For i = 1 To iGroupSu
            sDocuSub = sDocuSub & sGroupName(i) & " ^ 0.5 = { "
            For j = 1 To iElement(i)
                ' Zero is allowed here, but a negative value prints n/a in place of a number and
                ' still keeps its slot in the list.
                If dData(i, j) >= 0 Then
                    sDocuSub = sDocuSub & writeDD(dData(i, j) ^ 0.5)
                Else
                    sDocuSub = sDocuSub & "n/a"
                End If
                If j < iElement(i) Then
                    sDocuSub = sDocuSub & " "
                Else
                    sDocuSub = sDocuSub & " }" & vbCrLf
                    sDocuSub = sDocuSub & vbCrLf
                End If
            Next
        Next

        sDocuSub = sDocuSub & vbCrLf

        sDocu = sDocu & sDocuSub

    End Sub

    Private Sub generateCubeRoot()

        Dim sDocuSub As String = ""
        Dim i, j As Integer

        sDocuSub = sDocuSub & "*** Cube root ***" & vbCrLf
        sDocuSub = sDocuSub & vbCrLf

        For i = 1 To iGroupSu
            sDocuSub = sDocuSub & sGroupName(i) & " ^ (1/3) = { "
            For j = 1 To iElement(i)
                ' Unlike the square root, no sign test is made here; every value, negatives
                ' included, goes through cubeRoot.
                sDocuSub = sDocuSub & writeDD(cubeRoot(dData(i, j)))
                If j < iElement(i) Then
                    sDocuSub = sDocuSub & " "
                Else
                    sDocuSub = sDocuSub & " }" & vbCrLf
                    sDocuSub = sDocuSub & vbCrLf
                End If
            Next
        Next

        sDocuSub = sDocuSub & vbCrLf

        sDocu = sDocu & sDocuSub

    End Sub


    Private Sub generateNaturalLog()

        Dim sDocuSub As String = ""
        Dim i, j As Integer

        sDocuSub = sDocuSub & "*** Natural logarithm ***" & vbCrLf
        sDocuSub = sDocuSub & vbCrLf

        For i = 1 To iGroupSu
            sDocuSub = sDocuSub & "Ln(" & sGroupName(i) & ") = { "
            For j = 1 To iElement(i)
                ' The logarithm needs a strictly positive value, so zero and negatives both print
                ' n/a.
                If dData(i, j) > 0 Then
                    sDocuSub = sDocuSub & writeDD(Math.Log(dData(i, j)))
                Else
                    sDocuSub = sDocuSub & "n/a"
                End If
                If j < iElement(i) Then
                    sDocuSub = sDocuSub & " "
                Else
                    sDocuSub = sDocuSub & " }" & vbCrLf
                    sDocuSub = sDocuSub & vbCrLf
                End If
            Next
        Next

        sDocuSub = sDocuSub & vbCrLf

        sDocu = sDocu & sDocuSub

    End Sub

End Class
