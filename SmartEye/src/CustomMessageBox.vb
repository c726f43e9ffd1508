' A message box form that the caller fills in with text, an icon and a button layout, and then
' reads back through DialogResult. SetMessage measures the wrapped text and grows the label and
' form to fit it. SetIconType sets the image and the title. SetButtonType places the buttons and
' records the layout in _buttonType, which both click handlers read to turn a click into a
' DialogResult before the form closes.
Imports System.Windows.Forms
Imports Telerik.WinControls

Public Class CustomMessageBox
    ''' <summary>
    ''' Defaults to OK, so if SetButtonType is never called the left button returns OK.
    ''' </summary>
    Dim _buttonType As CustomMessageBoxManager.CustomMessageBoxButtons = CustomMessageBoxManager.CustomMessageBoxButtons.OK

    Public Sub SetMessage(ByVal message As String)
        'Modify the size of the form to accomodate the text
        Dim fontSize As SizeF
        Using graphics As Graphics = Me.CreateGraphics, messageFont As New Drawing.Font("Segoe UI", 10, FontStyle.Bold)
            ' Passing the label width makes MeasureString wrap the text, so the height it returns
            ' covers every wrapped line. The check that follows reduces to a measured height above
            ' 534. In that case the form grows by only 534 minus the old label height, although
            ' the label still takes the full height. For a label 40 high, a measured 100 grows the
            ' form by 60, while a measured 600 grows it by 494.
            fontSize = graphics.MeasureString(message, messageFont, MessageLabel.Width)
        End Using

        'Math to decide how to modify size of form
        If fontSize.Height - MessageLabel.Height > 534 - MessageLabel.Height Then
            'Elongate the message box
            Me.Height = Me.Height + (534 - MessageLabel.Height)

            'Set label height
            MessageLabel.Height = fontSize.Height
        ElseIf fontSize.Height > MessageLabel.Height Then
            'Elongate the message box
            Me.Height = Me.Height + (fontSize.Height - MessageLabel.Height)

            'Set label height
            MessageLabel.Height = fontSize.Height
        End If

        MessageLabel.Text = message
    End Sub

    Public Sub SetIconType(ByVal iconType As CustomMessageBoxManager.CustomMessageBoxIcons)
        ' An icon value not listed here leaves both the image and the title as they were.
        Select Case iconType
            Case CustomMessageBoxManager.CustomMessageBoxIcons.Critical
                IconImage.Image = My.Resources._error
                Me.Text = "SmartEye Error"
            Case CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation
                IconImage.Image = My.Resources.info
                Me.Text = "SmartEye Message"
            Case CustomMessageBoxManager.CustomMessageBoxIcons.Question
                IconImage.Image = My.Resources.question
                Me.Text = "SmartEye Question"
        End Select
    End Sub

    Public Sub SetButtonType(ByVal buttonType As CustomMessageBoxManager.CustomMessageBoxButtons)
        _buttonType = buttonType

        Select Case buttonType
            Case CustomMessageBoxManager.CustomMessageBoxButtons.OK
                LeftButton.Text = "OK"
                LeftButton.Width = 120
                ' Centres the single 120-wide button; a 400-wide panel puts its left edge at 140.
                LeftButton.Left = BottomPanel.Width / 2 - 60

                RightButton.Enabled = False
                RightButton.Visible = False
            Case CustomMessageBoxManager.CustomMessageBoxButtons.OKCancel
                LeftButton.Text = "OK"
                LeftButton.Width = 120
                ' Places the two 120-wide buttons on either side of the centre with a 16-pixel gap
                ' between them; a 400-wide panel gives left edges at 72 and 208.
                LeftButton.Left = BottomPanel.Width / 2 - 128

                RightButton.Text = "Cancel"
                RightButton.Width = 120
                RightButton.Left = BottomPanel.Width / 2 + 8
            Case CustomMessageBoxManager.CustomMessageBoxButtons.YesNo
                LeftButton.Text = "Yes"
                LeftButton.Width = 120
                LeftButton.Left = BottomPanel.Width / 2 - 128

                RightButton.Text = "No"
                RightButton.Width = 120
                RightButton.Left = BottomPanel.Width / 2 + 8
        End Select
    End Sub

    Private Sub LeftButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftButton.Click
        Select Case _buttonType
            Case CustomMessageBoxManager.CustomMessageBoxButtons.OK
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Case CustomMessageBoxManager.CustomMessageBoxButtons.OKCancel
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Case CustomMessageBoxManager.CustomMessageBoxButtons.YesNo
                Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        End Select

        Me.Close()
    End Sub

    Private Sub RightButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightButton.Click
        Select Case _buttonType
            Case CustomMessageBoxManager.CustomMessageBoxButtons.OK
                ' The OK layout hides and disables this button, so reaching this case throws.
                Throw New System.ApplicationException("CustomMessageBox right button clicked when right button not present.")
            Case CustomMessageBoxManager.CustomMessageBoxButtons.OKCancel
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Case CustomMessageBoxManager.CustomMessageBoxButtons.YesNo
                Me.DialogResult = System.Windows.Forms.DialogResult.No
        End Select

        Me.Close()
    End Sub

    Private Sub SupportLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupportLabel.Click
        OpenWithShell("http://www.vendor-support.example/support/default.asp")
    End Sub
End Class
