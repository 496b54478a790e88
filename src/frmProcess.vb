''' <summary>
''' A modal progress dialog driven by processThread, with a message label and a cancel button, that
''' can be dragged by its body and closes from its own thread through Timer1. processThread runs
''' ShowDialog on a worker thread and pushes text through update_msg. To close the dialog it sets
''' TIMERON and starts the timer, and the tick calls CLOSEX. Cancel tells the owning processThread
''' to raise its cancelled flag before closing, and FORM_focus, if set, is brought to the front
''' afterwards.
''' </summary>
Public Class frmProcess
    Public Const WM_NCLBUTTONDOWN As Integer = &HA1
    Public Const HT_CAPTION As Integer = &H2

    <System.Runtime.InteropServices.DllImportAttribute("user32.dll")> _
    Public Shared Function SendMessage(ByVal hWnd As System.IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("user32.dll")> _
    Public Shared Function ReleaseCapture() As Boolean
    End Function
    Private Sub frmProcess_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    End Sub
    Private Sub frmProcess_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Timer1.Enabled = False

    End Sub

    Public Sub CloseIt()

        Me.Hide()
        Me.Visible = False
        MyBase.Close()
        MyBase.Dispose()
        If FORM_focus IsNot Nothing Then
            FORM_focus.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Runs on the calling thread's message loop and returns only when the dialog closes, and any
    ''' exception is shown in a message box.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal titlex As String, ByVal Mensaje As String, ByVal prgxx As processThread, Optional ByVal home_formx As Form = Nothing)
        Control.CheckForIllegalCrossThreadCalls = False
        Try
            prg = prgxx
            MESSAGE = Mensaje
            Me.lblMensaje.Text = Mensaje
            Me.Text = titlex
            Me.StartPosition = FormStartPosition.CenterScreen
            If home_formx Is Nothing Then
                Me.ShowDialog()
                Me.TopMost = True
            Else

                ' Modal to home_formx, the form the caller passed.
                Me.ShowDialog(home_formx)
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public TIMERON As Boolean = False
    Public Sub stopForm()
        TIMERON = False
    End Sub
    Private prg As processThread = Nothing
    ''' <summary>
    ''' This is the form raised by CloseIt and CLOSEX once the dialog goes away, and it is set
    ''' through processThread.set_form_focus.
    ''' </summary>
    Public FORM_focus As Form = Nothing
    Public MESSAGE As String
    Private Sub frmProcess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A Close that came before this window existed could not reach its thread.
        If TIMERON Then Timer1.Start()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            TIMERON = False
            If TIMERON = False Then
                CLOSEX()

            Else
                Me.lblMensaje.Text = Me.MESSAGE
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Sub CLOSEX()
        ' The timer is stopped first so that no further tick reaches the disposed form, and
        ' FORM_focus is raised only after disposal.
        Timer1.Enabled = False
        MyBase.Hide()
        MyBase.Visible = False
        MyBase.Close()
        MyBase.Dispose()

        If FORM_focus IsNot Nothing Then
            FORM_focus.BringToFront()
        End If

    End Sub

    Private Sub Button_cancelx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_cancelx.Click
        Me.cancelx()
    End Sub
    ''' <summary>
    ''' Sets the worker's cancelled flag through canCel_progress before closing, so the next
    ''' UPDATE_MESSAGE_cancel_x2 call returns True.
    ''' </summary>
    Public Sub cancelx()
        If prg IsNot Nothing Then
            Me.prg.canCel_progress()

        End If
        CLOSEX()
    End Sub
    ''' <summary>
    ''' Called from the worker's thread; the label is set on the dialog's own thread.
    ''' </summary>
    Public Sub update_msg(ByVal str As String)
        Me.MESSAGE = str
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(Sub() Me.lblMensaje.Text = Me.MESSAGE))
        Else
            Me.lblMensaje.Text = Me.MESSAGE
        End If
    End Sub

    Private Sub frmProcess_MouseDown( _
        ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles lblMensaje.MouseDown, Me.MouseDown
        ' Releasing capture and sending WM_NCLBUTTONDOWN with HT_CAPTION makes Windows treat the
        ' press as one on the title bar, so dragging the label or the form moves the window.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Call ReleaseCapture()
            Call SendMessage(Handle, WM_NCLBUTTONDOWN, HT_CAPTION, 0)
        End If
    End Sub
End Class
