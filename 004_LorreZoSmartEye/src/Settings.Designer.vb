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

    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents BubbleBar1 As TelerikBubbleBar.BubbleBar
    Friend WithEvents SaveButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CancelButton As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents object_a8b69e6d_2d4a_4e71_bcb7_c8dbf88ef303 As Telerik.WinControls.RootRadElement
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
    Friend WithEvents object_d00c2ee6_36eb_485d_93a9_c8a34405208d As Telerik.WinControls.RootRadElement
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
