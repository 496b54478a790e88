<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test plays the calling program: it calls the wrappers from its own thread and keeps
''' pumping messages (Application.DoEvents) while it waits, as a program's UI thread does.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' Polls the condition every 20 ms and pumps messages between checks, so windows on this thread
    ''' keep working while it waits. It returns False after more than 10 seconds, and callers pass
    ''' that to Assert.True, so a hang fails the test instead of blocking it.
    ''' </summary>
    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not condition()
            If watch.ElapsedMilliseconds > 10000 Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return True
    End Function

    ''' <summary>The open dialog of type T, once it is on screen.</summary>
    Private Shared Function OpenDialog(Of T As Form)() As T
        Dim found As T = Nothing
        ' The lambda assigns found on each poll, so once the wait succeeds it holds the matching
        ' form. Requiring Visible and a created handle lets callers Invoke on it and read its
        ' controls.
        Assert.True(WaitFor(Function()
                                found = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                Return found IsNot Nothing AndAlso found.Visible AndAlso found.IsHandleCreated
                            End Function))
        Return found
    End Function

    ''' <summary>Shows a process dialog and waits until it is on screen.</summary>
    Private Shared Function ShowProcess(ByVal message As String, ByVal title As String, Optional ByVal width As Integer = 0) As processThread
        Dim p As New processThread
        p.Show(message, title, Nothing, width, 0)
        ' Waits until the wrapper reports its form open and that form has a handle, so later
        ' Invoke calls and control lookups don't run before the dialog exists.
        Assert.True(WaitFor(Function() p.is_form_progress_open() AndAlso p.get_form().IsHandleCreated))
        Return p
    End Function

    Private Shared Function Label(ByVal f As Form, ByVal name As String) As String
        ' The string indexer returns Nothing for an unknown name, so a wrong name fails here with
        ' a NullReferenceException.
        Return f.Controls(name).Text
    End Function

    Private Shared Sub ClickCancel(ByVal f As Form)
        ' Invoke runs PerformClick on the dialog's own thread, as a user's click would. The wait
        ' then requires that cancelling disposes the dialog.
        f.Invoke(New MethodInvoker(AddressOf CType(f.Controls("Button_cancelx"), Button).PerformClick))
        Assert.True(WaitFor(Function() f.IsDisposed))
    End Sub

    <Fact>
    Public Sub ProcessDialogOpensWithTitleAndMessage()
        Dim p As processThread = ShowProcess("Copying", "Backup")
        ' The title becomes the form's Text, and the message becomes the lblMensaje label.
        Assert.Equal("Backup", p.get_form().Text)
        Assert.Equal("Copying", Label(p.get_form(), "lblMensaje"))
        p.Close_direct()
        Assert.True(WaitFor(Function() Not p.is_form_progress_open()))
    End Sub

    <Fact>
    Public Sub ProcessDialogUpdatesAndCloses()
        Dim p As processThread = ShowProcess("Step 1", "Work", 400)
        ' A width above 0 sets the width; a height of 0 keeps frmProcess's own.
        Assert.Equal(New Size(400, New frmProcess().Height), p.get_form().Size)
        ' False means not cancelled, and the new text lands in lblMensaje.
        Assert.False(p.UPDATE_MESSAGE_cancel_x2("Step 2"))
        Assert.Equal("Step 2", Label(p.get_form(), "lblMensaje"))
        p.Close()
        Assert.True(WaitFor(Function() Not p.is_form_progress_open()))
        ' A Close right after Show, before the dialog's window exists, closes it too.
        Dim quick As New processThread
        ' There is no wait after Show here, so Close can arrive before the window exists. Disposal
        ' is checked through get_form.
        quick.Show("Step 1", "Work")
        quick.Close()
        Assert.True(WaitFor(Function() quick.get_form().IsDisposed))
    End Sub

    <Fact>
    Public Sub ProcessDialogCancelStopsTheMessages()
        Dim focus As New Form
        ' Shown so it has a handle before set_form_focus receives it. It is closed after the loop.
        focus.Show()
        ' The same checks run twice: once cancelling through the dialog's button, once through
        ' cancelx on the wrapper.
        For Each byButton As Boolean In {True, False}
            Dim p As processThread = ShowProcess("Step 1", "Work")
            p.set_form_focus(focus)
            ' Kept before cancelling, because the label's text is read after the dialog has gone.
            Dim message As Control = p.get_form().Controls("lblMensaje")
            If byButton Then ClickCancel(p.get_form()) Else p.cancelx()
            Assert.True(WaitFor(Function() Not p.is_form_progress_open()))
            ' After a cancel, the call reports True and leaves the label at "Step 1".
            Assert.True(p.UPDATE_MESSAGE_cancel_x2("Step 2"))
            Assert.Equal("Step 1", message.Text)
        Next
        focus.Close()
    End Sub

    ''' <summary>Needs the user32 stand-in from stubs/ on LD_LIBRARY_PATH.</summary>
    <Fact>
    Public Sub DraggingTheProcessDialogByItsMessageKeepsItWorking()
        Dim p As processThread = ShowProcess("Step 1", "Work")
        Dim message As Control = p.get_form().Controls("lblMensaje")
        Dim onMouseDown As Reflection.MethodInfo = GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' OnMouseDown is protected, so reflection calls it on the label's thread with a left press
        ' at (5, 5). The dialog must then stay open and keep accepting messages.
        message.Invoke(New MethodInvoker(Sub() onMouseDown.Invoke(message, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})))
        Assert.True(p.is_form_progress_open())
        Assert.False(p.UPDATE_MESSAGE_cancel_x2("Step 2"))
        p.Close()
        Assert.True(WaitFor(Function() Not p.is_form_progress_open()))
    End Sub

    <Fact>
    Public Sub ProgressDialogTakesMaximumValuesAndMessages()
        Dim p As New Progressth2
        p.Show("Starting", "Import")
        ' Found through Application.OpenForms rather than through the wrapper.
        Dim f As frmprogress = OpenDialog(Of frmprogress)()
        Assert.Equal("Import", f.Text)
        Assert.Equal("Starting", Label(f, "lblMensaje"))
        Dim setOnItsThread As Boolean = False
        ' InvokeRequired is False only on the dialog's thread, so this records where the text
        ' change ran.
        AddHandler f.Controls("lblMensaje").TextChanged, Sub() setOnItsThread = Not f.InvokeRequired
        p.setMAXrogss(10)
        Assert.False(p.setValProgss(4, "Row 4"))
        Assert.True(setOnItsThread)
        ' A value above the maximum keeps the bar's old value.
        Assert.False(p.setValProgss(11))
        Dim bar As ProgressBar = CType(f.Controls("ProgressBar1"), ProgressBar)
        Assert.Equal(10, bar.Maximum)
        Assert.Equal(4, bar.Value)
        Assert.Equal("Row 4", Label(f, "lblMensaje"))
        p.Close()
        Assert.True(WaitFor(Function() f.IsDisposed))
    End Sub

    <Fact>
    Public Sub ProgressDialogCancelStopsTheUpdates()
        Dim p As New Progressth2
        p.Show("Starting")
        Dim f As frmprogress = OpenDialog(Of frmprogress)()
        Dim message As Control = f.Controls("lblMensaje")
        Dim bar As ProgressBar = CType(f.Controls("ProgressBar1"), ProgressBar)
        ClickCancel(f)
        ' Once cancelled, both calls return True and change nothing: the label keeps "Starting"
        ' and the bar stays at 0.
        Assert.True(p.setValProgss(5, "Row 5"))
        Assert.True(p.UPDATE_MESSAGE_cancel("Row 6"))
        Assert.Equal("Starting", message.Text)
        Assert.Equal(0, bar.Value)
    End Sub

    <Fact>
    Public Sub SplashShowsLogoAndCaptionsAndCloses()
        Dim logo As New Bitmap(8, 8)
        Dim p As New progressindex(logo, "Center", "Bottom")
        p.Show("Starting", "Splash")
        Dim f As INDEXopen1 = OpenDialog(Of INDEXopen1)()
        ' Same, not Equal: the passed bitmap instance itself becomes the background.
        Assert.Same(logo, f.BackgroundImage)
        Assert.Equal("Splash", f.Text)
        Assert.Equal("Center", Label(f, "Label_center"))
        Assert.Equal("Bottom", Label(f, "Label_bottom"))
        Assert.False(p.UPDATE_MESSAGE_cancel("Loading data"))
        Assert.Equal("Loading data", f.MESSAGE)
        p.canCel_progress()
        ' After canCel_progress, updates return True and MESSAGE keeps "Loading data".
        Assert.True(p.UPDATE_MESSAGE_cancel("Ignored"))
        Assert.Equal("Loading data", f.MESSAGE)
        p.Close()
        Assert.True(WaitFor(Function() f.IsDisposed))
    End Sub

    <Fact>
    Public Sub UserControlCanBePlacedOnAForm()
        Dim host As New Form
        Dim control As New UserControl1
        host.Controls.Add(control)
        host.Show()
        ' Adding the control to a shown host creates its handle.
        Assert.True(control.IsHandleCreated)
        host.Close()
    End Sub

End Class
