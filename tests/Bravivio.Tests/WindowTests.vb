''' <summary>The start, the File menu and the Data window's own menu.</summary>
Public Class WindowTests

    ''' <summary>
    ''' One temp file serves every test here; the assembly turns off test parallelization, so no two
    ''' tests write it at once.
    ''' </summary>
    Private Shared ReadOnly f As String = Path.Combine(Path.GetTempPath(), "bravivio-file.txt")

    ''' <summary>Saves through a Save dialog into a new file, so that no overwrite question comes.</summary>
    Private Shared Sub SaveAs(ByVal item As Func(Of ToolStripItem))
        ' Deleting first lets the wait below tell this save's write apart from a file left by an
        ' earlier step.
        File.Delete(f)
        ' Post, not Run: Invoke would block until the modal Save dialog closed, so AnswerDialog
        ' could never reach it.
        Ui.Post(Sub() item().PerformClick())
        Ui.AnswerDialog(f, "Save")
        ' The handler writes the file after its dialog closes; once the file has begun, the
        ' program's thread takes the next step only when the handler is done.
        Ui.WaitFor(Function() File.Exists(f) AndAlso New FileInfo(f).Length > 0)
        Ui.Run(Function() True)
    End Sub

    Private Shared Function DataText() As String
        Return Ui.Run(Function() Ui.Forms.frmCode.richText.Text)
    End Function

    <Fact>
    Public Sub FileMenuSavesDataAndResultsAndOpensData()
        Ui.Menu("[A] = { 1 2 3 4 10 }", Function(m) m.BasicToolStripMenuItem)
        SaveAs(Function() Ui.Forms.frmMain.SaveTheResultsToolStripMenuItem)
        Assert.Contains("Mean = 20 / 5 = 4", File.ReadAllText(f))
        SaveAs(Function() Ui.Forms.frmMain.SaveTheDataToolStripMenuItem)
        Assert.Equal("[A] = { 1 2 3 4 10 }", File.ReadAllText(f))
        ' After a save, the Data window's caption ends with the saved file's name.
        Assert.EndsWith("bravivio-file.txt", Ui.Run(Function() Ui.Forms.frmCode.Text))
        ' The file uses bare LF line breaks, and the check after opening expects the Data window
        ' to show them as CRLF.
        File.WriteAllText(f, "[B] = { 5 6 }" & vbLf & "[C] = { 7 8 }")
        Ui.Post(Sub() Ui.Forms.frmMain.OpenADataFileToolStripMenuItem.PerformClick())
        Ui.AnswerDialog(f, "Open")
        Assert.Equal("[B] = { 5 6 }" & vbCrLf & "[C] = { 7 8 }", DataText())
    End Sub

    <Fact>
    Public Sub DataWindowMenu()
        ' Default form instances are per thread, so the program's frmCode must be fetched on the
        ' program's thread.
        Dim code As frmCode = Ui.Run(Function() Ui.Forms.frmCode)
        Ui.Run(Sub() code.richText.Text = "[A] = { 1 2 }")
        SaveAs(Function() code.SaveTheDataToolStripMenuItem)
        Assert.Equal("[A] = { 1 2 }", File.ReadAllText(f))
        File.WriteAllText(f, "[B] = { 3 4 }")
        Ui.Post(Sub() code.OpenADataFileToolStripMenuItem.PerformClick())
        Ui.AnswerDialog(f, "Open")
        Assert.Equal("[B] = { 3 4 }", DataText())
        Ui.Run(Sub()
                   code.richText.Focus()
                   code.SelectAllToolStripMenuItem.PerformClick()
                   Assert.Equal("[B] = { 3 4 }", code.richText.SelectedText)
                   code.CopyToolStripMenuItem.PerformClick()
               End Sub)
        ' Clipboard calls need an STA thread, and the program's thread is one; the read repeats
        ' until the copied text shows up or 30 seconds pass.
        Ui.WaitFor(Function() Ui.Run(Function() Clipboard.GetText() = "[B] = { 3 4 }"))
        Ui.Run(Sub()
                   code.richText.Text = "x"
                   ' Putting the caret after "x" makes the paste append, giving "x" followed by
                   ' the copied text.
                   code.richText.SelectionStart = 1
                   code.PasteToolStripMenuItem.PerformClick()
               End Sub)
        Assert.Equal("x[B] = { 3 4 }", DataText())
        Ui.Post(Sub() code.FontsToolStripMenuItem.PerformClick())
        Dim dlg As Form = Ui.Modal()
        dlg.Invoke(New Action(Sub() Ui.Find(Of CheckBox)(dlg, "Underlined").Checked = True))
        Ui.AnswerDialog(Nothing, "OK")
        Assert.True(Ui.Run(Function() code.richText.Font.Underline))
    End Sub

    ''' <summary>Quits the program by a step of its own and waits until it has ended.</summary>
    Private Shared Sub Quit(ByVal quitting As Action(Of frmMain))
        Ui.Post(Sub() quitting(Ui.Forms.frmMain))
        ' Once frmMain is gone, the next Ui call starts the program again through Start, keeping
        ' the session files because appThread is already set.
        Ui.WaitFor(Function() Not Application.OpenForms.OfType(Of frmMain)().Any())
    End Sub

    <Fact>
    Public Sub ClosingSavesTheSessionAndTheNextStartReadsItBack()
        Ui.Run(Sub()
                   Ui.Forms.frmCode.richText.Text = "[A] = { 1 2 }" & vbCrLf & "[B] = { 3 4 }"
                   iDeci = 3
                   Ui.Forms.frmDocu.Width = 420
               End Sub)
        Quit(Sub(m) m.Close())
        Dim saved() As String = File.ReadAllLines(Application.StartupPath & "\mylastset.ini")
        ' The session file has 16 lines: index 2 holds the decimals (3 here), and index 9 the
        ' Results window width that the restart restores.
        Assert.Equal(16, saved.Length)
        Assert.Equal("3", saved(2))
        ' It is reset here so that the 3 checked below can only come from the session file, read
        ' back when DataText restarts the program.
        iDeci = 2
        Assert.Equal("[A] = { 1 2 }" & vbCrLf & "[B] = { 3 4 }", DataText())
        Assert.Equal(3, iDeci)
        Assert.Equal(saved(9), CStr(Ui.Run(Function() Ui.Forms.frmDocu.Width)))
        ' Set back to 2 on the program's thread, so later tests don't start with 3.
        Ui.Run(Sub() iDeci = 2)
    End Sub

    <Fact>
    Public Sub FileExitSavesTheData()
        Ui.Run(Sub() Ui.Forms.frmCode.richText.Text = "[C] = { 5 6 }")
        Quit(Sub(m) m.ExitToolStripMenuItem.PerformClick())
        ' File, Exit writes the Data window's text to mylastjob.ini.
        Assert.Equal("[C] = { 5 6 }", File.ReadAllText(Application.StartupPath & "\mylastjob.ini"))
    End Sub

End Class
