<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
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
        Me.name_label = New System.Windows.Forms.Label()
        Me.ok_button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'name_label
        '
        Me.name_label.AutoSize = True
        Me.name_label.Location = New System.Drawing.Point(22, 20)
        Me.name_label.Name = "name_label"
        Me.name_label.Size = New System.Drawing.Size(0, 13)
        Me.name_label.TabIndex = 0
        '
        'ok_button
        '
        Me.ok_button.Location = New System.Drawing.Point(157, 50)
        Me.ok_button.Name = "ok_button"
        Me.ok_button.Size = New System.Drawing.Size(75, 23)
        Me.ok_button.TabIndex = 1
        Me.ok_button.Text = "OK"
        Me.ok_button.UseVisualStyleBackColor = True
        '
        'About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(254, 85)
        Me.Controls.Add(Me.name_label)
        Me.Controls.Add(Me.ok_button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.Text = "About"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents name_label As System.Windows.Forms.Label
    Friend WithEvents ok_button As System.Windows.Forms.Button

End Class
