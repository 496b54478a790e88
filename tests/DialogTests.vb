<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test plays the calling program: it calls the wrappers from its own thread and keeps
''' pumping messages (Application.DoEvents) while it waits, as a program's UI thread does.
''' </summary>
Public Class DialogTests

    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not condition()
            If watch.ElapsedMilliseconds > 10000 Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return True
    End Function

    <Fact>
    Public Sub ProcessDialogOpensWithTitleAndMessage()
        Dim p As New progressx.processThread
        p.Show("Copying", "Backup")
        Assert.True(WaitFor(AddressOf p.is_form_progress_open))
        Assert.Equal("Backup", p.get_form().Text)
        Assert.Equal("Copying", p.get_form().Controls("lblMensaje").Text)
        p.Close_direct()
        Assert.True(WaitFor(Function() Not p.is_form_progress_open()))
    End Sub

End Class
