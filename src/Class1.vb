' Two wrappers show a progress form on its own background thread and let worker code send it
' messages, progress values and a cancel flag. Show builds the form, hooks its Disposed event and
' starts a thread whose ShowDialog call keeps the form's message loop on that thread. Close, the
' update methods and setValProgssddd then reach that form through the shared field f. The
' cancelled flag is set only by canCel_progress and read by the update functions, which stop
' forwarding once it is set and return it so a caller's loop can stop. Exceptions are caught and
' ignored throughout.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing


Public Class progressindex

    Private t As Thread
    ''' <summary>
    ''' Form created by Show. Until Show runs it is Nothing, so calling Close or an update method
    ''' first raises an exception that the method's Try block discards.
    ''' </summary>
    Dim f As INDEXopen1
    Private first_message As String = ""
    ''' <summary>
    ''' Once True, UPDATE_MESSAGE_cancel no longer touches the form and returns True.
    ''' </summary>
    Dim cancelled As Boolean = False


    <DllImport("User32.dll")> _
    Private Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As IntPtr

    End Function

    <DllImport("User32.dll")> _
    Private Shared Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As IntPtr
    End Function

    Dim message_thread As Thread
    Dim last_message As String = ""
    Dim title As String = "Loading..."
    Dim logo As Image = Nothing
    ''' <summary>
    ''' Copied into the form's center and bottom labels each time Show builds a form.
    ''' </summary>
    Dim title_center As String = ""
    Dim title_bottom As String = ""

    Public Sub New(ByVal logox As Image, ByVal str_title_center As String, ByVal str_title_bottom As String)
        logo = logox
        title_center = str_title_center
        title_bottom = str_title_bottom
    End Sub

    ''' <summary>
    ''' Each call builds a new form and a new thread, replacing f and t. The title and first message
    ''' go into fields because showForm, the thread's entry point, takes no arguments.
    ''' </summary>
    Public Sub Show(ByVal message As String, Optional ByVal titlexx As String = "Loading...")
        Try
            title = titlexx
            first_message = message
            f = New INDEXopen1
            If Not logo Is Nothing Then f.BackgroundImage = logo
            f.Label_center.Text = title_center
            f.Label_bottom.Text = title_bottom
            ' When the form is disposed, formDisposed brings the application's main window back to
            ' the front.
            AddHandler f.Disposed, AddressOf Me.formDisposed
            t = New Thread(AddressOf showForm)
            t.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub formDisposed(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Looks up processes with this assembly's name. When there is exactly one, it brings
            ' that process's main window forward and shows it with command 8.
            Dim aProcesses As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcessesByName(My.Application.Info.AssemblyName)
            If aProcesses.Length = 1 Then
                Dim i As Integer = 0
                If aProcesses(0).MainWindowHandle = 0 Then
                    i = 1
                End If
                SetForegroundWindow(aProcesses(i).MainWindowHandle)
                ShowWindow(aProcesses(i).MainWindowHandle, 8)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Close()
        Try
            ' The form does the closing itself: the flag is set, and Timer1 is started through
            ' BeginInvoke, which queues the start on the form's own thread rather than the
            ' caller's.
            f.TIMERON = True
            f.BeginInvoke(New MethodInvoker(AddressOf f.Timer1.Start))
        Catch ex As Exception

        End Try

    End Sub

    Private Sub showForm()
        Try
            ' Runs on thread t, so the modal loop blocks that thread and not the caller of Show.
            f.ShowDialog(title, first_message, Me)
        Catch ex As Exception
        End Try
    End Sub


    Public Sub canCel_progress()
        cancelled = True
    End Sub

    Public Sub UPDATE_MESSAGE()
        Try
            f.update_msg(last_message)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Example: after canCel_progress, UPDATE_MESSAGE_cancel("Step 2") leaves last_message
    ''' unchanged and returns True.
    ''' </summary>
    Public Function UPDATE_MESSAGE_cancel(ByVal str As String) As Boolean
        If cancelled = False Then
            Try
                last_message = str
                UPDATE_MESSAGE()
            Catch ex As Exception

            End Try
        End If

        Return cancelled
    End Function

    Public Sub star_threadxxMSGF()

        ' Sends whatever last_message holds when the thread runs, so the caller is not held up.
        message_thread = New Thread(AddressOf UPDATE_MESSAGE)
        message_thread.Start()

    End Sub

End Class


''' <summary>
''' Same pattern as progressindex, plus a progress bar whose value and maximum can also be set.
''' </summary>
Public Class Progressth2
    Private t, value_thread As Thread
    Dim message_thread As Thread
    Private f As frmprogress
    Private first_message As String = ""
    Private progress_value As Integer = 0
    Dim cancelled As Boolean = False
    Dim last_message As String = ""
    Dim title As String = "Loading..."


    <DllImport("User32.dll")> _
    Private Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As IntPtr

    End Function

    <DllImport("User32.dll")> _
    Private Shared Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As IntPtr
    End Function

    Public Sub Show(ByVal message As String, Optional ByVal titlexx As String = "Loading...")
        Try
            title = titlexx
            first_message = message
            f = New frmprogress
            AddHandler f.Disposed, AddressOf Me.formDisposed
            t = New Thread(AddressOf showForm)
            t.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub formDisposed(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim aProcesses As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcessesByName(My.Application.Info.AssemblyName)
            If aProcesses.Length = 1 Then
                Dim i As Integer = 0
                If aProcesses(0).MainWindowHandle = 0 Then
                    i = 1
                End If
                SetForegroundWindow(aProcesses(i).MainWindowHandle)
                ShowWindow(aProcesses(i).MainWindowHandle, 8)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Close()
        Try
            f.TIMERON = True
            f.BeginInvoke(New MethodInvoker(AddressOf f.Timer1.Start))
        Catch ex As Exception
        End Try

    End Sub

    Private Sub showForm()
        Try
            f.ShowDialog(title, first_message, Me)
        Catch ex As Exception

        End Try
    End Sub

    Public Function setValProgss(ByVal II As Integer) As Boolean
        If cancelled = False Then
            Try
                progress_value = II
                setValProgssddd()
            Catch ex As Exception
            End Try
        End If
        Return cancelled
    End Function

    ''' <summary>
    ''' Updates the message before the value. Both steps are skipped once cancelled.
    ''' </summary>
    Public Function setValProgss(ByVal II As Integer, ByVal str As String) As Boolean
        If cancelled = False Then
            Try

                last_message = str
                UPDATE_MESSAGE()
                progress_value = II
                setValProgssddd()
            Catch ex As Exception
            End Try
        End If
        Return cancelled
    End Function

    Public Function UPDATE_MESSAGE_cancel(ByVal str As String) As Boolean
        If cancelled = False Then
            Try

                last_message = str
                UPDATE_MESSAGE()
            Catch ex As Exception
            End Try
        End If
        Return cancelled
    End Function

    Public Sub star_threadxx()
        ' Runs setValProgssddd on a separate thread. It sends the progress_value that is current
        ' when it runs.
        value_thread = New Thread(AddressOf setValProgssddd)
        value_thread.Start()
    End Sub

    Public Sub star_threadxxMSG()
        message_thread = New Thread(AddressOf UPDATE_MESSAGE)
        message_thread.Start()
    End Sub

    Private Sub UPDATE_MESSAGE()
        Try
            f.update_msg(last_message)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub canCel_progress()
        cancelled = True
    End Sub
    Public Sub setValProgssddd()
        Try
            ' When called from another thread, the method re-enters itself through Invoke, which
            ' waits until the form's thread has applied the value.
            If f.InvokeRequired Then
                f.Invoke(New MethodInvoker(AddressOf setValProgssddd))
            Else
                ' A value outside the bar's Minimum..Maximum range makes ProgressBar throw
                ' ArgumentOutOfRangeException, which the Catch discards. For example, with Maximum
                ' 100, a value of 150 leaves the bar unchanged.
                f.ProgressBar1.Value = progress_value
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Sub setMAXrogss(ByVal II As Integer)
        Try
            If f.InvokeRequired Then
                ' The lambda captures II, so the same maximum is applied on the form's thread.
                f.Invoke(New MethodInvoker(Sub() setMAXrogss(II)))
            Else
                f.ProgressBar1.Maximum = II
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
