<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.ServiceStatusLabel = New Telerik.WinControls.UI.RadLabel()
        Me.UnarchivedTransactionsLabel = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.BubbleBar1 = New TelerikBubbleBar.BubbleBar()
        Me.NewTransaction = New Telerik.WinControls.UI.RadButtonElement()
        Me.Settings = New Telerik.WinControls.UI.RadButtonElement()
        Me.ArchiveServiceStatus = New Telerik.WinControls.UI.RadButtonElement()
        Me.CancelButton = New Telerik.WinControls.UI.RadButtonElement()
        Me.TransactionSearch = New Telerik.WinControls.UI.RadButtonElement()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.BottomPanel.SuspendLayout()
        CType(Me.ServiceStatusLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UnarchivedTransactionsLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BubbleBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Transparent
        Me.BottomPanel.Controls.Add(Me.ServiceStatusLabel)
        Me.BottomPanel.Controls.Add(Me.UnarchivedTransactionsLabel)
        Me.BottomPanel.Controls.Add(Me.RadLabel1)
        Me.BottomPanel.Controls.Add(Me.RadLabel2)
        Me.BottomPanel.Controls.Add(Me.BubbleBar1)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 197)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(8)
        Me.BottomPanel.Size = New System.Drawing.Size(589, 94)
        Me.BottomPanel.TabIndex = 5
        '
        'ServiceStatusLabel
        '
        Me.ServiceStatusLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ServiceStatusLabel.AutoSize = False
        Me.ServiceStatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.ServiceStatusLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServiceStatusLabel.ForeColor = System.Drawing.Color.Black
        Me.ServiceStatusLabel.Location = New System.Drawing.Point(179, 50)
        Me.ServiceStatusLabel.Name = "ServiceStatusLabel"
        Me.ServiceStatusLabel.Size = New System.Drawing.Size(125, 21)
        Me.ServiceStatusLabel.TabIndex = 19
        Me.ServiceStatusLabel.Text = "N/A"
        '
        'UnarchivedTransactionsLabel
        '
        Me.UnarchivedTransactionsLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnarchivedTransactionsLabel.AutoSize = False
        Me.UnarchivedTransactionsLabel.BackColor = System.Drawing.Color.Transparent
        Me.UnarchivedTransactionsLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnarchivedTransactionsLabel.ForeColor = System.Drawing.Color.Black
        Me.UnarchivedTransactionsLabel.Location = New System.Drawing.Point(179, 23)
        Me.UnarchivedTransactionsLabel.Name = "UnarchivedTransactionsLabel"
        Me.UnarchivedTransactionsLabel.Size = New System.Drawing.Size(125, 21)
        Me.UnarchivedTransactionsLabel.TabIndex = 18
        Me.UnarchivedTransactionsLabel.Text = "N/A"
        '
        'RadLabel1
        '
        Me.RadLabel1.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel1.Location = New System.Drawing.Point(11, 50)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(146, 21)
        Me.RadLabel1.TabIndex = 16
        Me.RadLabel1.Text = "Archive service status:"
        '
        'RadLabel2
        '
        Me.RadLabel2.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel2.Location = New System.Drawing.Point(11, 23)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(162, 21)
        Me.RadLabel2.TabIndex = 17
        Me.RadLabel2.Text = "Unarchived transactions:"
        '
        'BubbleBar1
        '
        Me.BubbleBar1.BackColor = System.Drawing.Color.Transparent
        Me.BubbleBar1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.NewTransaction, Me.TransactionSearch, Me.Settings, Me.ArchiveServiceStatus, Me.CancelButton})
        Me.BubbleBar1.Location = New System.Drawing.Point(310, 8)
        Me.BubbleBar1.Name = "BubbleBar1"
        Me.BubbleBar1.Size = New System.Drawing.Size(276, 78)
        Me.BubbleBar1.TabIndex = 3
        Me.BubbleBar1.Text = "BubbleBar1"
        '
        'NewTransaction
        '
        Me.NewTransaction.AccessibleDescription = "NewTransaction"
        Me.NewTransaction.AccessibleName = "NewTransaction"
        Me.NewTransaction.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.NewTransaction.Enabled = False
        Me.NewTransaction.Image = My.Resources.Resources.record
        Me.NewTransaction.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.NewTransaction.Name = "NewTransaction"
        Me.NewTransaction.Padding = New System.Windows.Forms.Padding(4)
        Me.NewTransaction.ScaleTransform = New System.Drawing.SizeF(0.65!, 0.65!)
        Me.NewTransaction.ShowBorder = False
        Me.NewTransaction.Text = "RadButtonElement3"
        Me.NewTransaction.ToolTipText = "New recording..."
        Me.NewTransaction.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'Settings
        '
        Me.Settings.AccessibleDescription = "Settings"
        Me.Settings.AccessibleName = "Settings"
        Me.Settings.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.Settings.Image = My.Resources.Resources.settings3
        Me.Settings.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Settings.Name = "Settings"
        Me.Settings.Padding = New System.Windows.Forms.Padding(4)
        Me.Settings.ScaleTransform = New System.Drawing.SizeF(0.65!, 0.65!)
        Me.Settings.ShowBorder = False
        Me.Settings.Text = "RadButtonElement1"
        Me.Settings.ToolTipText = "Settings..."
        Me.Settings.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'ArchiveServiceStatus
        '
        Me.ArchiveServiceStatus.AccessibleDescription = "ArchiveServiceStatus"
        Me.ArchiveServiceStatus.AccessibleName = "ArchiveServiceStatus"
        Me.ArchiveServiceStatus.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.ArchiveServiceStatus.Image = My.Resources.Resources.servicestatus
        Me.ArchiveServiceStatus.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.ArchiveServiceStatus.Name = "ArchiveServiceStatus"
        Me.ArchiveServiceStatus.Padding = New System.Windows.Forms.Padding(4)
        Me.ArchiveServiceStatus.ScaleTransform = New System.Drawing.SizeF(0.65!, 0.65!)
        Me.ArchiveServiceStatus.ShowBorder = False
        Me.ArchiveServiceStatus.Text = "RadButtonElement1"
        Me.ArchiveServiceStatus.ToolTipText = "Archive service status..."
        Me.ArchiveServiceStatus.Visibility = Telerik.WinControls.ElementVisibility.Visible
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
        Me.CancelButton.ToolTipText = "Exit program..."
        Me.CancelButton.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'TransactionSearch
        '
        Me.TransactionSearch.AccessibleDescription = "TransactionSearch"
        Me.TransactionSearch.AccessibleName = "TransactionSearch"
        Me.TransactionSearch.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.TransactionSearch.Image = My.Resources.Resources.preview
        Me.TransactionSearch.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.TransactionSearch.Name = "TransactionSearch"
        Me.TransactionSearch.Padding = New System.Windows.Forms.Padding(4)
        Me.TransactionSearch.ScaleTransform = New System.Drawing.SizeF(0.65!, 0.65!)
        Me.TransactionSearch.ShowBorder = False
        Me.TransactionSearch.Text = "TransactionSearch"
        Me.TransactionSearch.ToolTipText = "Transaction search..."
        Me.TransactionSearch.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox1.Image = My.Resources.Resources.logo_large
        Me.PictureBox1.Location = New System.Drawing.Point(0, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(589, 175)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.background
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(589, 291)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.BottomPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.Padding = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ThemeName = "Office2010Black"
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomPanel.PerformLayout()
        CType(Me.ServiceStatusLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UnarchivedTransactionsLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BubbleBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BottomPanel As Panel
    Friend WithEvents BubbleBar1 As TelerikBubbleBar.BubbleBar
    Friend WithEvents NewTransaction As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents Settings As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CancelButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ArchiveServiceStatus As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents ServiceStatusLabel As Telerik.WinControls.UI.RadLabel
    Friend WithEvents UnarchivedTransactionsLabel As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TransactionSearch As Telerik.WinControls.UI.RadButtonElement
End Class
