<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AudioInputSelection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AudioInputSelection))
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.AudioInputDropdown = New Telerik.WinControls.UI.RadDropDownList
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.BubbleBar1 = New TelerikBubbleBar.BubbleBar
        Me.OKButton = New Telerik.WinControls.UI.RadButtonElement
        Me.BottomPanel = New System.Windows.Forms.Panel
        CType(Me.AudioInputDropdown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BubbleBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BottomPanel.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(36, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(325, 77)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "The selected audio device has multiple input lines.  Please select the appropriat" & _
            "e input line from the list below."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(36, 123)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 20)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Audio input line:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AudioInputDropdown
        '
        Me.AudioInputDropdown.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.AudioInputDropdown.AutoSize = False
        Me.AudioInputDropdown.DropDownAnimationEnabled = True
        Me.AudioInputDropdown.Location = New System.Drawing.Point(149, 123)
        Me.AudioInputDropdown.MaxDropDownItems = 0
        Me.AudioInputDropdown.Name = "AudioInputDropdown"
        Me.AudioInputDropdown.ShowImageInEditorArea = True
        Me.AudioInputDropdown.Size = New System.Drawing.Size(212, 20)
        Me.AudioInputDropdown.TabIndex = 13
        Me.AudioInputDropdown.Text = "RadDropDownList1"
        Me.AudioInputDropdown.ThemeName = "Office2010Black"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.logo
        Me.PictureBox1.InitialImage = My.Resources.Resources.logo
        Me.PictureBox1.Location = New System.Drawing.Point(13, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(150, 64)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'BubbleBar1
        '
        Me.BubbleBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BubbleBar1.BackColor = System.Drawing.Color.Transparent
        Me.BubbleBar1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.OKButton})
        Me.BubbleBar1.Location = New System.Drawing.Point(326, 20)
        Me.BubbleBar1.Name = "BubbleBar1"
        Me.BubbleBar1.Size = New System.Drawing.Size(63, 63)
        Me.BubbleBar1.TabIndex = 3
        Me.BubbleBar1.Text = "BubbleBar1"
        '
        'OKButton
        '
        Me.OKButton.AccessibleDescription = "OKButton"
        Me.OKButton.AccessibleName = "OKButton"
        Me.OKButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.OKButton.Image = My.Resources.Resources.yes
        Me.OKButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Padding = New System.Windows.Forms.Padding(4)
        Me.OKButton.ScaleTransform = New System.Drawing.SizeF(0.65!, 0.65!)
        Me.OKButton.ShowBorder = False
        Me.OKButton.Text = "RadButtonElement3"
        Me.OKButton.ToolTipText = "Choose this audio input line..."
        Me.OKButton.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Transparent
        Me.BottomPanel.Controls.Add(Me.BubbleBar1)
        Me.BottomPanel.Controls.Add(Me.PictureBox1)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 154)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(8)
        Me.BottomPanel.Size = New System.Drawing.Size(401, 94)
        Me.BottomPanel.TabIndex = 15
        '
        'AudioInputSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.background
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(401, 248)
        Me.ControlBox = False
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.AudioInputDropdown)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AudioInputSelection"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SmartEye :: Audio input line selection"
        CType(Me.AudioInputDropdown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BubbleBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BottomPanel.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AudioInputDropdown As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents BubbleBar1 As TelerikBubbleBar.BubbleBar
    Friend WithEvents OKButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
End Class
