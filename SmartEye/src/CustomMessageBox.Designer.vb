<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomMessageBox
    Inherits Telerik.WinControls.UI.RadForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.LeftButton = New Telerik.WinControls.UI.RadButton()
        Me.RightButton = New Telerik.WinControls.UI.RadButton()
        Me.SupportPanel = New Telerik.WinControls.UI.RadPanel()
        Me.SupportLabel = New Telerik.WinControls.UI.RadLabel()
        Me.IconPanel = New System.Windows.Forms.Panel()
        Me.IconImage = New System.Windows.Forms.PictureBox()
        Me.MessagePanel = New Telerik.WinControls.UI.RadScrollablePanel()
        Me.MessageLabel = New Telerik.WinControls.UI.RadLabel()
        Me.BottomPanel.SuspendLayout()
        Me.SupportPanel.SuspendLayout()
        Me.IconPanel.SuspendLayout()
        Me.MessagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.LeftButton)
        Me.BottomPanel.Controls.Add(Me.RightButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 136)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(400, 48)
        Me.BottomPanel.TabIndex = 0
        '
        'LeftButton
        '
        Me.LeftButton.Location = New System.Drawing.Point(72, 10)
        Me.LeftButton.Name = "LeftButton"
        Me.LeftButton.Size = New System.Drawing.Size(120, 28)
        Me.LeftButton.TabIndex = 0
        Me.LeftButton.Text = "OK"
        '
        'RightButton
        '
        Me.RightButton.Location = New System.Drawing.Point(208, 10)
        Me.RightButton.Name = "RightButton"
        Me.RightButton.Size = New System.Drawing.Size(120, 28)
        Me.RightButton.TabIndex = 1
        Me.RightButton.Text = "Cancel"
        '
        'SupportPanel
        '
        Me.SupportPanel.Controls.Add(Me.SupportLabel)
        Me.SupportPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SupportPanel.Location = New System.Drawing.Point(0, 112)
        Me.SupportPanel.Name = "SupportPanel"
        Me.SupportPanel.Size = New System.Drawing.Size(400, 24)
        Me.SupportPanel.TabIndex = 1
        '
        'SupportLabel
        '
        Me.SupportLabel.Location = New System.Drawing.Point(8, 3)
        Me.SupportLabel.Name = "SupportLabel"
        Me.SupportLabel.Size = New System.Drawing.Size(384, 18)
        Me.SupportLabel.TabIndex = 0
        Me.SupportLabel.Text = "Click here for SmartEye support"
        '
        'IconPanel
        '
        Me.IconPanel.Controls.Add(Me.IconImage)
        Me.IconPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.IconPanel.Location = New System.Drawing.Point(0, 0)
        Me.IconPanel.Name = "IconPanel"
        Me.IconPanel.Size = New System.Drawing.Size(64, 112)
        Me.IconPanel.TabIndex = 2
        '
        'IconImage
        '
        Me.IconImage.Location = New System.Drawing.Point(12, 12)
        Me.IconImage.Name = "IconImage"
        Me.IconImage.Size = New System.Drawing.Size(40, 40)
        Me.IconImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.IconImage.TabIndex = 0
        Me.IconImage.TabStop = False
        '
        'MessagePanel
        '
        Me.MessagePanel.Controls.Add(Me.MessageLabel)
        Me.MessagePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MessagePanel.Location = New System.Drawing.Point(64, 0)
        Me.MessagePanel.Name = "MessagePanel"
        Me.MessagePanel.Size = New System.Drawing.Size(336, 112)
        Me.MessagePanel.TabIndex = 3
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoSize = False
        Me.MessageLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.Location = New System.Drawing.Point(4, 8)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(300, 96)
        Me.MessageLabel.TabIndex = 0
        Me.MessageLabel.Text = "Message"
        '
        'CustomMessageBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 184)
        Me.ControlBox = False
        Me.Controls.Add(Me.MessagePanel)
        Me.Controls.Add(Me.IconPanel)
        Me.Controls.Add(Me.SupportPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomMessageBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SmartEye Message"
        Me.BottomPanel.ResumeLayout(False)
        Me.SupportPanel.ResumeLayout(False)
        Me.IconPanel.ResumeLayout(False)
        Me.MessagePanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents LeftButton As Telerik.WinControls.UI.RadButton
    Friend WithEvents SupportPanel As Telerik.WinControls.UI.RadPanel
    Friend WithEvents IconPanel As System.Windows.Forms.Panel
    Friend WithEvents IconImage As System.Windows.Forms.PictureBox
    Friend WithEvents RightButton As Telerik.WinControls.UI.RadButton
    Friend WithEvents MessagePanel As Telerik.WinControls.UI.RadScrollablePanel
    Friend WithEvents MessageLabel As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupportLabel As Telerik.WinControls.UI.RadLabel
End Class
