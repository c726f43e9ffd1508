' Stand-in for Telerik UI for WinForms (Telerik.WinControls.UI): the drop-down list, list control
' and list view with their items, built on ComboBox, ListBox and ListView. Written from the
' client's calls.

Namespace Telerik.WinControls.UI.Data

    Public Class PositionChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Position As Integer

        Public Sub New(position As Integer)
            Me.Position = position
        End Sub
    End Class

End Namespace

Namespace Telerik.WinControls.UI

    ''' <summary>An entry of a drop-down list or list control: the text shown and a value.</summary>
    Public Class RadListDataItem
        Public Property Text As String
        Public Property Value As Object

        Public Sub New(text As String, Optional value As Object = Nothing)
            Me.Text = text
            Me.Value = value
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>The items of a RadDropDownList or RadListControl, kept in the WinForms list's own items.</summary>
    Public Class RadListDataItemCollection
        Implements IEnumerable(Of RadListDataItem)
        Private ReadOnly inner As IList

        Friend Sub New(inner As IList)
            Me.inner = inner
        End Sub

        Public Sub Add(item As RadListDataItem)
            inner.Add(item)
        End Sub

        Public Sub Add(text As String)
            inner.Add(New RadListDataItem(text))
        End Sub

        Public Sub Insert(index As Integer, item As RadListDataItem)
            inner.Insert(index, item)
        End Sub

        Public Sub RemoveAt(index As Integer)
            inner.RemoveAt(index)
        End Sub

        Public Sub Clear()
            inner.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return inner.Count
            End Get
        End Property

        ''' <summary>True when an item shows this text.</summary>
        Public Function Contains(text As String) As Boolean
            Return Me.Any(Function(item) item.Text = text)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of RadListDataItem) Implements IEnumerable(Of RadListDataItem).GetEnumerator
            Return inner.Cast(Of RadListDataItem)().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A ComboBox of RadListDataItem entries that the user picks from.</summary>
    Public Class RadDropDownList
        Inherits ComboBox
        Implements ISupportInitialize
        Public Property ThemeName As String
        ''' <summary>
        ''' Both are stored only: the list opens without animation and shows no images whatever they
        ''' hold, unlike Telerik, where they take effect.
        ''' </summary>
        Public Property DropDownAnimationEnabled As Boolean
        Public Property ShowImageInEditorArea As Boolean
        Public Shadows ReadOnly Property Items As RadListDataItemCollection
        Public Shadows Event SelectedIndexChanged(sender As Object, e As Data.PositionChangedEventArgs)

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            AutoCompleteSource = AutoCompleteSource.ListItems
            Items = New RadListDataItemCollection(MyBase.Items)
        End Sub

        Public Shadows Property SelectedItem As RadListDataItem
            Get
                Return TryCast(MyBase.SelectedItem, RadListDataItem)
            End Get
            Set(value As RadListDataItem)
                MyBase.SelectedItem = value
            End Set
        End Property

        ''' <summary>An index past the last item selects nothing new.</summary>
        Public Shadows Property SelectedIndex As Integer
            Get
                Return MyBase.SelectedIndex
            End Get
            Set(value As Integer)
                If value < Items.Count Then MyBase.SelectedIndex = value
            End Set
        End Property

        ''' <summary>0 keeps the default number of visible entries.</summary>
        Public Shadows Property MaxDropDownItems As Integer
            Get
                Return MyBase.MaxDropDownItems
            End Get
            Set(value As Integer)
                If value > 0 Then MyBase.MaxDropDownItems = value
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectedIndexChanged(Me, New Data.PositionChangedEventArgs(MyBase.SelectedIndex))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A ListBox of RadListDataItem entries.</summary>
    Public Class RadListControl
        Inherits ListBox
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Shadows ReadOnly Property Items As RadListDataItemCollection

        Public Sub New()
            Items = New RadListDataItemCollection(MyBase.Items)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A group of a RadListView, shown by a ListViewGroup whose header is Text.</summary>
    Public Class ListViewDataItemGroup
        Friend ReadOnly HostGroup As New ListViewGroup

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Property Text As String
            Get
                Return HostGroup.Header
            End Get
            Set(value As String)
                HostGroup.Header = value
            End Set
        End Property
    End Class

    Public Class ListViewDataItem
        Inherits ListViewItem
        Private _group As ListViewDataItemGroup

        Public Shadows Property Group As ListViewDataItemGroup
            Get
                Return _group
            End Get
            Set(value As ListViewDataItemGroup)
                _group = value
                MyBase.Group = value?.HostGroup
            End Set
        End Property
    End Class

    Public Class ListViewItemEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As ListViewDataItem

        Public Sub New(item As ListViewDataItem)
            Me.Item = item
        End Sub
    End Class

    ''' <summary>The items of a RadListView, added to the ListView's own items as well.</summary>
    Public Class ListViewDataItemCollection
        Inherits ObjectModel.Collection(Of ListViewDataItem)
        Private ReadOnly owner As ListView

        Friend Sub New(owner As ListView)
            Me.owner = owner
        End Sub

        ''' <summary>
        ''' Only inserts reach the ListView; removing, replacing or clearing here leaves the
        ''' ListView's items unchanged, unlike Telerik, where removed items leave the view.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As ListViewDataItem)
            MyBase.InsertItem(index, item)
            owner.Items.Insert(index, item)
        End Sub
    End Class

    ''' <summary>The groups of a RadListView, added to the ListView's own groups as well.</summary>
    Public Class ListViewDataItemGroupCollection
        Inherits ObjectModel.Collection(Of ListViewDataItemGroup)
        Private ReadOnly owner As ListView

        Friend Sub New(owner As ListView)
            Me.owner = owner
        End Sub

        Public Sub AddRange(groups As ListViewDataItemGroup())
            For Each group In groups
                Add(group)
            Next
        End Sub

        ''' <summary>
        ''' Only inserts reach the ListView's groups; removing, replacing or clearing a group here
        ''' leaves it shown.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As ListViewDataItemGroup)
            MyBase.InsertItem(index, item)
            owner.Groups.Insert(index, item.HostGroup)
        End Sub
    End Class

    ''' <summary>A ListView of ListViewDataItem entries in groups; a click on an item raises ItemMouseClick.</summary>
    Public Class RadListView
        Inherits ListView
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Shadows ReadOnly Property Items As ListViewDataItemCollection
        Public Shadows ReadOnly Property Groups As ListViewDataItemGroupCollection
        Public Event ItemMouseClick(sender As Object, e As ListViewItemEventArgs)

        Public Sub New()
            Items = New ListViewDataItemCollection(Me)
            Groups = New ListViewDataItemGroupCollection(Me)
            View = View.SmallIcon
            HideSelection = False
        End Sub

        ''' <summary>Selects these items, leaving any others as they are.</summary>
        Public Overloads Sub [Select](items As ListViewDataItem())
            For Each item In items
                item.Selected = True
            Next
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim item = TryCast(GetItemAt(e.X, e.Y), ListViewDataItem)
            If item IsNot Nothing Then RaiseEvent ItemMouseClick(Me, New ListViewItemEventArgs(item))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
