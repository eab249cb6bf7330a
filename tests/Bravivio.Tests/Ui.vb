Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts Bravivio as its own start does (My.Application.Run, whose OnCreateMainForm makes frmMain
''' the main form) on a thread of its own, and runs every step of a test on that thread, where
''' the program's default forms (frmCode, frmDocu, the dialogs) live.
''' </summary>
Module Ui

    Private main As frmMain
    Private appThread As Thread

    ''' <summary>The program's forms, as its own code names them.</summary>
    Public ReadOnly Property Forms() As Global.Bravivio.My.MyProject.MyForms
        Get
            Return Global.Bravivio.My.MyProject.Forms
        End Get
    End Property

    Public Sub Start()
        If main IsNot Nothing AndAlso Not main.IsDisposed Then Exit Sub
        If appThread Is Nothing Then
            ' The first start of a run is a first start of the program: no saved session.
            File.Delete(Application.StartupPath & "\mylastset.ini")
            File.Delete(Application.StartupPath & "\mylastjob.ini")
        End If
        main = Nothing
        ' A restart waits for its own frmMain_Load: the flag is still set from the run before.
        bRealKey = False
        appThread = New Thread(Sub() Global.Bravivio.My.MyProject.Application.Run(New String() {}))
        appThread.SetApartmentState(ApartmentState.STA)
        appThread.IsBackground = True
        appThread.Start()
        main = WaitFor(Function() Application.OpenForms.OfType(Of frmMain)().FirstOrDefault(Function(f) f.IsHandleCreated AndAlso f.Visible))
        ' frmMain_Load sets bRealKey last: the windows are ready then.
        WaitFor(Function() Run(Function() bRealKey))
    End Sub

    Public Sub Run(ByVal a As Action)
        Start()
        main.Invoke(a)
    End Sub

    Public Function Run(Of T)(ByVal f As Func(Of T)) As T
        Start()
        Return CType(main.Invoke(f), T)
    End Function

    ''' <summary>Runs a step that opens a modal window, and returns at once.</summary>
    Public Sub Post(ByVal a As Action)
        Start()
        main.BeginInvoke(a)
    End Sub

    Public Function WaitFor(Of T)(ByVal f As Func(Of T)) As T
        Dim limit As Date = Date.Now.AddSeconds(30)
        Do
            Dim v As T = f()
            If v IsNot Nothing AndAlso Not v.Equals(False) Then Return v
            Thread.Sleep(50)
        Loop Until Date.Now > limit
        Throw New TimeoutException()
    End Function

    ''' <summary>
    ''' Puts data in the Data window, empties the Results window and clicks a menu item of
    ''' frmMain, as the user does.
    ''' </summary>
    Public Sub Menu(ByVal data As String, ByVal item As Func(Of frmMain, ToolStripItem))
        Run(Sub()
                Forms.frmCode.richText.Text = data
                Forms.frmDocu.richText.Text = ""
                item(main).PerformClick()
            End Sub)
    End Sub

    ''' <summary>The text of the Results window.</summary>
    Public Function Results() As String
        Return Run(Function() Forms.frmDocu.richText.Text)
    End Function

    ''' <summary>
    ''' Answers the modal dialog (file or font) that a step posted with Post: types the file name,
    ''' if one is given, and clicks the button (Open, Save or OK).
    ''' </summary>
    Public Sub AnswerDialog(ByVal fileName As String, ByVal button As String)
        Dim dlg As Form = Modal()
        dlg.Invoke(New Action(Sub()
                                  If fileName IsNot Nothing Then
                                      dlg.Controls.OfType(Of ComboBox)().First(Function(c) Not c.Text.Contains("(*.")).Text = fileName
                                  End If
                                  Find(Of Button)(dlg, button).PerformClick()
                              End Sub))
        WaitFor(Function() dlg.IsDisposed OrElse Not dlg.Visible)
    End Sub

    ''' <summary>The modal window that is open now (a file, font or message dialog).</summary>
    Public Function Modal() As Form
        Return WaitFor(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible))
    End Function

    ''' <summary>Finds a control of a window by its type and text, at any depth.</summary>
    Public Function Find(Of T As Control)(ByVal parent As Control, Optional ByVal text As String = Nothing) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso (text Is Nothing OrElse c.Text = text) Then Return CType(c, T)
            Dim inner As T = Find(Of T)(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

End Module
