' Stand-in for the Infragistics tab control (namespaces Infragistics.Win.UltraWinTabControl and
' Infragistics.Win.UltraWinTabs): a panel with a row of tabs on top; the selected tab's page is shown below
' them, with the controls of the shared page laid over it.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinTabs

    Public Enum TabOrientation
        [Default] = 0
        TopLeft = 1
    End Enum

    Public Enum TabLayoutStyle
        [Default] = 0
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinTabControl

    Public Enum ViewStyle
        [Default] = 0
        Standard = 1
        Office2003 = 2
        Office2007 = 3
    End Enum

    Public Enum UltraTabControlStyle
        [Default] = 0
        Wizard = 1
    End Enum

    ''' <summary>The page a tab shows.</summary>
    Public Class UltraTabPageControl
        Inherits Panel
        Public Sub New()
            Visible = False
        End Sub
    End Class

    ''' <summary>Controls shown on every page.</summary>
    Public Class UltraTabSharedControlsPage
        Inherits Panel
        Public Sub New()
            Visible = False
        End Sub
    End Class

    Public Class UltraTab
        Private _enabled As Boolean = True
        Private _visible As Boolean = True
        Private _text As String
        Friend Owner As UltraTabControl

        Public Property Key As String
        Public Property TabPage As UltraTabPageControl
        Public Property Appearance As Appearance
        Public Property Tag As Object

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                If Owner IsNot Nothing Then Owner.RefreshHeader()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value
                If Owner IsNot Nothing Then Owner.RefreshHeader()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                If Owner IsNot Nothing Then
                    If Not value AndAlso Selected Then Owner.SelectFirstVisible(Me)
                    Owner.RefreshHeader()
                End If
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Return Owner IsNot Nothing AndAlso Owner.SelectedTab Is Me
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso Owner IsNot Nothing Then Owner.SelectedTab = Me
            End Set
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return If(Owner Is Nothing, -1, Owner.Tabs.IndexOf(Me))
            End Get
        End Property
    End Class

    Public Class UltraTabsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraTab)

        Private ReadOnly _owner As UltraTabControl

        Friend Sub New(ByVal owner As UltraTabControl)
            _owner = owner
        End Sub

        Public Sub AddRange(ByVal tabs As UltraTab())
            For Each t As UltraTab In tabs
                Add(t)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As UltraTab)
            item.Owner = _owner
            MyBase.InsertItem(index, item)
            _owner.OnTabsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim t As UltraTab = Me(index)
            MyBase.RemoveItem(index)
            If _owner.SelectedTab Is t Then _owner.SelectFirstVisible(t)
            _owner.OnTabsChanged()
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As UltraTab
            Get
                For Each t As UltraTab In Me
                    If String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Return t
                Next
                Throw New ArgumentException("Key not found: " & key, "key")
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            For Each t As UltraTab In Me
                If String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function
    End Class

    ''' <summary>
    ''' These args carry no data in this stub, whereas the real ones give the newly selected tab and
    ''' the one selected before it.
    ''' </summary>
    Public Class SelectedTabChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>Tabs over pages; the Wizard style hides the tab row.</summary>
    Public Class UltraTabControl
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly _header As New TabControl
        Private _selected As UltraTab
        Private _style As UltraTabControlStyle
        Private _refreshing As Boolean
        Private _initializing As Boolean
        Private _firstChosen As Boolean
        Private ReadOnly _sharedControls As New List(Of Control)

        Public Event SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs)

        Public Sub New()
            _Tabs = New UltraTabsCollection(Me)
            _header.Height = 24
            _header.TabStop = False
            Controls.Add(_header)
            AddHandler _header.Selecting, AddressOf Header_Selecting
            AddHandler _header.SelectedIndexChanged, AddressOf Header_SelectedIndexChanged
        End Sub

        Public ReadOnly Property Tabs As UltraTabsCollection
        Public Property SharedControlsPage As UltraTabSharedControlsPage
        ''' <summary>
        ''' ViewStyle, Appearance, BackColorInternal, UseHotTracking, TabLayoutStyle and
        ''' TabOrientation are only stored in this stub and never read. The tabs therefore always
        ''' sit on top as a plain Windows Forms tab row, while the real control draws and places its
        ''' tabs by these settings.
        ''' </summary>
        Public Property ViewStyle As ViewStyle
        Public Property Appearance As Appearance
        Public Property BackColorInternal As Color
        Public Property UseHotTracking As DefaultableBoolean
        Public Property TabLayoutStyle As UltraWinTabs.TabLayoutStyle
        Public Property TabOrientation As UltraWinTabs.TabOrientation

        Public Property Style As UltraTabControlStyle
            Get
                Return _style
            End Get
            Set(ByVal value As UltraTabControlStyle)
                _style = value
                _header.Visible = value <> UltraTabControlStyle.Wizard
                PerformLayout()
            End Set
        End Property

        Public Property SelectedTab As UltraTab
            Get
                Return _selected
            End Get
            Set(ByVal value As UltraTab)
                ' A tab chosen only because it came first is selected again, with the event, when the code asks.
                If value Is _selected AndAlso Not _firstChosen Then Return
                _selected = value
                _firstChosen = False
                ShowSelectedPage()
                RefreshHeader()
                If Not _initializing Then RaiseEvent SelectedTabChanged(Me, New SelectedTabChangedEventArgs)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
        End Sub

        Friend Sub OnTabsChanged()
            If _selected Is Nothing Then SelectFirstVisible(Nothing)
            RefreshHeader()
            ShowSelectedPage()
        End Sub

        Friend Sub SelectFirstVisible(ByVal except As UltraTab)
            Dim was As Boolean = _initializing
            For Each t As UltraTab In Tabs
                If t IsNot except AndAlso t.Visible Then
                    _initializing = True
                    SelectedTab = t
                    _initializing = was
                    _firstChosen = True
                    Return
                End If
            Next
            _selected = Nothing
        End Sub

        ''' <summary>Shows the tabs that are visible, with the selected one chosen.</summary>
        Friend Sub RefreshHeader()
            If _refreshing Then Return
            _refreshing = True
            Try
                Dim visibleTabs As New List(Of UltraTab)
                For Each t As UltraTab In Tabs
                    If t.Visible Then visibleTabs.Add(t)
                Next
                Dim same As Boolean = _header.TabPages.Count = visibleTabs.Count
                If same Then
                    For i As Integer = 0 To visibleTabs.Count - 1
                        If _header.TabPages(i).Tag IsNot visibleTabs(i) Then same = False
                    Next
                End If
                If Not same Then
                    _header.TabPages.Clear()
                    For Each t As UltraTab In visibleTabs
                        Dim page As New TabPage(If(t.Text, t.Key)) With {.Tag = t}
                        _header.TabPages.Add(page)
                    Next
                End If
                For Each page As TabPage In _header.TabPages
                    Dim t As UltraTab = CType(page.Tag, UltraTab)
                    page.Text = If(t.Text, t.Key)
                    If t Is _selected AndAlso _header.SelectedTab IsNot page Then _header.SelectedTab = page
                Next
            Finally
                _refreshing = False
            End Try
        End Sub

        Private Sub Header_Selecting(ByVal sender As Object, ByVal e As TabControlCancelEventArgs)
            If _refreshing OrElse e.TabPage Is Nothing Then Return
            If Not CType(e.TabPage.Tag, UltraTab).Enabled OrElse Not Enabled Then e.Cancel = True
        End Sub

        Private Sub Header_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _refreshing OrElse _header.SelectedTab Is Nothing Then Return
            Dim t As UltraTab = CType(_header.SelectedTab.Tag, UltraTab)
            If Not t.Enabled Then
                RefreshHeader()
                Return
            End If
            SelectedTab = t
        End Sub

        ''' <summary>Shows the selected page, hides the others and moves the shared controls onto it.</summary>
        Private Sub ShowSelectedPage()
            Dim page As UltraTabPageControl = If(_selected Is Nothing, Nothing, _selected.TabPage)
            For Each t As UltraTab In Tabs
                If t.TabPage IsNot Nothing AndAlso t.TabPage IsNot page Then t.TabPage.Visible = False
            Next
            If page Is Nothing Then Return
            If page.Parent Is Nothing Then Controls.Add(page)
            If SharedControlsPage IsNot Nothing Then
                SharedControlsPage.Visible = False
                For Each c As Control In SharedControlsPage.Controls
                    If Not _sharedControls.Contains(c) Then _sharedControls.Add(c)
                Next
                For Each c As Control In _sharedControls
                    If c.Parent IsNot page Then page.Controls.Add(c)
                    c.BringToFront()
                Next
            End If
            LayoutPages()
            page.Visible = True
            page.BringToFront()
        End Sub

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            LayoutPages()
        End Sub

        Private Sub LayoutPages()
            Dim area As Rectangle = DisplayRectangle
            Dim top As Integer = area.Top
            If _style <> UltraTabControlStyle.Wizard Then
                ' The tab row is always 22 pixels high here, whatever the font, whereas the real
                ' control sizes its tab row to fit the captions.
                _header.SetBounds(area.Left, area.Top, area.Width, 22)
                top += 22
            End If
            For Each c As Control In Controls
                If TypeOf c Is UltraTabPageControl OrElse TypeOf c Is UltraTabSharedControlsPage Then
                    c.SetBounds(area.Left, top, area.Width, Math.Max(0, area.Bottom - top))
                End If
            Next
        End Sub
    End Class

End Namespace
