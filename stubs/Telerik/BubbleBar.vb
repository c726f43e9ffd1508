' Stand-in for TelerikBubbleBar.BubbleBar: the bar of image buttons at the bottom of the client's
' forms. Written from the client's calls.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Namespace TelerikBubbleBar

    ''' <summary>
    ''' A left-to-right row of its items' buttons: each RadButtonElement in Items shows as its
    ''' flat image button, which raises the element's Click.
    ''' </summary>
    Public Class BubbleBar
        Inherits FlowLayoutPanel
        Implements ISupportInitialize
        Public ReadOnly Property Items As ItemCollection

        Public Sub New()
            Items = New ItemCollection(Me)
            WrapContents = False
        End Sub

        Public Class ItemCollection
            Inherits ObjectModel.Collection(Of RadItem)
            Private ReadOnly bar As BubbleBar

            Friend Sub New(bar As BubbleBar)
                Me.bar = bar
            End Sub

            Public Sub AddRange(elements As RadItem())
                For Each element In elements
                    Add(element)
                Next
            End Sub

            Protected Overrides Sub InsertItem(index As Integer, item As RadItem)
                MyBase.InsertItem(index, item)
                Dim button = TryCast(item, RadButtonElement)
                If button IsNot Nothing Then bar.Controls.Add(button.HostButton)
            End Sub
        End Class

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
