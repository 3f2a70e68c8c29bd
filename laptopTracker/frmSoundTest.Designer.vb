<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmSoundTest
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
        Me.btnMaxVolume = New System.Windows.Forms.Button
        Me.btnBeep = New System.Windows.Forms.Button
        Me.btnTest = New System.Windows.Forms.Button
        Me.btnWave = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnMaxVolume
        '
        Me.btnMaxVolume.Location = New System.Drawing.Point(124, 98)
        Me.btnMaxVolume.Name = "btnMaxVolume"
        Me.btnMaxVolume.Size = New System.Drawing.Size(75, 23)
        Me.btnMaxVolume.TabIndex = 0
        Me.btnMaxVolume.Text = "Max Volume"
        Me.btnMaxVolume.UseVisualStyleBackColor = True
        '
        'btnBeep
        '
        Me.btnBeep.Location = New System.Drawing.Point(124, 127)
        Me.btnBeep.Name = "btnBeep"
        Me.btnBeep.Size = New System.Drawing.Size(75, 23)
        Me.btnBeep.TabIndex = 1
        Me.btnBeep.Text = " Beep"
        Me.btnBeep.UseVisualStyleBackColor = True
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(12, 12)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(268, 66)
        Me.btnTest.TabIndex = 2
        Me.btnTest.Text = "Max and Test Beep"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'btnWave
        '
        Me.btnWave.Location = New System.Drawing.Point(205, 98)
        Me.btnWave.Name = "btnWave"
        Me.btnWave.Size = New System.Drawing.Size(75, 52)
        Me.btnWave.TabIndex = 3
        Me.btnWave.Text = "Wave Mixer Volume"
        Me.btnWave.UseVisualStyleBackColor = True
        '
        'frmSoundTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 154)
        Me.Controls.Add(Me.btnWave)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnBeep)
        Me.Controls.Add(Me.btnMaxVolume)
        Me.Name = "frmSoundTest"
        Me.Text = "frmSoundTest"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnMaxVolume As System.Windows.Forms.Button
    Friend WithEvents btnBeep As System.Windows.Forms.Button
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents btnWave As System.Windows.Forms.Button
End Class
