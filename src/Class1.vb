Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing


''' <summary>
''' Shows INDEXopen1 on its own thread with an optional logo and two captions; offers message
''' updates and cancellation only, no progress value.
''' </summary>
Public Class progressindex

    Private messages As Thread
    Private t As Thread
    Dim f As INDEXopen1
    Private messagexx As String = ""
    ''' <summary>
    ''' Only canCel_progress assigns this, always to True, so once cancelled an instance stays
    ''' cancelled.
    ''' </summary>
    Dim cancel_progressXX As Boolean = False


    <DllImport("User32.dll")> _
    Private Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As IntPtr

    End Function

    <DllImport("User32.dll")> _
    Private Shared Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As IntPtr
    End Function

    Dim tX4 As Thread
    Dim STRX As String = ""
    Dim titlex As String = "Loading..."
    Dim logoxx As Image = Nothing
    Dim str_title_centerx As String = ""
    Dim str_title_bottomx As String = ""

    Public Sub New(ByVal logox As Image, ByVal str_title_center As String, ByVal str_title_bottom As String)
        logoxx = logox
        str_title_centerx = str_title_center
        str_title_bottomx = str_title_bottom
    End Sub

    Public Sub Show(ByVal message As String, Optional ByVal titlexx As String = "Loading...")
        Try
            titlex = titlexx
            messagexx = message
            f = New INDEXopen1
            If Not logoxx Is Nothing Then f.BackgroundImage = logoxx
            f.Label_center.Text = str_title_centerx
            f.Label_bottom.Text = str_title_bottomx
            ' Hooked before the thread starts, so a form that closes quickly still triggers the
            ' foreground restore.
            AddHandler f.Disposed, AddressOf Me.formDisposed
            ' Show returns as soon as this thread starts; the caller's work continues meanwhile.
            t = New Thread(AddressOf showForm)
            t.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub formDisposed(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim pp As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcessesByName(My.Application.Info.AssemblyName)
            ' Acts only when exactly one process named My.Application.Info.AssemblyName is found.
            If pp.Length = 1 Then
                Dim ii As Integer = 0
                If pp(0).MainWindowHandle = 0 Then
                    ii = 1
                End If
                SetForegroundWindow(pp(ii).MainWindowHandle)
                ' 8 is SW_SHOWNA, which displays the window in its current state without
                ' activating it.
                ShowWindow(pp(ii).MainWindowHandle, 8)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Close()
        Try
            ' The form is not closed here; the flag and Timer1 leave the closing to the form.
            f.TIMERON = True
            f.BeginInvoke(New MethodInvoker(AddressOf f.Timer1.Start))
        Catch ex As Exception

        End Try

    End Sub

    Private Sub showForm()
        Try
            f.ShowDialog(titlex, messagexx, Me)
        Catch ex As Exception
        End Try
    End Sub


    Public Sub canCel_progress()
        cancel_progressXX = True
    End Sub

    Public Sub UPDATE_MESSAGE()
        Try
            f.update_msg(STRX)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns True once cancelled, and from then on leaves the message unchanged.
    ''' </summary>
    Public Function UPDATE_MESSAGE_cancel(ByVal str As String) As Boolean
        If cancel_progressXX = False Then
            Try
                STRX = str
                UPDATE_MESSAGE()
            Catch ex As Exception

            End Try
        End If

        Return cancel_progressXX
    End Function

    ''' <summary>
    ''' Sends the message last stored by UPDATE_MESSAGE_cancel and returns without waiting.
    ''' </summary>
    Public Sub star_threadxxMSGF()

        tX4 = New Thread(AddressOf UPDATE_MESSAGE)
        tX4.Start()

    End Sub

End Class


''' <summary>
''' Same pattern as progressindex, using frmprogress and adding a progress value and maximum.
''' </summary>
Public Class Progressth2
    Private messages As Thread
    Private t2, t3 As Thread
    Dim t4 As Thread
    Private f2 As frmprogress
    Private messagexx As String = ""
    Private xxx As Integer = 0
    Dim cancel_progressXX As Boolean = False
    Dim j As Integer = 0
    Dim STRX As String = ""
    Dim titlex As String = "Loading..."


    <DllImport("User32.dll")> _
    Private Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As IntPtr

    End Function

    <DllImport("User32.dll")> _
    Private Shared Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As IntPtr
    End Function

    Public Sub Show(ByVal message As String, Optional ByVal titlexx As String = "Loading...")
        Try
            titlex = titlexx
            messagexx = message
            f2 = New frmprogress
            AddHandler f2.Disposed, AddressOf Me.formDisposed
            t2 = New Thread(AddressOf showForm)
            t2.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub formDisposed(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim pp As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcessesByName(My.Application.Info.AssemblyName)
            If pp.Length = 1 Then
                Dim ii As Integer = 0
                If pp(0).MainWindowHandle = 0 Then
                    ii = 1
                End If
                SetForegroundWindow(pp(ii).MainWindowHandle)
                ShowWindow(pp(ii).MainWindowHandle, 8)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Close()
        Try
            f2.TIMERON = True
            f2.BeginInvoke(New MethodInvoker(AddressOf f2.Timer1.Start))
        Catch ex As Exception
        End Try

    End Sub

    Private Sub showForm()
        Try
            f2.ShowDialog(titlex, messagexx, Me)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A value above Maximum makes ProgressBar.Value throw; the error is swallowed and the bar
    ''' keeps its old value (Maximum 100, value 150). Set the maximum first.
    ''' </summary>
    Public Function setValProgss(ByVal II As Integer) As Boolean
        If cancel_progressXX = False Then
            Try
                xxx = II
                setValProgssddd()
            Catch ex As Exception
            End Try
        End If
        Return cancel_progressXX
    End Function

    ''' <summary>
    ''' The message is updated before the value, and both are skipped once cancelled.
    ''' </summary>
    Public Function setValProgss(ByVal II As Integer, ByVal str As String) As Boolean
        If cancel_progressXX = False Then
            Try

                STRX = str
                UPDATE_MESSAGE()
                xxx = II
                setValProgssddd()
            Catch ex As Exception
            End Try
        End If
        Return cancel_progressXX
    End Function

    Public Function UPDATE_MESSAGE_cancel(ByVal str As String) As Boolean
        If cancel_progressXX = False Then
            Try

                STRX = str
                UPDATE_MESSAGE()
            Catch ex As Exception
            End Try
        End If
        Return cancel_progressXX
    End Function

    Public Sub star_threadxx()
        t3 = New Thread(AddressOf setValProgssddd)
        t3.Start()
    End Sub

    Public Sub star_threadxxMSG()
        t4 = New Thread(AddressOf UPDATE_MESSAGE)
        t4.Start()
    End Sub

    Private Sub UPDATE_MESSAGE()
        Try
            f2.update_msg(STRX)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub canCel_progress()
        cancel_progressXX = True
    End Sub
    Public Sub setValProgssddd()
        Try
            If f2.InvokeRequired Then
                f2.Invoke(New MethodInvoker(AddressOf setValProgssddd))
            Else
                f2.ProgressBar1.Value = xxx
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' A Maximum below the current Value pulls Value down to the new Maximum.
    ''' </summary>
    Public Sub setMAXrogss(ByVal II As Integer)
        Try
            If f2.InvokeRequired Then
                f2.Invoke(New MethodInvoker(Sub() setMAXrogss(II)))
            Else
                f2.ProgressBar1.Maximum = II
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
