' Stand-in for Telerik UI for WinForms (Telerik.WinControls.UI): the form, label, buttons, text
' boxes, check and radio buttons, panels, progress bar and page view the client uses, each built
' on the WinForms control that does the work. Written from the client's calls.

Namespace Telerik.WinControls.UI

    Public Class RadForm
        Inherits Form
        Implements ISupportInitialize
        ''' <summary>
        ''' Stored only, and nothing here reads it, whereas setting ThemeName on a Telerik control
        ''' applies that theme; the same holds for each ThemeName below.
        ''' </summary>
        Public Property ThemeName As String
        Public ReadOnly Property RootElement As New RootRadElement
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadLabel
        Inherits Label
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Property TextAlignment As ContentAlignment
            Get
                Return TextAlign
            End Get
            Set(value As ContentAlignment)
                TextAlign = value
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadButton
        Inherits Button
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' A button element: shown by a flat WinForms Button (HostButton) that a BubbleBar places;
    ''' every property writes through to it, and its clicks raise Click.
    ''' </summary>
    Public Class RadButtonElement
        Inherits RadItem
        Friend ReadOnly HostButton As New Button With {.FlatStyle = FlatStyle.Flat, .AutoSize = True,
            .AutoSizeMode = AutoSizeMode.GrowAndShrink, .BackColor = Color.Transparent}
        Private ReadOnly tip As New ToolTip
        Private _image As Image
        Private _displayStyle As DisplayStyle = DisplayStyle.ImageAndText

        Public Sub New()
            HostButton.FlatAppearance.BorderSize = 0
            AddHandler HostButton.Click, Sub(sender, e) OnClick(e)
        End Sub

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                ShowContent()
            End Set
        End Property

        Public Property DisplayStyle As DisplayStyle
            Get
                Return _displayStyle
            End Get
            Set(value As DisplayStyle)
                _displayStyle = value
                ShowContent()
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                ShowContent()
            End Set
        End Property

        Public Overrides Property ScaleTransform As SizeF
            Get
                Return MyBase.ScaleTransform
            End Get
            Set(value As SizeF)
                MyBase.ScaleTransform = value
                ShowContent()
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return tip.GetToolTip(HostButton)
            End Get
            Set(value As String)
                tip.SetToolTip(HostButton, value)
            End Set
        End Property

        Public Property ShowBorder As Boolean
            Get
                Return HostButton.FlatAppearance.BorderSize > 0
            End Get
            Set(value As Boolean)
                HostButton.FlatAppearance.BorderSize = If(value, 1, 0)
            End Set
        End Property

        Public Overrides Property Enabled As Boolean
            Get
                Return HostButton.Enabled
            End Get
            Set(value As Boolean)
                HostButton.Enabled = value
            End Set
        End Property

        ''' <summary>
        ''' Hidden and Collapsed both hide HostButton, so it also gives up its layout space, whereas
        ''' in Telerik only Collapsed frees the space and Hidden keeps it.
        ''' </summary>
        Public Overrides Property Visibility As ElementVisibility
            Get
                Return MyBase.Visibility
            End Get
            Set(value As ElementVisibility)
                MyBase.Visibility = value
                HostButton.Visible = (value = ElementVisibility.Visible)
            End Set
        End Property

        Public Overrides Property Margin As Padding
            Get
                Return HostButton.Margin
            End Get
            Set(value As Padding)
                HostButton.Margin = value
            End Set
        End Property

        Public Overrides Property Padding As Padding
            Get
                Return HostButton.Padding
            End Get
            Set(value As Padding)
                HostButton.Padding = value
            End Set
        End Property

        ''' <summary>Shows the image scaled by ScaleTransform and the text, as DisplayStyle says.</summary>
        Private Sub ShowContent()
            Dim showImage As Boolean = _image IsNot Nothing AndAlso
                (_displayStyle = DisplayStyle.Image Or _displayStyle = DisplayStyle.ImageAndText)
            ' Only the image is resized, into a new Bitmap (a 32×32 image at scale 0.5 gives
            ' 16×16), and the text stays full size, whereas Telerik scales the whole element.
            HostButton.Image = If(showImage, New Bitmap(_image, Math.Max(1, CInt(_image.Width * ScaleTransform.Width)),
                                                        Math.Max(1, CInt(_image.Height * ScaleTransform.Height))), Nothing)
            HostButton.Text = If(_displayStyle = DisplayStyle.Text Or _displayStyle = DisplayStyle.ImageAndText, Text, "")
        End Sub
    End Class

    Public Class RadTextBox
        Inherits TextBox
        Implements ISupportInitialize
        Public Property ThemeName As String
        ''' <summary>The hint for an empty box, kept as given.</summary>
        Public Property NullText As String
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Enum MaskType
        None
        Standard
        Numeric
    End Enum

    ''' <summary>
    ''' A MaskedTextBox: Standard uses Mask; Numeric takes digits only. Value is the text as
    ''' TextMaskFormat gives it.
    ''' </summary>
    Public Class RadMaskedEditBox
        Inherits MaskedTextBox
        Implements ISupportInitialize
        Public Property ThemeName As String
        ''' <summary>
        ''' NullText, here and in RadTextBox, is never drawn, whereas Telerik shows it as a hint
        ''' while the box is empty.
        ''' </summary>
        Public Property NullText As String
        Public Property MaskType As MaskType

        Public ReadOnly Property Value As Object
            Get
                Return Text
            End Get
        End Property

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            ' Only digits and control keys pass, so a decimal separator or minus sign is refused,
            ' which Telerik's numeric mask accepts.
            If MaskType = MaskType.Numeric AndAlso Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar)) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadRadioButton
        Inherits RadioButton
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Property IsChecked As Boolean
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Carries no data, whereas Telerik's StateChangedEventArgs holds the new ToggleState; handlers
    ''' must read Checked from the sender.
    ''' </summary>
    Public Class StateChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>A CheckBox whose CheckedChanged also raises ToggleStateChanged.</summary>
    Public Class RadCheckBox
        Inherits CheckBox
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Event ToggleStateChanged(sender As Object, args As StateChangedEventArgs)

        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            MyBase.OnCheckedChanged(e)
            RaiseEvent ToggleStateChanged(Me, New StateChangedEventArgs)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadPanel
        Inherits Panel
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A panel that scrolls its contents; PanelContainer is the panel itself.</summary>
    Public Class RadScrollablePanel
        Inherits Panel
        Implements ISupportInitialize
        Public Property ThemeName As String

        Public Sub New()
            AutoScroll = True
        End Sub

        ''' <summary>
        ''' Returns the panel itself, whereas Telerik's PanelContainer is a separate inner
        ''' container.
        ''' </summary>
        Public ReadOnly Property PanelContainer As Panel
            Get
                Return Me
            End Get
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadProgressBar
        Inherits ProgressBar
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Property Value1 As Integer
            Get
                Return Value
            End Get
            Set(value As Integer)
                Me.Value = value
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A TabControl of RadPageViewPage tabs.</summary>
    Public Class RadPageView
        Inherits TabControl
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Event SelectedPageChanged As EventHandler

        Public ReadOnly Property Pages As TabPageCollection
            Get
                Return TabPages
            End Get
        End Property

        Public Property SelectedPage As RadPageViewPage
            Get
                Return TryCast(SelectedTab, RadPageViewPage)
            End Get
            Set(value As RadPageViewPage)
                SelectedTab = value
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectedPageChanged(Me, e)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadPageViewPage
        Inherits TabPage
    End Class

End Namespace
