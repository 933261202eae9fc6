<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Preferences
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Preferences))
        Me.OK_Button = New System.Windows.Forms.Button
        Me.MaxResults = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.SelectFolder = New System.Windows.Forms.OpenFileDialog
        Me.Button1 = New System.Windows.Forms.Button
        Me.folder = New System.Windows.Forms.TextBox
        Me.GetTrackNames = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.AudioServers = New System.Windows.Forms.ListView
        Me.AudioDBservers = New System.Windows.Forms.ImageList(Me.components)
        Me.TheAudioServer = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(257, 358)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(157, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Save Settings"
        '
        'MaxResults
        '
        Me.MaxResults.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MaxResults.FormattingEnabled = True
        Me.MaxResults.Location = New System.Drawing.Point(168, 37)
        Me.MaxResults.Name = "MaxResults"
        Me.MaxResults.Size = New System.Drawing.Size(244, 21)
        Me.MaxResults.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Maximum results to generate : "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "CallaTia Data Folder :"
        '
        'SelectFolder
        '
        Me.SelectFolder.CheckFileExists = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(317, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(95, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Select Folder"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'folder
        '
        Me.folder.Location = New System.Drawing.Point(123, 10)
        Me.folder.Name = "folder"
        Me.folder.ReadOnly = True
        Me.folder.Size = New System.Drawing.Size(188, 20)
        Me.folder.TabIndex = 5
        '
        'GetTrackNames
        '
        Me.GetTrackNames.AutoSize = True
        Me.GetTrackNames.Location = New System.Drawing.Point(9, 68)
        Me.GetTrackNames.Name = "GetTrackNames"
        Me.GetTrackNames.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.GetTrackNames.Size = New System.Drawing.Size(273, 17)
        Me.GetTrackNames.TabIndex = 6
        Me.GetTrackNames.Text = "Download audio track titles directly from the Internet "
        Me.GetTrackNames.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(185, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Select Audio Track download server :"
        '
        'AudioServers
        '
        Me.AudioServers.HideSelection = False
        Me.AudioServers.LargeImageList = Me.AudioDBservers
        Me.AudioServers.Location = New System.Drawing.Point(15, 111)
        Me.AudioServers.MultiSelect = False
        Me.AudioServers.Name = "AudioServers"
        Me.AudioServers.Size = New System.Drawing.Size(399, 234)
        Me.AudioServers.SmallImageList = Me.AudioDBservers
        Me.AudioServers.StateImageList = Me.AudioDBservers
        Me.AudioServers.TabIndex = 9
        Me.AudioServers.UseCompatibleStateImageBehavior = False
        Me.AudioServers.View = System.Windows.Forms.View.List
        '
        'AudioDBservers
        '
        Me.AudioDBservers.ImageStream = CType(resources.GetObject("AudioDBservers.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.AudioDBservers.TransparentColor = System.Drawing.Color.Transparent
        Me.AudioDBservers.Images.SetKeyName(0, "globe.gif")
        '
        'TheAudioServer
        '
        Me.TheAudioServer.AutoSize = True
        Me.TheAudioServer.Location = New System.Drawing.Point(12, 358)
        Me.TheAudioServer.Name = "TheAudioServer"
        Me.TheAudioServer.Size = New System.Drawing.Size(84, 13)
        Me.TheAudioServer.TabIndex = 10
        Me.TheAudioServer.Text = "TheAudioServer"
        Me.TheAudioServer.Visible = False
        '
        'Preferences
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(423, 389)
        Me.Controls.Add(Me.TheAudioServer)
        Me.Controls.Add(Me.AudioServers)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.GetTrackNames)
        Me.Controls.Add(Me.folder)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MaxResults)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Preferences"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preferences"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents MaxResults As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SelectFolder As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents folder As System.Windows.Forms.TextBox
    Friend WithEvents GetTrackNames As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AudioServers As System.Windows.Forms.ListView
    Friend WithEvents AudioDBservers As System.Windows.Forms.ImageList
    Friend WithEvents TheAudioServer As System.Windows.Forms.Label

End Class
