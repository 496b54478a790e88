''' <summary>
''' Shows a modal window that holds a title, a message and a progressindex reference, and closes
''' itself from its own thread through Timer1. A caller sets TIMERON before the form loads so that
''' Load starts the timer, and the first tick closes and disposes the form. FormClosing stops the
''' timer so it does not tick again after the close.
''' </summary>
Public Class INDEXopen1
    Private Sub INDEXopen1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    End Sub
    Private Sub INDEXopen1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Timer1.Enabled = False

    End Sub

    Public Sub CloseIt()
        MyBase.Close()
        MyBase.Dispose()

    End Sub
    Public Overloads Sub ShowDialog(ByVal titlex As String, ByVal Mensaje As String, ByVal prgxx As progressindex)
        ' This is a shared setting, so it turns off the cross-thread check for every control in
        ' the process, not just this form.
        Control.CheckForIllegalCrossThreadCalls = False
        Try
            prg = prgxx
            MESSAGE = Mensaje
            Me.Text = titlex
            ' Blocks in the modal loop until the form closes, and any exception is swallowed.
            Me.ShowDialog()

        Catch ex As Exception

        End Try
    End Sub
    Public TIMERON As Boolean = False
    Public Sub stopForm()
        TIMERON = False
    End Sub
    Private prg As progressindex = Nothing
    Public MESSAGE As String
    Private Sub INDEXopen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A Close that came before this window existed could not reach its thread.
        If TIMERON Then Timer1.Start()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' TIMERON is cleared just before the test, so each tick calls CLOSEX.
            TIMERON = False
            If TIMERON = False Then
                CLOSEX()

            Else
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Sub CLOSEX()
        MyBase.Close()
        Me.Timer1.Enabled = False
        MyBase.Dispose()

    End Sub

    Public Sub update_msg(ByVal str As String)
        Me.MESSAGE = str
    End Sub
End Class
