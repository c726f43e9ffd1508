' Stand-in for Telerik UI for WinForms (Telerik.WinControls): the element base types, enums,
' theme service and theme component that the client's forms use. Written from the client's calls.

Namespace Telerik.WinControls

    Public Enum ElementVisibility
        Visible
        Hidden
        Collapsed
    End Enum

    Public Enum DisplayStyle
        None
        Text
        Image
        ImageAndText
    End Enum

    Public Enum GradientStyles
        Solid
        Linear
    End Enum

    ''' <summary>A light-weight visual part of a Rad control (not a Control itself).</summary>
    Public Class RadElement
        Public Property Name As String
        Public Property AccessibleName As String
        Public Property AccessibleDescription As String
        Public Overridable Property Margin As Padding
        Public Overridable Property Padding As Padding
        Public Overridable Property Visibility As ElementVisibility
        ' Backing fields, not property initializers: an initializer would run an override's
        ' setter before the derived element exists.
        Private _scaleTransform As New SizeF(1, 1)
        Private _enabled As Boolean = True

        Public Overridable Property ScaleTransform As SizeF
            Get
                Return _scaleTransform
            End Get
            Set(value As SizeF)
                _scaleTransform = value
            End Set
        End Property

        Public Overridable Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
            End Set
        End Property
    End Class

    ''' <summary>An element the user can click.</summary>
    Public Class RadItem
        Inherits RadElement
        Public Overridable Property Text As String
        Public Event Click As EventHandler

        Protected Overridable Sub OnClick(e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub
    End Class

    ''' <summary>The root element of a Rad control.</summary>
    Public Class RootRadElement
        Inherits RadElement
        Public Property ApplyShapeToControl As Boolean
    End Class

    Public Class ThemeResolutionService
        Public Shared Property ApplicationThemeName As String
    End Class

End Namespace

Namespace Telerik.WinControls.Themes

    ''' <summary>The Office2010Black theme component; the forms name it through ThemeName.</summary>
    Public Class Office2010BlackTheme
        Inherits Component
    End Class

End Namespace
