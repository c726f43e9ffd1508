<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Capture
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
        Me.RecordButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.SaveButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.CancelButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PreviewPanel = New Telerik.WinControls.UI.RadPanel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.LeftLevelBar = New Telerik.WinControls.UI.RadProgressBar()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RightLevelBar = New Telerik.WinControls.UI.RadProgressBar()
        Me.RecordingProgressLabel = New Telerik.WinControls.UI.RadLabel()
        Me.ErrorImage = New System.Windows.Forms.PictureBox()
        Me.ErrorLabel = New Telerik.WinControls.UI.RadLabel()
        Me.RecordingTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DealDataPanel = New System.Windows.Forms.Panel()
        Me.DealDataTableLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.BottomPanel.SuspendLayout()
        Me.DealDataPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Transparent
        Me.BottomPanel.Controls.Add(Me.BubbleBar1)
        Me.BottomPanel.Controls.Add(Me.PictureBox1)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 474)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(8)
        Me.BottomPanel.Size = New System.Drawing.Size(900, 86)
        '
        'BubbleBar1
        '
        Me.BubbleBar1.BackColor = System.Drawing.Color.Transparent
        Me.BubbleBar1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RecordButton, Me.SaveButton, Me.CancelButton})
        Me.BubbleBar1.Location = New System.Drawing.Point(680, 16)
        Me.BubbleBar1.Name = "BubbleBar1"
        Me.BubbleBar1.Size = New System.Drawing.Size(212, 55)
        '
        'RecordButton
        '
        Me.RecordButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.RecordButton.Image = My.Resources.Resources.record
        Me.RecordButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.RecordButton.Name = "RecordButton"
        Me.RecordButton.ShowBorder = False
        Me.RecordButton.Text = "RecordButton"
        Me.RecordButton.ToolTipText = "Start recording..."
        '
        'SaveButton
        '
        Me.SaveButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.SaveButton.Image = My.Resources.Resources.yes
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.ShowBorder = False
        Me.SaveButton.Text = "SaveButton"
        Me.SaveButton.ToolTipText = "Save the recording..."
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
        'PreviewPanel
        '
        Me.PreviewPanel.Location = New System.Drawing.Point(12, 12)
        Me.PreviewPanel.Name = "PreviewPanel"
        Me.PreviewPanel.Size = New System.Drawing.Size(480, 360)
        Me.PreviewPanel.BackColor = System.Drawing.Color.Black
        '
        'RadLabel1
        '
        Me.RadLabel1.AutoSize = False
        Me.RadLabel1.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel1.Location = New System.Drawing.Point(12, 380)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(20, 21)
        Me.RadLabel1.Text = "L"
        '
        'LeftLevelBar
        '
        Me.LeftLevelBar.Location = New System.Drawing.Point(36, 382)
        Me.LeftLevelBar.Name = "LeftLevelBar"
        Me.LeftLevelBar.Size = New System.Drawing.Size(456, 16)
        '
        'RadLabel2
        '
        Me.RadLabel2.AutoSize = False
        Me.RadLabel2.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel2.Location = New System.Drawing.Point(12, 402)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(20, 21)
        Me.RadLabel2.Text = "R"
        '
        'RightLevelBar
        '
        Me.RightLevelBar.Location = New System.Drawing.Point(36, 404)
        Me.RightLevelBar.Name = "RightLevelBar"
        Me.RightLevelBar.Size = New System.Drawing.Size(456, 16)
        '
        'RecordingProgressLabel
        '
        Me.RecordingProgressLabel.AutoSize = False
        Me.RecordingProgressLabel.BackColor = System.Drawing.Color.Transparent
        Me.RecordingProgressLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecordingProgressLabel.Location = New System.Drawing.Point(12, 426)
        Me.RecordingProgressLabel.Name = "RecordingProgressLabel"
        Me.RecordingProgressLabel.Size = New System.Drawing.Size(480, 21)
        Me.RecordingProgressLabel.Text = ""
        '
        'ErrorImage
        '
        Me.ErrorImage.Location = New System.Drawing.Point(12, 448)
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
        Me.ErrorLabel.Location = New System.Drawing.Point(36, 448)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(456, 21)
        Me.ErrorLabel.Text = "The recording devices could not be started."
        Me.ErrorLabel.Visible = False
        '
        'RecordingTimer
        '
        Me.RecordingTimer.Interval = 1000
        '
        'DealDataPanel
        '
        Me.DealDataPanel.Location = New System.Drawing.Point(504, 12)
        Me.DealDataPanel.Name = "DealDataPanel"
        Me.DealDataPanel.Size = New System.Drawing.Size(384, 456)
        Me.DealDataPanel.AutoScroll = True
        Me.DealDataPanel.BackColor = System.Drawing.Color.Transparent
        Me.DealDataPanel.Controls.Add(Me.DealDataTableLayout)
        '
        'DealDataTableLayout
        '
        Me.DealDataTableLayout.ColumnCount = 2
        Me.DealDataTableLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.DealDataTableLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.DealDataTableLayout.AutoSize = True
        Me.DealDataTableLayout.Dock = System.Windows.Forms.DockStyle.Top
        Me.DealDataTableLayout.Name = "DealDataTableLayout"
        '
        'Capture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.background
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Controls.Add(Me.PreviewPanel)
        Me.Controls.Add(Me.RadLabel1)
        Me.Controls.Add(Me.LeftLevelBar)
        Me.Controls.Add(Me.RadLabel2)
        Me.Controls.Add(Me.RightLevelBar)
        Me.Controls.Add(Me.RecordingProgressLabel)
        Me.Controls.Add(Me.ErrorImage)
        Me.Controls.Add(Me.ErrorLabel)
        Me.Controls.Add(Me.DealDataPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Capture"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SmartEye :: New Recording"
        Me.BottomPanel.ResumeLayout(False)
        Me.DealDataPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents PictureBox1 As Windows.Forms.PictureBox
    Friend WithEvents BottomPanel As Windows.Forms.Panel
    Friend WithEvents BubbleBar1 As TelerikBubbleBar.BubbleBar
    Friend WithEvents RecordButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents SaveButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CancelButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents PreviewPanel As Telerik.WinControls.UI.RadPanel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RightLevelBar As Telerik.WinControls.UI.RadProgressBar
    Friend WithEvents RecordingProgressLabel As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LeftLevelBar As Telerik.WinControls.UI.RadProgressBar
    Friend WithEvents ErrorLabel As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ErrorImage As Windows.Forms.PictureBox
    Friend WithEvents RecordingTimer As Windows.Forms.Timer
    Friend WithEvents DealDataPanel As Windows.Forms.Panel
    Friend WithEvents DealDataTableLayout As Windows.Forms.TableLayoutPanel
End Class
