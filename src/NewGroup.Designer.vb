<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewGroup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.OKButton = New System.Windows.Forms.Button
        Me.AbortButton = New System.Windows.Forms.Button
        Me.ColButton = New System.Windows.Forms.Button
        Me.ColorPanel = New System.Windows.Forms.Panel
        Me.NameTextBox = New System.Windows.Forms.ComboBox
        Me.VolumeTextBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Group name:"
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(144, 116)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 2
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'AbortButton
        '
        Me.AbortButton.Location = New System.Drawing.Point(12, 116)
        Me.AbortButton.Name = "AbortButton"
        Me.AbortButton.Size = New System.Drawing.Size(75, 23)
        Me.AbortButton.TabIndex = 3
        Me.AbortButton.Text = "Cancel"
        Me.AbortButton.UseVisualStyleBackColor = True
        '
        'ColButton
        '
        Me.ColButton.Location = New System.Drawing.Point(144, 64)
        Me.ColButton.Name = "ColButton"
        Me.ColButton.Size = New System.Drawing.Size(75, 23)
        Me.ColButton.TabIndex = 4
        Me.ColButton.Text = "Color"
        Me.ColButton.UseVisualStyleBackColor = True
        '
        'ColorPanel
        '
        Me.ColorPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ColorPanel.Location = New System.Drawing.Point(88, 64)
        Me.ColorPanel.Name = "ColorPanel"
        Me.ColorPanel.Size = New System.Drawing.Size(50, 23)
        Me.ColorPanel.TabIndex = 5
        '
        'NameTextBox
        '
        Me.NameTextBox.FormattingEnabled = True
        Me.NameTextBox.Location = New System.Drawing.Point(88, 11)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(131, 21)
        Me.NameTextBox.TabIndex = 6
        '
        'VolumeTextBox
        '
        Me.VolumeTextBox.Location = New System.Drawing.Point(88, 38)
        Me.VolumeTextBox.Name = "VolumeTextBox"
        Me.VolumeTextBox.Size = New System.Drawing.Size(131, 20)
        Me.VolumeTextBox.TabIndex = 7
        Me.VolumeTextBox.Text = "7"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(37, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Volume:"
        '
        'NewGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(244, 151)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.VolumeTextBox)
        Me.Controls.Add(Me.NameTextBox)
        Me.Controls.Add(Me.ColorPanel)
        Me.Controls.Add(Me.ColButton)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "NewGroup"
        Me.Text = "Assign group"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents AbortButton As System.Windows.Forms.Button
    Friend WithEvents ColButton As System.Windows.Forms.Button
    Friend WithEvents ColorPanel As System.Windows.Forms.Panel
    Friend WithEvents NameTextBox As System.Windows.Forms.ComboBox
    Friend WithEvents VolumeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
