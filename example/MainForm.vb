''' <summary>
''' Plays the calling program: from its own UI thread, which keeps pumping messages, it drives each
''' of the three dialogs in turn through their public calls, then closes, and the program exits.
''' </summary>
Public Class MainForm
    Inherits Form

    Public Sub New()
        Me.Text = "progressx example"
        Me.Controls.Add(New Label With {.Text = "Shows the three progressx dialogs in turn.", .AutoSize = True, .Location = New Point(12, 12)})
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        CopyFiles()
        WaitForTheDialogToClose()
        ImportRows()
        WaitForTheDialogToClose()
        ShowSplash()
        WaitForTheDialogToClose()
        Me.Close()
    End Sub

    ''' <summary>Waits as a program does while it works: its messages keep being pumped.</summary>
    Private Sub Work(ByVal milliseconds As Integer)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Under Mono a modal dialog disables every form, the caller's too, until it has closed, and a
    ''' disabled form ignores Close.
    ''' </summary>
    Private Sub WaitForTheDialogToClose()
        While Not Me.Enabled
            Work(50)
        End While
    End Sub

    Private Sub CopyFiles()
        Dim p As New progressx.processThread
        p.Show("Preparing...", "Copying files", Me)
        p.set_form_focus(Me)
        Work(500)
        For i As Integer = 1 To 10
            If p.UPDATE_MESSAGE_cancel_x2("Copying file " & i & " of 10") Then Exit For
            Work(400)
        Next
        p.Close()
    End Sub

    Private Sub ImportRows()
        Dim p As New progressx.Progressth2
        p.Show("Starting...", "Importing rows")
        p.setMAXrogss(20)
        Work(500)
        For i As Integer = 1 To 20
            If p.setValProgss(i, "Row " & i & " of 20") Then Exit For
            Work(200)
        Next
        p.Close()
    End Sub

    Private Sub ShowSplash()
        Dim logo As New Bitmap(395, 297)
        Using g As Graphics = Graphics.FromImage(logo)
            g.Clear(Color.SteelBlue)
            g.FillEllipse(Brushes.Orange, 150, 20, 95, 95)
        End Using
        Dim p As New progressx.progressindex(logo, "progressx", "Loading the example...")
        p.Show("Starting", "Welcome")
        For Each message As String In {"Reading settings", "Opening data", "Ready"}
            p.UPDATE_MESSAGE_cancel(message)
            Work(800)
        Next
        p.Close()
    End Sub
End Class
