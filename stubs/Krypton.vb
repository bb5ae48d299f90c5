' Stand-in for the Krypton navigator library (ComponentFactory.Krypton.Navigator: KryptonNavigator,
' KryptonPage), which no package registry here serves. It holds only the members the program uses.

Namespace Global.ComponentFactory.Krypton.Navigator

    ''' <summary>
    ''' A control that holds a set of pages and shows only the selected one, filling its area.
    ''' The game switches pages from its own buttons, so no tab strip is drawn.
    ''' </summary>
    Public Class KryptonNavigator
        Inherits System.Windows.Forms.Control

        Private ReadOnly _pages As KryptonPageCollection
        Private _selectedPage As KryptonPage

        Public Sub New()
            _pages = New KryptonPageCollection(Me)
        End Sub

        ''' <summary>
        ''' The pages in display order. Adding a page makes it a child control; the first page added
        ''' becomes the selected one.
        ''' </summary>
        Public ReadOnly Property Pages() As KryptonPageCollection
            Get
                Return _pages
            End Get
        End Property

        ''' <summary>
        ''' The page shown. Setting a page that is not in Pages, or Nothing, is ignored, as the
        ''' library does.
        ''' </summary>
        Public Property SelectedPage() As KryptonPage
            Get
                Return _selectedPage
            End Get
            Set(ByVal value As KryptonPage)
                If value Is Nothing OrElse value Is _selectedPage OrElse Not _pages.Contains(value) Then Exit Property
                _selectedPage = value
                ShowSelectedPage()
            End Set
        End Property

        ''' <summary>
        ''' The index of the selected page in Pages, or -1 when there is none.
        ''' </summary>
        Public Property SelectedIndex() As Integer
            Get
                Return _pages.IndexOf(_selectedPage)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 AndAlso value < _pages.Count Then
                    Me.SelectedPage = _pages(value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Called by the collection after a page is added: the first page becomes the selected one
        ''' and every other page is hidden.
        ''' </summary>
        Friend Sub OnPageAdded()
            If _selectedPage Is Nothing Then _selectedPage = _pages(0)
            ShowSelectedPage()
        End Sub

        Private Sub ShowSelectedPage()
            For Each page As KryptonPage In _pages
                page.Visible = page Is _selectedPage
            Next
            If _selectedPage IsNot Nothing Then _selectedPage.BringToFront()
        End Sub
    End Class

    ''' <summary>
    ''' A page of the navigator: a panel with a Text (its caption) and a Name.
    ''' </summary>
    Public Class KryptonPage
        Inherits System.Windows.Forms.Panel

        Public Sub New()
            Me.Dock = System.Windows.Forms.DockStyle.Fill
        End Sub
    End Class

    ''' <summary>
    ''' The navigator's pages, indexable by position or by name. Each page added becomes a child
    ''' control of the navigator.
    ''' </summary>
    Public Class KryptonPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of KryptonPage)

        Private ReadOnly _owner As KryptonNavigator

        Friend Sub New(ByVal owner As KryptonNavigator)
            _owner = owner
        End Sub

        ''' <summary>
        ''' The page whose Name, or failing that whose Text, equals name; Nothing when none does.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As KryptonPage
            Get
                For Each page As KryptonPage In Me
                    If page.Name = name Then Return page
                Next
                For Each page As KryptonPage In Me
                    If page.Text = name Then Return page
                Next
                Return Nothing
            End Get
        End Property

        Public Sub AddRange(ByVal pages() As KryptonPage)
            For Each page As KryptonPage In pages
                Me.Add(page)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As KryptonPage)
            MyBase.InsertItem(index, item)
            _owner.Controls.Add(item)
            _owner.OnPageAdded()
        End Sub
    End Class

End Namespace
