<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageCDs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ManageCDs))
        Me.CDTitles = New System.Windows.Forms.ListView
        Me.CDIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.SelectedCD = New System.Windows.Forms.ToolStripTextBox
        Me.RenameCD = New System.Windows.Forms.Button
        Me.RemoveCD = New System.Windows.Forms.Button
        Me.ExploreCD = New System.Windows.Forms.Button
        Me.CancelBut = New System.Windows.Forms.Button
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CDTitles
        '
        Me.CDTitles.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.CDTitles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CDTitles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CDTitles.FullRowSelect = True
        Me.CDTitles.HideSelection = False
        Me.CDTitles.LargeImageList = Me.CDIcons
        Me.CDTitles.Location = New System.Drawing.Point(0, 0)
        Me.CDTitles.MultiSelect = False
        Me.CDTitles.Name = "CDTitles"
        Me.CDTitles.ShowItemToolTips = True
        Me.CDTitles.Size = New System.Drawing.Size(699, 373)
        Me.CDTitles.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.CDTitles.TabIndex = 7
        Me.CDTitles.TileSize = New System.Drawing.Size(220, 60)
        Me.CDTitles.UseCompatibleStateImageBehavior = False
        Me.CDTitles.View = System.Windows.Forms.View.Details
        '
        'CDIcons
        '
        Me.CDIcons.ImageStream = CType(resources.GetObject("CDIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.CDIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.CDIcons.Images.SetKeyName(0, "cd.ico")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.SelectedCD})
        ' Flow keeps the title box at its set size under Mono, whose default layout sizes it to its text.
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 373)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(699, 47)
        Me.ToolStrip1.TabIndex = 8
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(80, 44)
        Me.ToolStripLabel1.Text = "Selected CD: "
        '
        'SelectedCD
        '
        Me.SelectedCD.AutoSize = False
        Me.SelectedCD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SelectedCD.Name = "SelectedCD"
        Me.SelectedCD.Size = New System.Drawing.Size(180, 21)
        '
        'RenameCD
        '
        Me.RenameCD.Location = New System.Drawing.Point(273, 385)
        Me.RenameCD.Name = "RenameCD"
        Me.RenameCD.Size = New System.Drawing.Size(71, 23)
        Me.RenameCD.TabIndex = 9
        Me.RenameCD.Text = "Rename"
        Me.RenameCD.UseVisualStyleBackColor = True
        '
        'RemoveCD
        '
        Me.RemoveCD.Location = New System.Drawing.Point(412, 385)
        Me.RemoveCD.Name = "RemoveCD"
        Me.RemoveCD.Size = New System.Drawing.Size(101, 23)
        Me.RemoveCD.TabIndex = 10
        Me.RemoveCD.Text = "Remove CD"
        Me.RemoveCD.UseVisualStyleBackColor = True
        '
        'ExploreCD
        '
        Me.ExploreCD.Location = New System.Drawing.Point(519, 385)
        Me.ExploreCD.Name = "ExploreCD"
        Me.ExploreCD.Size = New System.Drawing.Size(101, 23)
        Me.ExploreCD.TabIndex = 11
        Me.ExploreCD.Text = "Explore CD"
        Me.ExploreCD.UseVisualStyleBackColor = True
        '
        'CancelBut
        '
        Me.CancelBut.Location = New System.Drawing.Point(626, 385)
        Me.CancelBut.Name = "CancelBut"
        Me.CancelBut.Size = New System.Drawing.Size(61, 23)
        Me.CancelBut.TabIndex = 12
        Me.CancelBut.Text = "Close"
        Me.CancelBut.UseVisualStyleBackColor = True
        '
        'ManageCDs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(699, 420)
        Me.Controls.Add(Me.CancelBut)
        Me.Controls.Add(Me.ExploreCD)
        Me.Controls.Add(Me.RemoveCD)
        Me.Controls.Add(Me.RenameCD)
        Me.Controls.Add(Me.CDTitles)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ManageCDs"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage CDs"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CDTitles As System.Windows.Forms.ListView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents CDIcons As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SelectedCD As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents RenameCD As System.Windows.Forms.Button
    Friend WithEvents RemoveCD As System.Windows.Forms.Button
    Friend WithEvents ExploreCD As System.Windows.Forms.Button
    Friend WithEvents CancelBut As System.Windows.Forms.Button
End Class
