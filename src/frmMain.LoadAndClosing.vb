Option Explicit On

Imports System.Drawing.Printing
Imports System.Resources

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '*******quit programme
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Application.Exit below raises this event once more (under Mono with no end); the first
        ' call, or the Exit menu, has already saved everything.
        If e.CloseReason = CloseReason.ApplicationExitCall Then Exit Sub
        ' Settings and data are saved first, while the data and result windows still hold their
        ' contents.
        makeLastData()
        makeLastSet()
        ' Application.Exit closes every remaining window, including the child windows frmDocu and
        ' frmCode.
        Application.Exit()

    End Sub

    '*******macht das Hauptfenster offen
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.CenterToScreen()

        ' MdiParent must be set before Show so both windows open inside the main window.
        frmDocu.MdiParent = Me
        frmCode.MdiParent = Me

        frmDocu.Show()
        frmCode.Show()

        ' open for first time the old settings
        readLastSet()
        ' open for first time the old data
        readLastData()

        sDocu = writePointOrComma()

        writeTheResults()

        ' This flag is set only after the old settings and data have been restored.
        bRealKey = True

    End Sub

    ''' <summary>
    ''' Detects whether the current culture writes a decimal comma by printing a number and reading
    ''' it back from the documentation window.
    ''' </summary>
    Private Sub checkDecimalSeparator()

        Dim d As Double
        Dim s As String = ""

        ' CStr uses the current culture, so 1.25 becomes "1,25" under a comma culture and "1.25"
        ' otherwise.
        d = 1.25

        sDocu = sDocu & CStr(d)

        writeTheResults()
        s = frmDocu.richText.Text
        ' Any comma in the window text sets the flag, and this method never sets it back to False.
        If InStr(s, ",") > 0 Then
            isDecimalComma = True
        End If
        ' The window is cleared so the test number does not stay in the results.
        frmDocu.richText.Text = ""

    End Sub

End Class
