Public Class frmprogress

    Public Sub CloseIt()
        MyBase.Close()
        MyBase.Dispose()

    End Sub
    Public Overloads Sub ShowDialog(ByVal titlex As String, ByVal Mensaje As String, ByVal prgxx As Progressth2)
        ' Shared setting: it turns off the cross-thread check for every control in the process.
        Control.CheckForIllegalCrossThreadCalls = False
        Try
            prg = prgxx
            MESSAGE = Mensaje
            Me.lblMensaje.Text = Mensaje
            Me.Text = titlex
            ' Blocks the calling thread until the form closes; any error is swallowed.
            Me.ShowDialog()

        Catch ex As Exception

        End Try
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
    Public TIMERON As Boolean = False
    Public Sub stopForm()
        TIMERON = False
    End Sub
    Private prg As Progressth2 = Nothing
    Public MESSAGE As String
    Private Sub frmprogress_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Timer1.Enabled = False
    End Sub

    Private Sub frmprogress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A Close that came before this window existed could not reach its thread.
        If TIMERON Then Timer1.Start()
    End Sub
    ''' <summary>
    ''' Every tick closes the form whatever TIMERON held. Enabling Timer1 (Interval 1) is how a
    ''' close runs on the thread that shows the dialog.
    ''' </summary>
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
        MyBase.Close()
        Me.Timer1.Enabled = False
        MyBase.Dispose()

    End Sub

    ''' <summary>
    ''' The cancel flag is set before closing; prg is Nothing when no Progressth2 was passed.
    ''' </summary>
    Private Sub Button_cancelx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_cancelx.Click
        If prg IsNot Nothing Then
            Me.prg.canCel_progress()

        End If
        CLOSEX()
    End Sub
End Class
