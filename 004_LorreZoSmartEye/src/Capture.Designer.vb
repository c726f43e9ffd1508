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
