<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBattery
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtBatteries = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txtBatteries
        '
        Me.txtBatteries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBatteries.Location = New System.Drawing.Point(0, 0)
        Me.txtBatteries.Multiline = True
        Me.txtBatteries.Name = "txtBatteries"
        Me.txtBatteries.ReadOnly = True
        Me.txtBatteries.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBatteries.Size = New System.Drawing.Size(292, 154)
        Me.txtBatteries.TabIndex = 0
        '
        'frmBattery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 154)
        Me.Controls.Add(Me.txtBatteries)
        Me.Name = "frmBattery"
        Me.Text = "Battery Test"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBatteries As System.Windows.Forms.TextBox
End Class
