<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LocationSelection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LocationSelection))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OrganizationDropdown = New Telerik.WinControls.UI.RadDropDownList()
        Me.LocationDropdown = New Telerik.WinControls.UI.RadDropDownList()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.BubbleBar1 = New TelerikBubbleBar.BubbleBar()
        Me.LoginButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.CancelButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        CType(Me.OrganizationDropdown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocationDropdown, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Label3.Text = "Your login has access to multiple locations.  Choose the appropriate location bel" &
    "ow.  Note that each location belongs to an organization."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(36, 154)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 20)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Location:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(36, 123)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 20)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Organization:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OrganizationDropdown
        '
        Me.OrganizationDropdown.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.OrganizationDropdown.AutoSize = False
        Me.OrganizationDropdown.DropDownAnimationEnabled = True
        Me.OrganizationDropdown.Location = New System.Drawing.Point(132, 123)
        Me.OrganizationDropdown.MaxDropDownItems = 0
        Me.OrganizationDropdown.Name = "OrganizationDropdown"
        Me.OrganizationDropdown.ShowImageInEditorArea = True
        Me.OrganizationDropdown.Size = New System.Drawing.Size(229, 20)
        Me.OrganizationDropdown.TabIndex = 13
        Me.OrganizationDropdown.Text = "RadDropDownList1"
        Me.OrganizationDropdown.ThemeName = "Office2010Black"
        '
        'LocationDropdown
        '
        Me.LocationDropdown.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.LocationDropdown.DropDownAnimationEnabled = True
        Me.LocationDropdown.Location = New System.Drawing.Point(132, 154)
        Me.LocationDropdown.MaxDropDownItems = 0
        Me.LocationDropdown.Name = "LocationDropdown"
        Me.LocationDropdown.ShowImageInEditorArea = True
        Me.LocationDropdown.Size = New System.Drawing.Size(229, 20)
        Me.LocationDropdown.TabIndex = 14
        Me.LocationDropdown.Text = "RadDropDownList1"
        Me.LocationDropdown.ThemeName = "Office2010Black"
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
        Me.BubbleBar1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.LoginButton, Me.CancelButton})
        Me.BubbleBar1.Location = New System.Drawing.Point(272, 20)
        Me.BubbleBar1.Name = "BubbleBar1"
        Me.BubbleBar1.Size = New System.Drawing.Size(117, 63)
        Me.BubbleBar1.TabIndex = 3
        Me.BubbleBar1.Text = "BubbleBar1"
        '
        'LoginButton
        '
        Me.LoginButton.AccessibleDescription = "LoginButton"
        Me.LoginButton.AccessibleName = "LoginButton"
        Me.LoginButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.LoginButton.Image = My.Resources.Resources.yes
        Me.LoginButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.LoginButton.Name = "LoginButton"
        Me.LoginButton.Padding = New System.Windows.Forms.Padding(4)
        Me.LoginButton.ScaleTransform = New System.Drawing.SizeF(0.65!, 0.65!)
        Me.LoginButton.ShowBorder = False
        Me.LoginButton.Text = "RadButtonElement3"
        Me.LoginButton.ToolTipText = "Choose this location..."
        Me.LoginButton.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'CancelButton
        '
        Me.CancelButton.AccessibleDescription = "CancelButton"
        Me.CancelButton.AccessibleName = "CancelButton"
        Me.CancelButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.CancelButton.Image = My.Resources.Resources.no
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Padding = New System.Windows.Forms.Padding(4)
        Me.CancelButton.ScaleTransform = New System.Drawing.SizeF(0.65!, 0.65!)
        Me.CancelButton.ShowBorder = False
        Me.CancelButton.Text = "RadButtonElement4"
        Me.CancelButton.ToolTipText = "Return to login screen..."
        Me.CancelButton.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Transparent
        Me.BottomPanel.Controls.Add(Me.BubbleBar1)
        Me.BottomPanel.Controls.Add(Me.PictureBox1)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 191)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(8)
        Me.BottomPanel.Size = New System.Drawing.Size(401, 94)
        Me.BottomPanel.TabIndex = 15
        '
        'LocationSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.background
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(401, 285)
        Me.ControlBox = False
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.LocationDropdown)
        Me.Controls.Add(Me.OrganizationDropdown)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LocationSelection"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SmartEye :: Location selection"
        CType(Me.OrganizationDropdown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocationDropdown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BubbleBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BottomPanel.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents OrganizationDropdown As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents LocationDropdown As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents PictureBox1 As Windows.Forms.PictureBox
    Friend WithEvents BubbleBar1 As TelerikBubbleBar.BubbleBar
    Friend WithEvents LoginButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CancelButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents BottomPanel As Windows.Forms.Panel
End Class
