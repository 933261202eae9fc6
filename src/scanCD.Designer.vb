<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class scanCD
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(scanCD))
        Me.Drivelist = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DiscTitle = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.StartScan = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.driveIds = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.status1 = New System.Windows.Forms.Label()
        Me.status2 = New System.Windows.Forms.Label()
        Me.status3 = New System.Windows.Forms.Label()
        Me.status5 = New System.Windows.Forms.Label()
        Me.status6 = New System.Windows.Forms.Label()
        Me.status = New System.Windows.Forms.Label()
        Me.bar = New System.Windows.Forms.ProgressBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.driveTypes = New System.Windows.Forms.ComboBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Drivelist
        '
        Me.Drivelist.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Drivelist.FormattingEnabled = True
        Me.Drivelist.Location = New System.Drawing.Point(8, 24)
        Me.Drivelist.Name = "Drivelist"
        Me.Drivelist.Size = New System.Drawing.Size(140, 21)
        Me.Drivelist.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Select Source Drive:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(5, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Physical Disc Label : "
        '
        'DiscTitle
        '
        Me.DiscTitle.Location = New System.Drawing.Point(8, 101)
        Me.DiscTitle.Name = "DiscTitle"
        Me.DiscTitle.Size = New System.Drawing.Size(140, 20)
        Me.DiscTitle.TabIndex = 6
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.Black
        Me.Button5.Location = New System.Drawing.Point(8, 51)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 14
        Me.Button5.Text = "Explore"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(166, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(217, 97)
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button6.Location = New System.Drawing.Point(87, 51)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(61, 23)
        Me.Button6.TabIndex = 23
        Me.Button6.Text = "Refresh"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'StartScan
        '
        Me.StartScan.BackColor = System.Drawing.Color.White
        Me.StartScan.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartScan.ForeColor = System.Drawing.Color.Black
        Me.StartScan.Image = CType(resources.GetObject("StartScan.Image"), System.Drawing.Image)
        Me.StartScan.Location = New System.Drawing.Point(237, 310)
        Me.StartScan.Name = "StartScan"
        Me.StartScan.Size = New System.Drawing.Size(145, 29)
        Me.StartScan.TabIndex = 24
        Me.StartScan.UseVisualStyleBackColor = False
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(64, 524)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(90, 28)
        Me.Cancel.TabIndex = 25
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(163, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Thumbnail Previews:"
        '
        'driveIds
        '
        Me.driveIds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.driveIds.FormattingEnabled = True
        Me.driveIds.Location = New System.Drawing.Point(218, 520)
        Me.driveIds.Name = "driveIds"
        Me.driveIds.Size = New System.Drawing.Size(140, 21)
        Me.driveIds.TabIndex = 28
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 140)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Scan Progress:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(6, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(331, 13)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Basic Scan : ......................................................................................."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(6, 192)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(340, 13)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "Save Data (Phase I)  : ..........................................................................."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(6, 221)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(322, 13)
        Me.Label8.TabIndex = 33
        Me.Label8.Text = "Optimize Data : ................................................................................"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(6, 251)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(350, 13)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "Save Optimized Data : .............................................................................."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(6, 280)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(361, 13)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "Save Data (Phase II)  : ................................................................................."
        '
        'status1
        '
        Me.status1.BackColor = System.Drawing.Color.White
        Me.status1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.status1.Location = New System.Drawing.Point(316, 164)
        Me.status1.Name = "status1"
        Me.status1.Size = New System.Drawing.Size(66, 13)
        Me.status1.TabIndex = 36
        Me.status1.Text = "Done"
        Me.status1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'status2
        '
        Me.status2.BackColor = System.Drawing.Color.White
        Me.status2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.status2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.status2.Location = New System.Drawing.Point(313, 192)
        Me.status2.Name = "status2"
        Me.status2.Size = New System.Drawing.Size(69, 13)
        Me.status2.TabIndex = 37
        Me.status2.Text = "Done"
        Me.status2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'status3
        '
        Me.status3.BackColor = System.Drawing.Color.White
        Me.status3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.status3.Location = New System.Drawing.Point(316, 221)
        Me.status3.Name = "status3"
        Me.status3.Size = New System.Drawing.Size(66, 13)
        Me.status3.TabIndex = 38
        Me.status3.Text = "Done"
        Me.status3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'status5
        '
        Me.status5.BackColor = System.Drawing.Color.White
        Me.status5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.status5.Location = New System.Drawing.Point(316, 251)
        Me.status5.Name = "status5"
        Me.status5.Size = New System.Drawing.Size(66, 13)
        Me.status5.TabIndex = 40
        Me.status5.Text = "Done"
        Me.status5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'status6
        '
        Me.status6.BackColor = System.Drawing.Color.White
        Me.status6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.status6.Location = New System.Drawing.Point(316, 280)
        Me.status6.Name = "status6"
        Me.status6.Size = New System.Drawing.Size(66, 13)
        Me.status6.TabIndex = 41
        Me.status6.Text = "Done"
        Me.status6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'status
        '
        Me.status.AutoSize = True
        Me.status.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.status.Location = New System.Drawing.Point(6, 308)
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(27, 13)
        Me.status.TabIndex = 42
        Me.status.Text = "idle"
        '
        'bar
        '
        Me.bar.Location = New System.Drawing.Point(8, 326)
        Me.bar.Name = "bar"
        Me.bar.Size = New System.Drawing.Size(219, 11)
        Me.bar.TabIndex = 43
        Me.bar.Value = 100
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(4, 158)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(380, 143)
        Me.Panel1.TabIndex = 44
        '
        'driveTypes
        '
        Me.driveTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.driveTypes.FormattingEnabled = True
        Me.driveTypes.Location = New System.Drawing.Point(218, 547)
        Me.driveTypes.Name = "driveTypes"
        Me.driveTypes.Size = New System.Drawing.Size(140, 21)
        Me.driveTypes.TabIndex = 45
        '
        'scanCD
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(390, 345)
        Me.Controls.Add(Me.driveTypes)
        Me.Controls.Add(Me.bar)
        Me.Controls.Add(Me.status)
        Me.Controls.Add(Me.status6)
        Me.Controls.Add(Me.status5)
        Me.Controls.Add(Me.status3)
        Me.Controls.Add(Me.status2)
        Me.Controls.Add(Me.status1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.driveIds)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.StartScan)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.DiscTitle)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Drivelist)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "scanCD"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Scan CD"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Drivelist As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DiscTitle As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents StartScan As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents driveIds As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents status1 As System.Windows.Forms.Label
    Friend WithEvents status2 As System.Windows.Forms.Label
    Friend WithEvents status3 As System.Windows.Forms.Label
    Friend WithEvents status5 As System.Windows.Forms.Label
    Friend WithEvents status6 As System.Windows.Forms.Label
    Friend WithEvents status As System.Windows.Forms.Label
    Friend WithEvents bar As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents driveTypes As System.Windows.Forms.ComboBox
End Class
