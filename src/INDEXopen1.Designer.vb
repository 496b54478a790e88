<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class INDEXopen1
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label_center = New System.Windows.Forms.Label()
        Me.Label_bottom = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Timer1
        '
        '
        'Label_center
        '
        Me.Label_center.BackColor = System.Drawing.Color.Transparent
        Me.Label_center.Font = New System.Drawing.Font("Tahoma", 44.0!, System.Drawing.FontStyle.Bold)
        Me.Label_center.ForeColor = System.Drawing.Color.White
        Me.Label_center.Location = New System.Drawing.Point(1, 109)
        Me.Label_center.Name = "Label_center"
        Me.Label_center.Size = New System.Drawing.Size(393, 79)
        Me.Label_center.TabIndex = 0
        Me.Label_center.Text = "ALDENIA"
        Me.Label_center.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_bottom
        '
        Me.Label_bottom.BackColor = System.Drawing.Color.Transparent
        Me.Label_bottom.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label_bottom.ForeColor = System.Drawing.Color.White
        Me.Label_bottom.Location = New System.Drawing.Point(0, 258)
        Me.Label_bottom.Name = "Label_bottom"
        Me.Label_bottom.Size = New System.Drawing.Size(394, 36)
        Me.Label_bottom.TabIndex = 1
        Me.Label_bottom.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'INDEXopen1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(395, 297)
        Me.Controls.Add(Me.Label_bottom)
        Me.Controls.Add(Me.Label_center)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "INDEXopen1"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label_center As System.Windows.Forms.Label
    Friend WithEvents Label_bottom As System.Windows.Forms.Label
End Class
