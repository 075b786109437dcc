<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSBtn_new = New System.Windows.Forms.ToolStripButton()
        Me.TSBtn_open = New System.Windows.Forms.ToolStripButton()
        Me.TSBtn_save = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBtn_free = New System.Windows.Forms.ToolStripButton()
        Me.TSBtn_user = New System.Windows.Forms.ToolStripButton()
        Me.TSBtn_obstacle = New System.Windows.Forms.ToolStripButton()
        Me.TSBtn_finish = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.BorderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmptyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilledToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SFDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OFDialog = New System.Windows.Forms.OpenFileDialog()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSBtn_new, Me.TSBtn_open, Me.TSBtn_save, Me.ToolStripSeparator2, Me.TSBtn_free, Me.TSBtn_user, Me.TSBtn_obstacle, Me.TSBtn_finish, Me.ToolStripSeparator1, Me.ToolStripDropDownButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(691, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TSBtn_new
        '
        Me.TSBtn_new.Image = CType(resources.GetObject("TSBtn_new.Image"), System.Drawing.Image)
        Me.TSBtn_new.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtn_new.Name = "TSBtn_new"
        Me.TSBtn_new.Size = New System.Drawing.Size(76, 22)
        Me.TSBtn_new.Text = "New level"
        '
        'TSBtn_open
        '
        Me.TSBtn_open.Image = CType(resources.GetObject("TSBtn_open.Image"), System.Drawing.Image)
        Me.TSBtn_open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtn_open.Name = "TSBtn_open"
        Me.TSBtn_open.Size = New System.Drawing.Size(82, 22)
        Me.TSBtn_open.Text = "Open level"
        '
        'TSBtn_save
        '
        Me.TSBtn_save.Image = CType(resources.GetObject("TSBtn_save.Image"), System.Drawing.Image)
        Me.TSBtn_save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtn_save.Name = "TSBtn_save"
        Me.TSBtn_save.Size = New System.Drawing.Size(76, 22)
        Me.TSBtn_save.Text = "Save level"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'TSBtn_free
        '
        Me.TSBtn_free.Image = CType(resources.GetObject("TSBtn_free.Image"), System.Drawing.Image)
        Me.TSBtn_free.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtn_free.Name = "TSBtn_free"
        Me.TSBtn_free.Size = New System.Drawing.Size(49, 22)
        Me.TSBtn_free.Text = "Free"
        '
        'TSBtn_user
        '
        Me.TSBtn_user.Image = CType(resources.GetObject("TSBtn_user.Image"), System.Drawing.Image)
        Me.TSBtn_user.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtn_user.Name = "TSBtn_user"
        Me.TSBtn_user.Size = New System.Drawing.Size(50, 22)
        Me.TSBtn_user.Text = "User"
        '
        'TSBtn_obstacle
        '
        Me.TSBtn_obstacle.Image = CType(resources.GetObject("TSBtn_obstacle.Image"), System.Drawing.Image)
        Me.TSBtn_obstacle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtn_obstacle.Name = "TSBtn_obstacle"
        Me.TSBtn_obstacle.Size = New System.Drawing.Size(72, 22)
        Me.TSBtn_obstacle.Text = "Obstacle"
        '
        'TSBtn_finish
        '
        Me.TSBtn_finish.Image = CType(resources.GetObject("TSBtn_finish.Image"), System.Drawing.Image)
        Me.TSBtn_finish.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtn_finish.Name = "TSBtn_finish"
        Me.TSBtn_finish.Size = New System.Drawing.Size(58, 22)
        Me.TSBtn_finish.Text = "Finish"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BorderToolStripMenuItem, Me.EmptyToolStripMenuItem, Me.FilledToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(72, 22)
        Me.ToolStripDropDownButton1.Text = "Presets"
        '
        'BorderToolStripMenuItem
        '
        Me.BorderToolStripMenuItem.Name = "BorderToolStripMenuItem"
        Me.BorderToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.BorderToolStripMenuItem.Text = "Border"
        '
        'EmptyToolStripMenuItem
        '
        Me.EmptyToolStripMenuItem.Name = "EmptyToolStripMenuItem"
        Me.EmptyToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.EmptyToolStripMenuItem.Text = "Empty field"
        '
        'FilledToolStripMenuItem
        '
        Me.FilledToolStripMenuItem.Name = "FilledToolStripMenuItem"
        Me.FilledToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FilledToolStripMenuItem.Text = "Filled field"
        '
        'OFDialog
        '
        Me.OFDialog.FileName = "OpenFileDialog1"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(691, 408)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSBtn_new As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtn_open As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtn_save As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtn_free As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtn_user As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtn_obstacle As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtn_finish As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents BorderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmptyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilledToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SFDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OFDialog As System.Windows.Forms.OpenFileDialog

End Class
