<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
    Inherits Telerik.WinControls.UI.RadForm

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
        Me.components = New System.ComponentModel.Container()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.BubbleBar1 = New TelerikBubbleBar.BubbleBar()
        Me.VideoSettingsButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.AudioSettingsButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.TestSoundButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.SaveButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.CancelButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.RadPageView1 = New Telerik.WinControls.UI.RadPageView()
        Me.DevicePage = New Telerik.WinControls.UI.RadPageViewPage()
        Me.ArchivalPage = New Telerik.WinControls.UI.RadPageViewPage()
        Me.AdvancedPage = New Telerik.WinControls.UI.RadPageViewPage()
        Me.IconList = New System.Windows.Forms.ImageList(Me.components)
        Me.DevicesList = New Telerik.WinControls.UI.RadListView()
        Me.PreviewPanel = New Telerik.WinControls.UI.RadPanel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.LeftLevelBar = New Telerik.WinControls.UI.RadProgressBar()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RightLevelBar = New Telerik.WinControls.UI.RadProgressBar()
        Me.ErrorImage = New System.Windows.Forms.PictureBox()
        Me.ErrorLabel = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel6 = New Telerik.WinControls.UI.RadLabel()
        Me.AudioInputLevel = New System.Windows.Forms.TrackBar()
        Me.RadLabel8 = New Telerik.WinControls.UI.RadLabel()
        Me.FlipVideoImage = New Telerik.WinControls.UI.RadCheckBox()
        Me.ArchiveGridImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.ArchiveScheduleGrid = New Telerik.WinControls.UI.RadGridView()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.BandwidthThrottlingTrackBar = New System.Windows.Forms.TrackBar()
        Me.BandwidthThrottlingLabel = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.ServiceStatusUpdateIntervalTrackBar = New System.Windows.Forms.TrackBar()
        Me.ServiceStatusUpdateIntervalLabel = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel7 = New Telerik.WinControls.UI.RadLabel()
        Me.VerboseLogging = New Telerik.WinControls.UI.RadCheckBox()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Transparent
        Me.BottomPanel.Controls.Add(Me.BubbleBar1)
        Me.BottomPanel.Controls.Add(Me.PictureBox1)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 434)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(8)
        Me.BottomPanel.Size = New System.Drawing.Size(860, 86)
        '
        'BubbleBar1
        '
        Me.BubbleBar1.BackColor = System.Drawing.Color.Transparent
        Me.BubbleBar1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.VideoSettingsButton, Me.AudioSettingsButton, Me.TestSoundButton, Me.SaveButton, Me.CancelButton})
        Me.BubbleBar1.Location = New System.Drawing.Point(500, 16)
        Me.BubbleBar1.Name = "BubbleBar1"
        Me.BubbleBar1.Size = New System.Drawing.Size(352, 55)
        '
        'VideoSettingsButton
        '
        Me.VideoSettingsButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.VideoSettingsButton.Image = My.Resources.Resources.preview
        Me.VideoSettingsButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.VideoSettingsButton.Name = "VideoSettingsButton"
        Me.VideoSettingsButton.ShowBorder = False
        Me.VideoSettingsButton.Text = "VideoSettingsButton"
        Me.VideoSettingsButton.ToolTipText = "Video device settings..."
        '
        'AudioSettingsButton
        '
        Me.AudioSettingsButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.AudioSettingsButton.Image = My.Resources.Resources.settings3
        Me.AudioSettingsButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.AudioSettingsButton.Name = "AudioSettingsButton"
        Me.AudioSettingsButton.ShowBorder = False
        Me.AudioSettingsButton.Text = "AudioSettingsButton"
        Me.AudioSettingsButton.ToolTipText = "Audio device settings..."
        '
        'TestSoundButton
        '
        Me.TestSoundButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.TestSoundButton.Image = My.Resources.Resources.info
        Me.TestSoundButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.TestSoundButton.Name = "TestSoundButton"
        Me.TestSoundButton.ShowBorder = False
        Me.TestSoundButton.Text = "TestSoundButton"
        Me.TestSoundButton.ToolTipText = "Play a test sound..."
        '
        'SaveButton
        '
        Me.SaveButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.SaveButton.Image = My.Resources.Resources.yes
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.ShowBorder = False
        Me.SaveButton.Text = "SaveButton"
        Me.SaveButton.ToolTipText = "Save settings..."
        '
        'CancelButton
        '
        Me.CancelButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.CancelButton.Image = My.Resources.Resources.no
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.ShowBorder = False
        Me.CancelButton.Text = "CancelButton"
        Me.CancelButton.ToolTipText = "Cancel..."
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.logo
        Me.PictureBox1.Location = New System.Drawing.Point(13, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(150, 56)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabStop = False
        '
        'RadPageView1
        '
        Me.RadPageView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadPageView1.Name = "RadPageView1"
        Me.RadPageView1.Controls.Add(Me.DevicePage)
        Me.RadPageView1.Controls.Add(Me.ArchivalPage)
        Me.RadPageView1.Controls.Add(Me.AdvancedPage)
        '
        'DevicePage
        '
        Me.DevicePage.Controls.Add(Me.DevicesList)
        Me.DevicePage.Controls.Add(Me.PreviewPanel)
        Me.DevicePage.Controls.Add(Me.RadLabel1)
        Me.DevicePage.Controls.Add(Me.LeftLevelBar)
        Me.DevicePage.Controls.Add(Me.RadLabel2)
        Me.DevicePage.Controls.Add(Me.RightLevelBar)
        Me.DevicePage.Controls.Add(Me.RadLabel6)
        Me.DevicePage.Controls.Add(Me.AudioInputLevel)
        Me.DevicePage.Controls.Add(Me.RadLabel8)
        Me.DevicePage.Controls.Add(Me.FlipVideoImage)
        Me.DevicePage.Name = "DevicePage"
        Me.DevicePage.Text = "Devices"
        '
        'DevicesList
        '
        Me.DevicesList.Location = New System.Drawing.Point(8, 8)
        Me.DevicesList.Name = "DevicesList"
        Me.DevicesList.Size = New System.Drawing.Size(300, 330)
        Me.DevicesList.Groups.AddRange(New Telerik.WinControls.UI.ListViewDataItemGroup() {New Telerik.WinControls.UI.ListViewDataItemGroup("Video capture devices"), New Telerik.WinControls.UI.ListViewDataItemGroup("Audio capture devices")})
        '
        'PreviewPanel
        '
        Me.PreviewPanel.Location = New System.Drawing.Point(320, 8)
        Me.PreviewPanel.Name = "PreviewPanel"
        Me.PreviewPanel.Size = New System.Drawing.Size(320, 240)
        Me.PreviewPanel.BackColor = System.Drawing.Color.Black
        Me.PreviewPanel.Controls.Add(Me.ErrorImage)
        Me.PreviewPanel.Controls.Add(Me.ErrorLabel)
        '
        'RadLabel1
        '
        Me.RadLabel1.AutoSize = False
        Me.RadLabel1.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel1.Location = New System.Drawing.Point(320, 256)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(20, 21)
        Me.RadLabel1.Text = "L"
        '
        'LeftLevelBar
        '
        Me.LeftLevelBar.Location = New System.Drawing.Point(344, 258)
        Me.LeftLevelBar.Name = "LeftLevelBar"
        Me.LeftLevelBar.Size = New System.Drawing.Size(296, 16)
        '
        'RadLabel2
        '
        Me.RadLabel2.AutoSize = False
        Me.RadLabel2.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel2.Location = New System.Drawing.Point(320, 278)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(20, 21)
        Me.RadLabel2.Text = "R"
        '
        'RightLevelBar
        '
        Me.RightLevelBar.Location = New System.Drawing.Point(344, 280)
        Me.RightLevelBar.Name = "RightLevelBar"
        Me.RightLevelBar.Size = New System.Drawing.Size(296, 16)
        '
        'ErrorImage
        '
        Me.ErrorImage.Location = New System.Drawing.Point(12, 110)
        Me.ErrorImage.Name = "ErrorImage"
        Me.ErrorImage.Size = New System.Drawing.Size(20, 20)
        Me.ErrorImage.Image = My.Resources.Resources._error
        Me.ErrorImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ErrorImage.Visible = False
        '
        'ErrorLabel
        '
        Me.ErrorLabel.AutoSize = False
        Me.ErrorLabel.BackColor = System.Drawing.Color.Transparent
        Me.ErrorLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLabel.Location = New System.Drawing.Point(36, 110)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.ForeColor = System.Drawing.Color.White
        Me.ErrorLabel.Size = New System.Drawing.Size(276, 21)
        Me.ErrorLabel.Text = "Choose a video and an audio device."
        Me.ErrorLabel.Visible = False
        '
        'RadLabel6
        '
        Me.RadLabel6.AutoSize = False
        Me.RadLabel6.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel6.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel6.Location = New System.Drawing.Point(320, 336)
        Me.RadLabel6.Name = "RadLabel6"
        Me.RadLabel6.Size = New System.Drawing.Size(130, 21)
        Me.RadLabel6.Text = "Audio input level:"
        '
        'AudioInputLevel
        '
        Me.AudioInputLevel.Location = New System.Drawing.Point(450, 330)
        Me.AudioInputLevel.Name = "AudioInputLevel"
        Me.AudioInputLevel.Size = New System.Drawing.Size(190, 45)
        Me.AudioInputLevel.Minimum = 0
        Me.AudioInputLevel.Maximum = 100
        Me.AudioInputLevel.TickFrequency = 10
        '
        'RadLabel8
        '
        Me.RadLabel8.AutoSize = False
        Me.RadLabel8.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel8.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel8.Location = New System.Drawing.Point(8, 346)
        Me.RadLabel8.Name = "RadLabel8"
        Me.RadLabel8.Size = New System.Drawing.Size(100, 21)
        Me.RadLabel8.Text = "Video image:"
        '
        'FlipVideoImage
        '
        Me.FlipVideoImage.Location = New System.Drawing.Point(110, 348)
        Me.FlipVideoImage.Name = "FlipVideoImage"
        Me.FlipVideoImage.Size = New System.Drawing.Size(200, 20)
        Me.FlipVideoImage.Text = "Flip the video image"
        '
        'ArchivalPage
        '
        Me.ArchivalPage.Controls.Add(Me.RadLabel3)
        Me.ArchivalPage.Controls.Add(Me.ArchiveScheduleGrid)
        Me.ArchivalPage.Controls.Add(Me.RadLabel4)
        Me.ArchivalPage.Controls.Add(Me.BandwidthThrottlingTrackBar)
        Me.ArchivalPage.Controls.Add(Me.BandwidthThrottlingLabel)
        Me.ArchivalPage.Name = "ArchivalPage"
        Me.ArchivalPage.Text = "Archival"
        '
        'RadLabel3
        '
        Me.RadLabel3.AutoSize = False
        Me.RadLabel3.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel3.Location = New System.Drawing.Point(8, 8)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(660, 40)
        Me.RadLabel3.Text = "Click an hour (or a day) to change its uploads: none, throttled (good quality), full quality."
        '
        'ArchiveScheduleGrid
        '
        Me.ArchiveScheduleGrid.Location = New System.Drawing.Point(8, 52)
        Me.ArchiveScheduleGrid.Name = "ArchiveScheduleGrid"
        Me.ArchiveScheduleGrid.Size = New System.Drawing.Size(844, 230)
        '
        'RadLabel4
        '
        Me.RadLabel4.AutoSize = False
        Me.RadLabel4.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel4.Location = New System.Drawing.Point(8, 300)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(150, 21)
        Me.RadLabel4.Text = "Bandwidth throttling:"
        '
        'BandwidthThrottlingTrackBar
        '
        Me.BandwidthThrottlingTrackBar.Location = New System.Drawing.Point(160, 294)
        Me.BandwidthThrottlingTrackBar.Name = "BandwidthThrottlingTrackBar"
        Me.BandwidthThrottlingTrackBar.Size = New System.Drawing.Size(360, 45)
        Me.BandwidthThrottlingTrackBar.Minimum = 0
        Me.BandwidthThrottlingTrackBar.Maximum = 9
        Me.BandwidthThrottlingTrackBar.TickFrequency = 1
        '
        'BandwidthThrottlingLabel
        '
        Me.BandwidthThrottlingLabel.AutoSize = False
        Me.BandwidthThrottlingLabel.BackColor = System.Drawing.Color.Transparent
        Me.BandwidthThrottlingLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BandwidthThrottlingLabel.Location = New System.Drawing.Point(530, 300)
        Me.BandwidthThrottlingLabel.Name = "BandwidthThrottlingLabel"
        Me.BandwidthThrottlingLabel.Size = New System.Drawing.Size(140, 21)
        Me.BandwidthThrottlingLabel.Text = ""
        '
        'AdvancedPage
        '
        Me.AdvancedPage.Controls.Add(Me.RadLabel5)
        Me.AdvancedPage.Controls.Add(Me.ServiceStatusUpdateIntervalTrackBar)
        Me.AdvancedPage.Controls.Add(Me.ServiceStatusUpdateIntervalLabel)
        Me.AdvancedPage.Controls.Add(Me.RadLabel7)
        Me.AdvancedPage.Controls.Add(Me.VerboseLogging)
        Me.AdvancedPage.Name = "AdvancedPage"
        Me.AdvancedPage.Text = "Advanced"
        '
        'RadLabel5
        '
        Me.RadLabel5.AutoSize = False
        Me.RadLabel5.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel5.Location = New System.Drawing.Point(8, 14)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(210, 21)
        Me.RadLabel5.Text = "Service status update interval:"
        '
        'ServiceStatusUpdateIntervalTrackBar
        '
        Me.ServiceStatusUpdateIntervalTrackBar.Location = New System.Drawing.Point(220, 8)
        Me.ServiceStatusUpdateIntervalTrackBar.Name = "ServiceStatusUpdateIntervalTrackBar"
        Me.ServiceStatusUpdateIntervalTrackBar.Size = New System.Drawing.Size(300, 45)
        Me.ServiceStatusUpdateIntervalTrackBar.Minimum = 1
        Me.ServiceStatusUpdateIntervalTrackBar.Maximum = 60
        Me.ServiceStatusUpdateIntervalTrackBar.TickFrequency = 5
        '
        'ServiceStatusUpdateIntervalLabel
        '
        Me.ServiceStatusUpdateIntervalLabel.AutoSize = False
        Me.ServiceStatusUpdateIntervalLabel.BackColor = System.Drawing.Color.Transparent
        Me.ServiceStatusUpdateIntervalLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServiceStatusUpdateIntervalLabel.Location = New System.Drawing.Point(530, 14)
        Me.ServiceStatusUpdateIntervalLabel.Name = "ServiceStatusUpdateIntervalLabel"
        Me.ServiceStatusUpdateIntervalLabel.Size = New System.Drawing.Size(140, 21)
        Me.ServiceStatusUpdateIntervalLabel.Text = ""
        '
        'RadLabel7
        '
        Me.RadLabel7.AutoSize = False
        Me.RadLabel7.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel7.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel7.Location = New System.Drawing.Point(8, 66)
        Me.RadLabel7.Name = "RadLabel7"
        Me.RadLabel7.Size = New System.Drawing.Size(210, 21)
        Me.RadLabel7.Text = "Archive service log:"
        '
        'VerboseLogging
        '
        Me.VerboseLogging.Location = New System.Drawing.Point(220, 66)
        Me.VerboseLogging.Name = "VerboseLogging"
        Me.VerboseLogging.Size = New System.Drawing.Size(200, 20)
        Me.VerboseLogging.Text = "Verbose logging"
        '
        'Settings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.background
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(860, 520)
        Me.Controls.Add(Me.RadPageView1)
        Me.Controls.Add(Me.BottomPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Settings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SmartEye :: Settings"
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents BubbleBar1 As TelerikBubbleBar.BubbleBar
    Friend WithEvents SaveButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CancelButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents RootRadElement1 As Telerik.WinControls.RootRadElement
    Friend WithEvents RadPageView1 As Telerik.WinControls.UI.RadPageView
    Friend WithEvents DevicePage As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents ArchivalPage As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LeftLevelBar As Telerik.WinControls.UI.RadProgressBar
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RightLevelBar As Telerik.WinControls.UI.RadProgressBar
    Friend WithEvents PreviewPanel As Telerik.WinControls.UI.RadPanel
    Friend WithEvents ErrorImage As PictureBox
    Friend WithEvents ErrorLabel As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DevicesList As Telerik.WinControls.UI.RadListView
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend WithEvents RootRadElement2 As Telerik.WinControls.RootRadElement
    Friend WithEvents ArchiveScheduleGrid As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ArchiveGridImageList As System.Windows.Forms.ImageList
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BandwidthThrottlingLabel As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BandwidthThrottlingTrackBar As TrackBar
    Friend WithEvents VideoSettingsButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents AudioSettingsButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents AdvancedPage As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ServiceStatusUpdateIntervalLabel As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ServiceStatusUpdateIntervalTrackBar As TrackBar
    Friend WithEvents TestSoundButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents VerboseLogging As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents RadLabel6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents AudioInputLevel As TrackBar
    Friend WithEvents RadLabel7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents FlipVideoImage As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents RadLabel8 As Telerik.WinControls.UI.RadLabel
End Class
