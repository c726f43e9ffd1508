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
