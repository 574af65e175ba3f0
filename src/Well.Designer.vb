<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Well
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Well))
        Me.WellContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TransferHereToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeVolumeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AssignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteFromGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HighlightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WellContextMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'WellContextMenuStrip
        '
        Me.WellContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransferHereToolStripMenuItem, Me.ChangeVolumeToolStripMenuItem, Me.AssignToolStripMenuItem, Me.DeleteFromGroup, Me.ToolStripSeparator1, Me.HighlightToolStripMenuItem})
        Me.WellContextMenuStrip.Name = "WellContextMenuStrip"
        Me.WellContextMenuStrip.Size = New System.Drawing.Size(223, 142)
        '
        'TransferHereToolStripMenuItem
        '
        Me.TransferHereToolStripMenuItem.Image = CType(resources.GetObject("TransferHereToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TransferHereToolStripMenuItem.Name = "TransferHereToolStripMenuItem"
        Me.TransferHereToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.TransferHereToolStripMenuItem.Text = "Transfer here"
        '
        'ChangeVolumeToolStripMenuItem
        '
        Me.ChangeVolumeToolStripMenuItem.Image = CType(resources.GetObject("ChangeVolumeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ChangeVolumeToolStripMenuItem.Name = "ChangeVolumeToolStripMenuItem"
        Me.ChangeVolumeToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.ChangeVolumeToolStripMenuItem.Text = "Change volume"
        '
        'AssignToolStripMenuItem
        '
        Me.AssignToolStripMenuItem.Image = CType(resources.GetObject("AssignToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AssignToolStripMenuItem.Name = "AssignToolStripMenuItem"
        Me.AssignToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.AssignToolStripMenuItem.Text = "Add to existing group"
        '
        'DeleteFromGroup
        '
        Me.DeleteFromGroup.Image = CType(resources.GetObject("DeleteFromGroup.Image"), System.Drawing.Image)
        Me.DeleteFromGroup.Name = "DeleteFromGroup"
        Me.DeleteFromGroup.Size = New System.Drawing.Size(222, 22)
        Me.DeleteFromGroup.Text = "Remove from current group"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(219, 6)
        '
        'HighlightToolStripMenuItem
        '
        Me.HighlightToolStripMenuItem.Name = "HighlightToolStripMenuItem"
        Me.HighlightToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.HighlightToolStripMenuItem.Text = "Highlight"
        '
        'Well
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.WellContextMenuStrip
        Me.Name = "Well"
        Me.Size = New System.Drawing.Size(200, 200)
        Me.WellContextMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WellContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteFromGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AssignToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeVolumeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HighlightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TransferHereToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
