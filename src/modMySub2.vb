Option Explicit On

Module modMySub2

    ' A line break for reports that build their text line by line.
    Public Const sCrLf As String = vbCrLf

    ''' <summary>
    ''' Gives the Data and Results windows back to the user when a dialog closes. It runs on OK,
    ''' Cancel and again on Disposed, so it only touches windows that are still open.
    ''' </summary>
    Public Sub activateOtherForms()
        Dim frm As Form
        For Each frm In Application.OpenForms
            If TypeOf frm Is frmCode Or TypeOf frm Is frmDocu Then frm.Enabled = True
        Next
    End Sub

    ''' <summary>
    ''' Fills sGroupShort with each group name cut to iLength characters, so a name fits its
    ''' column of a table header.
    ''' </summary>
    Public Sub makeShortGroupName(ByVal iLength As Integer)
        Dim i As Integer
        ReDim sGroupShort(iGroupSu)
        For i = 1 To iGroupSu
            sGroupShort(i) = Left(sGroupName(i), iLength)
        Next
    End Sub

End Module
