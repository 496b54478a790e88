' Runs a frmProcess dialog on its own thread so that a long task on the caller's thread can report
' progress and check for cancellation. Show builds the form and starts a thread that blocks in its
' ShowDialog. The task then calls UPDATE_MESSAGE_cancel_x2 to push text and learn whether Cancel
' was pressed, and Close ends the dialog by starting its timer on the dialog thread. Most members
' use f, which Show creates.
Imports System.Reflection
Public Class processThread
#Region "clases"
    Private t As Threading.Thread
    Private f As frmProcess
#End Region
    Private first_message As String = ""
    Private home_form As Form = Nothing
    Private cancelled As Boolean = False
    Private last_message As String = ""
    Private title As String = "Loading..."
    Public button_cancel As Button

    Private Declare Function SetForegroundWindow Lib "User32.dll" (ByVal hWnd As IntPtr) As IntPtr
    Private Declare Function ShowWindow Lib "User32.dll" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As IntPtr
    Public Sub cancelx()
        ' Runs frmProcess.cancelx on the dialog's thread, which both flags cancellation here and
        ' closes the form.
        Me.f.Invoke(New MethodInvoker(AddressOf Me.f.cancelx))
    End Sub

    Public Sub Show(ByVal message As String, Optional ByVal titlexx As String = "Loading...", Optional ByVal home_formxxx As Form = Nothing, Optional ByVal widthx As Integer = 0, Optional ByVal heigthx As Integer = 0)
        Try
            Me.home_form = home_formxxx
            ' Uses the size of the default frmProcess instance unless widthx or heigthx is
            ' positive. For example, widthx 400 with heigthx 0 keeps the default height.
            Dim w As Integer = My.Forms.frmProcess.Size.Width
            Dim h As Integer = My.Forms.frmProcess.Size.Height
            title = titlexx
            first_message = message

            f = New frmProcess
            Me.button_cancel = f.Button_cancelx
            If widthx > 0 Then w = widthx
            If heigthx > 0 Then h = heigthx
            f.Size = New System.Drawing.Size(w, h)
            AddHandler f.Disposed, AddressOf formDisposed
            t = New System.Threading.Thread(AddressOf showForm)
            t.Start()
        Catch ex As Exception

        End Try

    End Sub
    Public Function is_form_progress_open() As Boolean
        If f IsNot Nothing Then
            If f.Visible Then
                Return True

            End If


        End If
        Return False

    End Function
    Public Sub set_form_focus(ByVal fORM_focus As Form)
        f.FORM_focus = fORM_focus
    End Sub
    Private Sub formDisposed(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Only when exactly one process has this assembly's name does it bring that process's
            ' main window forward after the dialog is disposed.
            Dim aProcesses As Process() = Process.GetProcessesByName(My.Application.Info.AssemblyName)
            If aProcesses.Length = 1 Then
                Dim i As Integer
                If aProcesses(0).MainWindowHandle <> 0 Then
                    i = 0
                Else
                    i = 1

                End If

                SetForegroundWindow(aProcesses(i).MainWindowHandle)
                ShowWindow(aProcesses(i).MainWindowHandle, 8)


            End If
        Catch ex As Exception

        End Try

    End Sub
    Public Function get_form() As Form
        Try

            Return Me.f
        Catch ex As Exception
            Return Nothing
        End Try


    End Function
    Public Sub Close_direct()
        Try
            Me.f.Close()
        Catch ex As Exception

        End Try

    End Sub
    Public Sub Close()


        Try

            f.TIMERON = True
            ' BeginInvoke queues Timer1.Start on the dialog's thread without blocking the caller,
            ' and the next tick runs CLOSEX there.
            f.BeginInvoke(New MethodInvoker(AddressOf f.Timer1.Start))
        Catch ex As Exception
        End Try

    End Sub
    Private Sub showForm()
        Try
            Me.f.ShowDialog(Me.title, Me.first_message, Me, Me.home_form)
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
    Public Function UPDATE_MESSAGE_cancel(ByVal str As String) As Boolean
        If cancelled = False Then
        End If
        Return Me.cancelled
    End Function
    Public Function UPDATE_MESSAGE_cancel_x2(ByVal str As String) As Boolean

        ' Text is stored and pushed to the label only while not cancelled, so after Cancel the
        ' label stops changing and True is returned.
        If cancelled = False Then
            Try
                last_message = str
                UPDATE_MESSAGE()

            Catch ex As Exception

            End Try

        End If
        Return Me.cancelled
    End Function

End Class
