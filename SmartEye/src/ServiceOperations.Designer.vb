<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ServiceOperations
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.BubbleBar1 = New TelerikBubbleBar.BubbleBar()
        Me.StartButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.StopButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.CancelButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.UnarchivedTransactionsTimer = New System.Windows.Forms.Timer(Me.components)
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.ServiceStatusLabel = New Telerik.WinControls.UI.RadLabel()
        Me.UnarchivedTransactionsLabel = New Telerik.WinControls.UI.RadLabel()
        Me.RadListControl1 = New Telerik.WinControls.UI.RadListControl()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Transparent
        Me.BottomPanel.Controls.Add(Me.BubbleBar1)
        Me.BottomPanel.Controls.Add(Me.PictureBox1)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 314)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(8)
        Me.BottomPanel.Size = New System.Drawing.Size(520, 86)
        Me.BottomPanel.TabIndex = 0
        '
        'BubbleBar1
        '
        Me.BubbleBar1.BackColor = System.Drawing.Color.Transparent
        Me.BubbleBar1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.StartButton, Me.StopButton, Me.CancelButton})
        Me.BubbleBar1.Location = New System.Drawing.Point(300, 16)
        Me.BubbleBar1.Name = "BubbleBar1"
        Me.BubbleBar1.Size = New System.Drawing.Size(212, 55)
        Me.BubbleBar1.TabIndex = 1
        '
        'StartButton
        '
        Me.StartButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.StartButton.Image = My.Resources.Resources.yes
        Me.StartButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.ShowBorder = False
        Me.StartButton.Text = "StartButton"
        Me.StartButton.ToolTipText = "Start the archive service..."
        '
        'StopButton
        '
        Me.StopButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.StopButton.Image = My.Resources.Resources._error
        Me.StopButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.ShowBorder = False
        Me.StopButton.Text = "StopButton"
        Me.StopButton.ToolTipText = "Stop the archive service..."
        '
        'CancelButton
        '
        Me.CancelButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.CancelButton.Image = My.Resources.Resources.no
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.ShowBorder = False
        Me.CancelButton.Text = "CancelButton"
        Me.CancelButton.ToolTipText = "Close..."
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
        'UnarchivedTransactionsTimer
        '
        Me.UnarchivedTransactionsTimer.Interval = 5000
        '
        'RadLabel1
        '
        Me.RadLabel1.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel1.Location = New System.Drawing.Point(12, 12)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(170, 21)
        Me.RadLabel1.Text = "Archive service status:"
        '
        'ServiceStatusLabel
        '
        Me.ServiceStatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.ServiceStatusLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServiceStatusLabel.Location = New System.Drawing.Point(190, 12)
        Me.ServiceStatusLabel.Name = "ServiceStatusLabel"
        Me.ServiceStatusLabel.Size = New System.Drawing.Size(200, 21)
        Me.ServiceStatusLabel.Text = "N/A"
        '
        'RadLabel2
        '
        Me.RadLabel2.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel2.Location = New System.Drawing.Point(12, 38)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(170, 21)
        Me.RadLabel2.Text = "Unarchived transactions:"
        '
        'UnarchivedTransactionsLabel
        '
        Me.UnarchivedTransactionsLabel.BackColor = System.Drawing.Color.Transparent
        Me.UnarchivedTransactionsLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnarchivedTransactionsLabel.Location = New System.Drawing.Point(190, 38)
        Me.UnarchivedTransactionsLabel.Name = "UnarchivedTransactionsLabel"
        Me.UnarchivedTransactionsLabel.Size = New System.Drawing.Size(200, 21)
        Me.UnarchivedTransactionsLabel.Text = "N/A"
        '
        'RadLabel3
        '
        Me.RadLabel3.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel3.Location = New System.Drawing.Point(12, 70)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(300, 21)
        Me.RadLabel3.Text = "Service messages (newest first):"
        '
        'RadListControl1
        '
        Me.RadListControl1.Location = New System.Drawing.Point(12, 94)
        Me.RadListControl1.Name = "RadListControl1"
        Me.RadListControl1.Size = New System.Drawing.Size(496, 212)
        Me.RadListControl1.TabIndex = 2
        '
        'ServiceOperations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.background
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(520, 400)
        Me.Controls.Add(Me.RadLabel1)
        Me.Controls.Add(Me.ServiceStatusLabel)
        Me.Controls.Add(Me.RadLabel2)
        Me.Controls.Add(Me.UnarchivedTransactionsLabel)
        Me.Controls.Add(Me.RadLabel3)
        Me.Controls.Add(Me.RadListControl1)
        Me.Controls.Add(Me.BottomPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ServiceOperations"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SmartEye :: Service Operations"
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents BubbleBar1 As TelerikBubbleBar.BubbleBar
    Friend WithEvents CancelButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents StartButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents StopButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents UnarchivedTransactionsTimer As System.Windows.Forms.Timer
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadListControl1 As Telerik.WinControls.UI.RadListControl
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents UnarchivedTransactionsLabel As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ServiceStatusLabel As Telerik.WinControls.UI.RadLabel
End Class
