<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVideoCardTest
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
        Me.components = New System.ComponentModel.Container
        Me.btnLines = New System.Windows.Forms.Button
        Me.tmrLines = New System.Windows.Forms.Timer(Me.components)
        Me.lblCPUusage = New System.Windows.Forms.Label
        Me.lblRunningTime = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.tmrCircles = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'btnLines
        '
        Me.btnLines.Location = New System.Drawing.Point(406, 12)
        Me.btnLines.Name = "btnLines"
        Me.btnLines.Size = New System.Drawing.Size(42, 23)
        Me.btnLines.TabIndex = 0
        Me.btnLines.Text = "Lines"
        Me.btnLines.UseVisualStyleBackColor = True
        '
        'tmrLines
        '
        Me.tmrLines.Interval = 1
        '
        'lblCPUusage
        '
        Me.lblCPUusage.AutoSize = True
        Me.lblCPUusage.Location = New System.Drawing.Point(307, 12)
        Me.lblCPUusage.Name = "lblCPUusage"
        Me.lblCPUusage.Size = New System.Drawing.Size(29, 13)
        Me.lblCPUusage.TabIndex = 1
        Me.lblCPUusage.Text = "CPU"
        '
        'lblRunningTime
        '
        Me.lblRunningTime.AutoSize = True
        Me.lblRunningTime.Location = New System.Drawing.Point(310, 45)
        Me.lblRunningTime.Name = "lblRunningTime"
        Me.lblRunningTime.Size = New System.Drawing.Size(80, 13)
        Me.lblRunningTime.TabIndex = 2
        Me.lblRunningTime.Text = "lblRunningTime"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(455, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Circles"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'tmrCircles
        '
        Me.tmrCircles.Interval = 1
        '
        'frmVideoCardTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 490)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblRunningTime)
        Me.Controls.Add(Me.lblCPUusage)
        Me.Controls.Add(Me.btnLines)
        Me.DoubleBuffered = True
        Me.Name = "frmVideoCardTest"
        Me.Text = "frmVideoCardTest"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnLines As System.Windows.Forms.Button
    Friend WithEvents tmrLines As System.Windows.Forms.Timer
    Friend WithEvents lblCPUusage As System.Windows.Forms.Label
    Friend WithEvents lblRunningTime As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents tmrCircles As System.Windows.Forms.Timer
End Class
