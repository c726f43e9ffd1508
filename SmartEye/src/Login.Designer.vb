<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.BubbleBar1 = New TelerikBubbleBar.BubbleBar()
        Me.CancelButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.AuthenticateButton = New System.Windows.Forms.Button()
        Me.LinkLabelEmailSupport = New System.Windows.Forms.LinkLabel()
        Me.BottomPanel.SuspendLayout()
        CType(Me.BubbleBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Transparent
        Me.BottomPanel.Controls.Add(Me.BubbleBar1)
        Me.BottomPanel.Controls.Add(Me.PictureBox1)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 173)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(8)
        Me.BottomPanel.Size = New System.Drawing.Size(400, 86)
        Me.BottomPanel.TabIndex = 5
        '
        'BubbleBar1
        '
        Me.BubbleBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BubbleBar1.BackColor = System.Drawing.Color.Transparent
        Me.BubbleBar1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.CancelButton})
        Me.BubbleBar1.Location = New System.Drawing.Point(271, 20)
        Me.BubbleBar1.Name = "BubbleBar1"
        Me.BubbleBar1.Size = New System.Drawing.Size(117, 55)
        Me.BubbleBar1.TabIndex = 3
        Me.BubbleBar1.Text = "BubbleBar1"
        '
        'CancelButton
        '
        Me.CancelButton.AccessibleDescription = "CancelButton"
        Me.CancelButton.AccessibleName = "CancelButton"
        Me.CancelButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.CancelButton.Image = Global.LorreZo.SmartEye.My.Resources.Resources.no
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Padding = New System.Windows.Forms.Padding(4)
        Me.CancelButton.ScaleTransform = New System.Drawing.SizeF(0.65!, 0.65!)
        Me.CancelButton.ShowBorder = False
        Me.CancelButton.Text = "RadButtonElement4"
        Me.CancelButton.ToolTipText = "Exit program..."
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = Global.LorreZo.SmartEye.My.Resources.Resources.logo
        Me.PictureBox1.InitialImage = Global.LorreZo.SmartEye.My.Resources.Resources.logo
        Me.PictureBox1.Location = New System.Drawing.Point(13, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(150, 56)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(37, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(320, 94)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AuthenticateButton
        '
        Me.AuthenticateButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.AuthenticateButton.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AuthenticateButton.Location = New System.Drawing.Point(37, 132)
        Me.AuthenticateButton.Name = "AuthenticateButton"
        Me.AuthenticateButton.Size = New System.Drawing.Size(320, 40)
        Me.AuthenticateButton.TabIndex = 11
        Me.AuthenticateButton.Text = "Authenticate"
        Me.AuthenticateButton.UseVisualStyleBackColor = False
        '
        'LinkLabelEmailSupport
        '
        Me.LinkLabelEmailSupport.AutoSize = True
        Me.LinkLabelEmailSupport.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabelEmailSupport.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabelEmailSupport.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.LinkLabelEmailSupport.Location = New System.Drawing.Point(37, 99)
        Me.LinkLabelEmailSupport.Name = "LinkLabelEmailSupport"
        Me.LinkLabelEmailSupport.Size = New System.Drawing.Size(204, 17)
        Me.LinkLabelEmailSupport.TabIndex = 10
        Me.LinkLabelEmailSupport.TabStop = True
        Me.LinkLabelEmailSupport.Text = "help@vendor.example"
        '
        'Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.LorreZo.SmartEye.My.Resources.Resources.background
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(400, 259)
        Me.ControlBox = False
        Me.Controls.Add(Me.AuthenticateButton)
        Me.Controls.Add(Me.LinkLabelEmailSupport)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BottomPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Login"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SmartEye :: Log in"
        Me.BottomPanel.ResumeLayout(False)
        CType(Me.BubbleBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents BubbleBar1 As TelerikBubbleBar.BubbleBar
    Friend WithEvents CancelButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AuthenticateButton As System.Windows.Forms.Button
    Friend WithEvents LinkLabelEmailSupport As System.Windows.Forms.LinkLabel
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
End Class
