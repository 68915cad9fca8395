' Stand-in for the Infragistics toolbars manager (namespace Infragistics.Win.UltraWinToolbars): the manager,
' its tools, toolbars and dock areas. The toolbars are shown as a MenuStrip or ToolStrips in the dock areas,
' popup menus as drop-downs and context menus. A click raises ToolClick with the tool; the tools of one key
' share caption, enabled, visible, checked and text.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinToolbars

    Public Enum ToolDisplayStyle
        DefaultForToolType = 0
        ImageOnlyOnToolbars = 1
        ImageAndText = 2
    End Enum

    Public Enum DockedPosition
        Top = 0
        Bottom = 1
        Left = 2
        Right = 3
        Floating = 4
    End Enum

    Public Enum ToolbarStyle
        [Default] = 0
        Office2003 = 1
        Office2007 = 2
    End Enum

    Public Enum RuntimeCustomizationOptions
        [Default] = 0
        None = 1
    End Enum

    Public Class AppearancesSmall
        Public Property Appearance As Appearance
    End Class

    Public Class AppearancesLarge
        Public Property Appearance As Appearance
    End Class

    ''' <summary>What all tools of one key share; changes show at once on their menu and toolbar items.</summary>
    Public Class SharedProps
        Private _caption As String
        Private _enabled As Boolean = True
        Private _visible As Boolean = True
        Private _toolTipText As String
        Private _shortcut As Shortcut = Shortcut.None
        Friend Checked As Boolean
        Friend Text As String = ""
        Friend ReadOnly Items As New List(Of ToolStripItem)

        Public ReadOnly Property AppearancesSmall As New AppearancesSmall
        Public ReadOnly Property AppearancesLarge As New AppearancesLarge
        Public Property DisplayStyle As ToolDisplayStyle
        Public Property Category As String
        Public Property MaxWidth As Integer
        Public Property MinWidth As Integer
        Public Property Width As Integer

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value
                Refresh()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value
                Refresh()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                Refresh()
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return _toolTipText
            End Get
            Set(ByVal value As String)
                _toolTipText = value
                Refresh()
            End Set
        End Property

        Public Property Shortcut As Shortcut
            Get
                Return _shortcut
            End Get
            Set(ByVal value As Shortcut)
                _shortcut = value
                Refresh()
            End Set
        End Property

        Friend ReadOnly Property Image As Image
            Get
                ' Only an Image object is shown here. An Appearance whose Image is an image list
                ' index or key shows no image in this stub, while the real library looks it up in
                ' an image list.
                If AppearancesSmall.Appearance IsNot Nothing Then Return TryCast(AppearancesSmall.Appearance.Image, Image)
                If AppearancesLarge.Appearance IsNot Nothing Then Return TryCast(AppearancesLarge.Appearance.Image, Image)
                Return Nothing
            End Get
        End Property

        ''' <summary>Takes over what another tool of the same key set where this one set nothing.</summary>
        Friend Sub Merge(ByVal other As SharedProps)
            If _caption Is Nothing Then _caption = other._caption
            If _toolTipText Is Nothing Then _toolTipText = other._toolTipText
            If _shortcut = Shortcut.None Then _shortcut = other._shortcut
            If AppearancesSmall.Appearance Is Nothing Then AppearancesSmall.Appearance = other.AppearancesSmall.Appearance
            If DisplayStyle = ToolDisplayStyle.DefaultForToolType Then DisplayStyle = other.DisplayStyle
            If Text = "" Then Text = other.Text
            If Not other._enabled Then _enabled = False
            Checked = Checked Or other.Checked
        End Sub

        Friend Sub Refresh()
            For Each item As ToolStripItem In Items.ToArray
                Dim tool As ToolBase = CType(item.Tag, ToolBase)
                If TypeOf item Is ToolStripTextBox Then
                    If item.Text <> Text Then item.Text = Text
                Else
                    Dim img As Image = Image
                    item.Text = If(_caption, If(img Is Nothing, tool.Key, ""))
                    item.Image = img
                    ' Captions always show: the program's images are blank placeholders here.
                    item.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                    If TypeOf item Is ToolStripButton Then CType(item, ToolStripButton).Checked = Checked
                    If TypeOf item Is ToolStripMenuItem Then
                        CType(item, ToolStripMenuItem).Checked = Checked
                        If _shortcut <> Shortcut.None Then CType(item, ToolStripMenuItem).ShortcutKeys = CType(_shortcut, Keys)
                    End If
                End If
                item.ToolTipText = _toolTipText
                item.Enabled = _enabled
                item.Available = _visible
            Next
        End Sub
    End Class

    Public Class InstanceProps
        Public Property IsFirstInGroup As Boolean
        Public Property Width As Integer
    End Class

    ''' <summary>A tool: the root tool in the manager's Tools, or an instance of it on a toolbar or popup menu.</summary>
    Public Class ToolBase
        Private _shared As New SharedProps
        Friend Manager As UltraToolbarsManager
        Friend Root As ToolBase

        Public Sub New(ByVal key As String)
            Me.Key = key
            Root = Me
        End Sub

        Public Property Key As String
        Public Property Tag As Object
        Public ReadOnly Property InstanceProps As New InstanceProps

        Public ReadOnly Property SharedProps As SharedProps
            Get
                Return _shared
            End Get
        End Property

        Public ReadOnly Property SharedPropsInternal As SharedProps
            Get
                Return _shared
            End Get
        End Property

        ''' <summary>Makes this tool an instance of the root tool of the same key.</summary>
        Friend Sub LinkTo(ByVal rootTool As ToolBase)
            If rootTool Is Me OrElse _shared Is rootTool._shared Then
                Root = rootTool
                Return
            End If
            rootTool._shared.Merge(_shared)
            _shared = rootTool._shared
            Root = rootTool
        End Sub
    End Class

    Public Class ButtonTool
        Inherits ToolBase
        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub
    End Class

    Public Class StateButtonTool
        Inherits ToolBase
        ''' <summary>
        ''' The optionSetKey argument is ignored in this stub, so state buttons of one option set do
        ''' not uncheck each other as they do in the real library.
        ''' </summary>
        Public Sub New(ByVal key As String, Optional ByVal optionSetKey As String = "")
            MyBase.New(key)
        End Sub

        Public Property Checked As Boolean
            Get
                Return SharedProps.Checked
            End Get
            Set(ByVal value As Boolean)
                If SharedProps.Checked = value Then Return
                SharedProps.Checked = value
                SharedProps.Refresh()
            End Set
        End Property
    End Class

    Public Class PopupMenuTool
        Inherits ToolBase
        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub

        Public ReadOnly Property Tools As New ToolsCollection
    End Class

    ''' <summary>A text box on a toolbar; its events are raised by the box the user types in.</summary>
    Public Class TextBoxTool
        Inherits ToolBase
        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub

        Public Event AfterToolEnterEditMode(ByVal sender As Object, ByVal e As AfterToolEnterEditModeEventArgs)
        Public Event AfterToolExitEditMode(ByVal sender As Object, ByVal e As AfterToolExitEditModeEventArgs)
        Public Event BeforeToolExitEditMode(ByVal sender As Object, ByVal e As BeforeToolExitEditModeEventArgs)
        Public Event BeforeToolActivate(ByVal sender As Object, ByVal e As CancelableToolEventArgs)
        Public Event AfterToolDeactivate(ByVal sender As Object, ByVal e As ToolEventArgs)
        Public Event ToolKeyDown(ByVal sender As Object, ByVal e As ToolKeyEventArgs)
        Public Event ToolKeyPress(ByVal sender As Object, ByVal e As ToolKeyPressEventArgs)
        Public Event ToolKeyUp(ByVal sender As Object, ByVal e As ToolKeyEventArgs)
        Public Event ToolValueChanged(ByVal sender As Object, ByVal e As ToolEventArgs)

        Public Property MaxLength As Integer
        Public ReadOnly Property EditAppearance As New Appearance

        Public Property Text As String
            Get
                Return SharedProps.Text
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                If SharedProps.Text = value Then Return
                SharedProps.Text = value
                SharedProps.Refresh()
            End Set
        End Property

        Private ReadOnly Property Box As ToolStripTextBox
            Get
                For Each item As ToolStripItem In SharedProps.Items
                    If TypeOf item Is ToolStripTextBox AndAlso item.Tag Is Me Then Return CType(item, ToolStripTextBox)
                Next
                For Each item As ToolStripItem In SharedProps.Items
                    If TypeOf item Is ToolStripTextBox Then Return CType(item, ToolStripTextBox)
                Next
                Return Nothing
            End Get
        End Property

        Public Property SelectionStart As Integer
            Get
                Return If(Box Is Nothing, 0, Box.SelectionStart)
            End Get
            Set(ByVal value As Integer)
                If Box IsNot Nothing Then Box.SelectionStart = Math.Min(Math.Max(value, 0), Box.Text.Length)
            End Set
        End Property

        Public Property SelectionLength As Integer
            Get
                Return If(Box Is Nothing, 0, Box.SelectionLength)
            End Get
            Set(ByVal value As Integer)
                If Box IsNot Nothing Then Box.SelectionLength = Math.Max(value, 0)
            End Set
        End Property

        Public Property IsActiveTool As Boolean
            Get
                Return Box IsNot Nothing AndAlso Box.Focused
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso Box IsNot Nothing Then Box.Focus()
            End Set
        End Property

        Public Property IsInEditMode As Boolean
            Get
                Return IsActiveTool
            End Get
            Set(ByVal value As Boolean)
                IsActiveTool = value
            End Set
        End Property

        ''' <summary>Wires a box made for this tool to the tool's events.</summary>
        Friend Sub Attach(ByVal box As ToolStripTextBox)
            AddHandler box.TextChanged, Sub()
                                            If SharedProps.Text = box.Text Then Return
                                            SharedProps.Text = box.Text
                                            SharedProps.Refresh()
                                            RaiseEvent ToolValueChanged(Me, New ToolEventArgs(Me))
                                        End Sub
            ' Cancel set by a handler of BeforeToolActivate or BeforeToolExitEditMode is never
            ' read here, so focus moves regardless. In the real library, cancelling stops the tool
            ' from entering or leaving edit mode.
            AddHandler box.Enter, Sub()
                                      RaiseEvent BeforeToolActivate(Me, New CancelableToolEventArgs(Me))
                                      RaiseEvent AfterToolEnterEditMode(Me, New AfterToolEnterEditModeEventArgs(Me))
                                  End Sub
            AddHandler box.Leave, Sub()
                                      RaiseEvent BeforeToolExitEditMode(Me, New BeforeToolExitEditModeEventArgs(Me))
                                      RaiseEvent AfterToolExitEditMode(Me, New AfterToolExitEditModeEventArgs(Me))
                                      RaiseEvent AfterToolDeactivate(Me, New ToolEventArgs(Me))
                                  End Sub
            AddHandler box.KeyDown, Sub(s As Object, e As KeyEventArgs)
                                        Dim args As New ToolKeyEventArgs(Me, e)
                                        RaiseEvent ToolKeyDown(Me, args)
                                        e.Handled = args.Handled
                                    End Sub
            AddHandler box.KeyPress, Sub(s As Object, e As KeyPressEventArgs)
                                         Dim args As New ToolKeyPressEventArgs(Me, e.KeyChar)
                                         RaiseEvent ToolKeyPress(Me, args)
                                         e.Handled = args.Handled
                                     End Sub
            AddHandler box.KeyUp, Sub(s As Object, e As KeyEventArgs)
                                      Dim args As New ToolKeyEventArgs(Me, e)
                                      RaiseEvent ToolKeyUp(Me, args)
                                      If Manager IsNot Nothing Then Manager.OnToolKeyUp(args)
                                      e.Handled = args.Handled
                                  End Sub
        End Sub
    End Class

    Public Class ToolsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ToolBase)

        Public Sub AddRange(ByVal tools As ToolBase())
            For Each tool As ToolBase In tools
                Add(tool)
            Next
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As ToolBase
            Get
                For Each tool As ToolBase In Me
                    If String.Equals(tool.Key, key, StringComparison.OrdinalIgnoreCase) Then Return tool
                Next
                Throw New ArgumentException("Key not found: " & key, "key")
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            For Each tool As ToolBase In Me
                If String.Equals(tool.Key, key, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function
    End Class

    Public Class RootToolsCollection
        Inherits ToolsCollection
    End Class

    Public Class ToolbarSettings
        Private _captionPlacement As TextPlacement
        Friend Owner As UltraToolbar

        Public Property CaptionPlacement As TextPlacement
            Get
                Return _captionPlacement
            End Get
            Set(ByVal value As TextPlacement)
                _captionPlacement = value
                If Owner IsNot Nothing Then Owner.ApplyCaptionPlacement()
            End Set
        End Property
        Public Property AllowCustomize As DefaultableBoolean
        ''' <summary>
        ''' The AllowDock and AllowFloating settings have no effect in this stub, because its strips
        ''' cannot be dragged, docked elsewhere or floated by the user. The real manager lets the
        ''' user move toolbars unless these settings forbid it.
        ''' </summary>
        Public Property AllowDockBottom As DefaultableBoolean
        Public Property AllowDockLeft As DefaultableBoolean
        Public Property AllowDockRight As DefaultableBoolean
        Public Property AllowDockTop As DefaultableBoolean
        Public Property AllowFloating As DefaultableBoolean
        Public Property AllowHiding As DefaultableBoolean
        Public Property FillEntireRow As DefaultableBoolean
        Public Property ToolDisplayStyle As ToolDisplayStyle
        Public Property BorderStyleDocked As UIElementBorderStyle
        Public Property ToolSpacing As Integer
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingTop As Integer
    End Class

    Public Class MenuSettings
        Public Property ToolDisplayStyle As ToolDisplayStyle
    End Class

    ''' <summary>A toolbar (or the main menu bar), shown as a ToolStrip (MenuStrip) in its dock area.</summary>
    Public Class UltraToolbar
        Friend Strip As ToolStrip

        Public Sub New(ByVal key As String)
            Me.Key = key
            Settings.Owner = Me
        End Sub

        Public Property Key As String
        Public Property Text As String
        Public Property DockedColumn As Integer
        Public Property DockedRow As Integer
        Public Property DockedPosition As DockedPosition = DockedPosition.Top
        Public Property FloatingLocation As Point
        Public Property FloatingSize As Size
        Public Property IsMainMenuBar As Boolean
        Public Property ShowInToolbarList As Boolean = True
        Public ReadOnly Property Settings As New ToolbarSettings
        Public ReadOnly Property NonInheritedTools As New ToolsCollection
        Public Property ToolbarsManager As UltraToolbarsManager

        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return NonInheritedTools
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return If(Strip Is Nothing, 0, Strip.Height)
            End Get
        End Property

        Friend Sub ApplyCaptionPlacement()
            If Strip Is Nothing Then Return
            Dim relation As TextImageRelation = TextImageRelation.ImageBeforeText
            Select Case Settings.CaptionPlacement
                Case TextPlacement.BelowImage, TextPlacement.South
                    relation = TextImageRelation.ImageAboveText
                Case TextPlacement.Left
                    relation = TextImageRelation.TextBeforeImage
            End Select
            For Each item As ToolStripItem In Strip.Items
                item.TextImageRelation = relation
            Next
        End Sub
    End Class

    Public Class ToolbarsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraToolbar)

        Friend Manager As UltraToolbarsManager

        Public Sub AddRange(ByVal toolbars As UltraToolbar())
            For Each toolbar As UltraToolbar In toolbars
                Add(toolbar)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As UltraToolbar)
            item.ToolbarsManager = Manager
            MyBase.InsertItem(index, item)
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As UltraToolbar
            Get
                For Each toolbar As UltraToolbar In Me
                    If String.Equals(toolbar.Key, key, StringComparison.OrdinalIgnoreCase) Then Return toolbar
                Next
                Throw New ArgumentException("Key not found: " & key, "key")
            End Get
        End Property
    End Class

    ''' <summary>Where the manager's toolbars dock on the form.</summary>
    Public Class UltraToolbarsDockArea
        Inherits Panel

        Private _position As DockedPosition
        Private _manager As UltraToolbarsManager

        Public Property DockedPosition As DockedPosition
            Get
                Return _position
            End Get
            Set(ByVal value As DockedPosition)
                _position = value
                Select Case value
                    Case DockedPosition.Top : Dock = DockStyle.Top
                    Case DockedPosition.Bottom : Dock = DockStyle.Bottom
                    Case DockedPosition.Left : Dock = DockStyle.Left
                    Case DockedPosition.Right : Dock = DockStyle.Right
                End Select
            End Set
        End Property

        Public Property ToolbarsManager As UltraToolbarsManager
            Get
                Return _manager
            End Get
            Set(ByVal value As UltraToolbarsManager)
                If _manager IsNot Nothing Then _manager.DockAreas.Remove(Me)
                _manager = value
                If value IsNot Nothing Then value.DockAreas.Add(Me)
            End Set
        End Property

        ''' <summary>Sizes the area to the strips docked in it.</summary>
        Friend Sub FitToStrips()
            Dim total As Integer = 0
            For Each c As Control In Controls
                If TypeOf c Is ToolStrip AndAlso (c.Visible OrElse Not Visible) Then
                    total += If(Dock = DockStyle.Left OrElse Dock = DockStyle.Right, c.Width, c.Height)
                End If
            Next
            If Dock = DockStyle.Left OrElse Dock = DockStyle.Right Then Width = total Else Height = total
        End Sub
    End Class

    ''' <summary>Holds the tools and toolbars of a form and shows them once the designer code has set them up.</summary>
    Public Class UltraToolbarsManager
        Inherits Component
        Implements ISupportInitialize
        Implements IMessageFilter

        Private _initializing As Boolean
        Private _built As Boolean
        Private ReadOnly _contextMenus As New List(Of KeyValuePair(Of Control, String))
        Friend ReadOnly DockAreas As New List(Of UltraToolbarsDockArea)

        Public Event ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs)
        Public Event ToolKeyUp(ByVal sender As Object, ByVal e As ToolKeyEventArgs)
        Public Event BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As BeforeToolbarListDropdownEventArgs)

        Public Sub New()
            Toolbars.Manager = Me
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property Tools As New RootToolsCollection
        Public ReadOnly Property Toolbars As New ToolbarsCollection
        Public ReadOnly Property ToolbarSettings As New ToolbarSettings
        Public ReadOnly Property MenuSettings As New MenuSettings
        Public Property DesignerFlags As Integer
        Public Property MdiMergeable As Boolean
        Public Property LockToolbars As Boolean
        Public Property DockWithinContainer As Control
        Public Property DockWithinContainerBaseType As Type
        Public Property ShowFullMenusDelay As Integer
        ''' <summary>
        ''' Style, ImageSizeSmall, ImageSizeLarge, UseLargeImagesOnToolbar, LockToolbars,
        ''' ShowFullMenusDelay, AlwaysShowMenusExpanded, RuntimeCustomizationOptions and
        ''' MdiMergeable are stored but never read in this stub, which draws plain Windows Forms
        ''' strips with 16-pixel images. The real manager applies these settings to its look and
        ''' behaviour.
        ''' </summary>
        Public Property Style As ToolbarStyle
        Public Property ImageSizeSmall As Size
        Public Property ImageSizeLarge As Size
        Public Property AlwaysShowMenusExpanded As DefaultableBoolean
        Public Property RuntimeCustomizationOptions As RuntimeCustomizationOptions
        Public Property ShowFontNamesInFont As Boolean
        Public Property UseLargeImagesOnToolbar As Boolean

        ''' <summary>Shows the popup menu of the given key as the control's context menu.</summary>
        Public Sub SetContextMenuUltra(ByVal control As Control, ByVal key As String)
            _contextMenus.Add(New KeyValuePair(Of Control, String)(control, key))
            If _built Then BuildContextMenu(control, key)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Build()
        End Sub

        ''' <summary>A key pressed on the manager's form that is the shortcut of a tool shown on no menu clicks that tool.</summary>
        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Const WM_KEYDOWN As Integer = &H100, WM_SYSKEYDOWN As Integer = &H104
            If m.Msg <> WM_KEYDOWN AndAlso m.Msg <> WM_SYSKEYDOWN Then Return False
            If DockWithinContainer Is Nothing OrElse DockWithinContainer.IsDisposed Then Return False
            Dim form As Form = DockWithinContainer.FindForm
            If form Is Nothing OrElse Not (form.ContainsFocus OrElse Form.ActiveForm Is form) Then Return False
            Dim pressed As Keys = CType(m.WParam.ToInt32 And &HFFFF, Keys) Or Control.ModifierKeys
            For Each tool As ToolBase In Tools
                Dim props As SharedProps = tool.SharedProps
                If props.Shortcut = Shortcut.None OrElse CType(props.Shortcut, Keys) <> pressed Then Continue For
                If Not props.Enabled OrElse props.Items.Exists(Function(i) TypeOf i Is ToolStripMenuItem) Then Continue For
                OnToolClick(tool)
                Return True
            Next
            Return False
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Application.RemoveMessageFilter(Me)
            MyBase.Dispose(disposing)
        End Sub

        Friend Sub OnToolClick(ByVal tool As ToolBase)
            RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool))
        End Sub

        Friend Sub OnToolKeyUp(ByVal e As ToolKeyEventArgs)
            RaiseEvent ToolKeyUp(Me, e)
        End Sub

        Private Function RootOf(ByVal tool As ToolBase) As ToolBase
            If Tools.Contains(tool) Then Return tool
            If Tools.Exists(tool.Key) Then Return Tools(tool.Key)
            Return tool
        End Function

        ''' <summary>Links every instance tool to its root tool and makes the strips and menus.</summary>
        Private Sub Build()
            ' Strips are built only once, at EndInit. Tools or toolbars added later, and a manager
            ' that never gets BeginInit and EndInit, show nothing in this stub, whereas the real
            ' manager shows such changes at run time.
            If _built Then Return
            _built = True
            For Each tool As ToolBase In Tools
                tool.Manager = Me
                tool.Root = tool
            Next
            For Each tool As ToolBase In Tools
                If TypeOf tool Is PopupMenuTool Then LinkAll(CType(tool, PopupMenuTool).Tools)
            Next
            For Each toolbar As UltraToolbar In Toolbars
                LinkAll(toolbar.NonInheritedTools)
            Next

            Dim rows As New List(Of UltraToolbar)(Toolbars)
            rows.Sort(Function(a, b) If(a.DockedRow <> b.DockedRow, a.DockedRow.CompareTo(b.DockedRow), a.DockedColumn.CompareTo(b.DockedColumn)))
            For Each toolbar As UltraToolbar In rows
                Dim strip As ToolStrip
                If toolbar.IsMainMenuBar Then strip = New MenuStrip Else strip = New ToolStrip
                strip.Name = toolbar.Key
                strip.Text = toolbar.Text
                strip.GripStyle = ToolStripGripStyle.Hidden
                strip.ImageScalingSize = New Size(16, 16)
                If DockWithinContainer IsNot Nothing Then strip.Font = DockWithinContainer.Font
                For Each tool As ToolBase In toolbar.NonInheritedTools
                    If tool.InstanceProps.IsFirstInGroup AndAlso strip.Items.Count > 0 Then strip.Items.Add(New ToolStripSeparator)
                    strip.Items.Add(MakeItem(tool, toolbar.IsMainMenuBar, 0))
                Next
                toolbar.Strip = strip
                SetDropDownFont(strip.Items, strip.Font)
                AddHandler strip.MouseUp, Sub(sender As Object, e As MouseEventArgs)
                                              If e.Button = MouseButtons.Right Then ShowToolbarList(strip, e.Location)
                                          End Sub
                toolbar.ApplyCaptionPlacement()
                Place(toolbar, strip)
            Next
            For Each pair As KeyValuePair(Of Control, String) In _contextMenus
                BuildContextMenu(pair.Key, pair.Value)
            Next
            For Each area As UltraToolbarsDockArea In DockAreas
                area.FitToStrips()
            Next
            For Each tool As ToolBase In Tools
                If tool.SharedProps.Shortcut <> Shortcut.None Then
                    Application.AddMessageFilter(Me)
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>The list of toolbars a right click on a toolbar opens; a click shows or hides that toolbar.</summary>
        Private Sub ShowToolbarList(ByVal strip As ToolStrip, ByVal location As Point)
            Dim args As New BeforeToolbarListDropdownEventArgs
            RaiseEvent BeforeToolbarListDropdown(Me, args)
            If args.Cancel Then Return
            Dim menu As New ContextMenuStrip With {.Font = strip.Font}
            For Each toolbar As UltraToolbar In Toolbars
                ' AllowHiding is not checked here, so any listed toolbar can be hidden from this
                ' list. The real manager keeps a toolbar whose AllowHiding is False from being
                ' hidden.
                If Not toolbar.ShowInToolbarList OrElse toolbar.Strip Is Nothing Then Continue For
                Dim shown As ToolStrip = toolbar.Strip
                Dim item As New ToolStripMenuItem(If(toolbar.Text, toolbar.Key)) With {.Checked = shown.Visible}
                AddHandler item.Click, Sub()
                                           shown.Visible = Not shown.Visible
                                           If TypeOf shown.Parent Is UltraToolbarsDockArea Then CType(shown.Parent, UltraToolbarsDockArea).FitToStrips()
                                       End Sub
                menu.Items.Add(item)
            Next
            If menu.Items.Count > 0 Then menu.Show(strip, location)
        End Sub

        Private Sub SetDropDownFont(ByVal items As ToolStripItemCollection, ByVal font As Font)
            For Each item As ToolStripItem In items
                If TypeOf item Is ToolStripDropDownItem Then
                    CType(item, ToolStripDropDownItem).DropDown.Font = font
                    SetDropDownFont(CType(item, ToolStripDropDownItem).DropDownItems, font)
                End If
            Next
        End Sub

        Private Sub LinkAll(ByVal list As ToolsCollection)
            For Each tool As ToolBase In list
                tool.Manager = Me
                tool.LinkTo(RootOf(tool))
            Next
        End Sub

        Private Sub Place(ByVal toolbar As UltraToolbar, ByVal strip As ToolStrip)
            Dim area As UltraToolbarsDockArea = Nothing
            For Each a As UltraToolbarsDockArea In DockAreas
                If a.DockedPosition = toolbar.DockedPosition Then area = a
            Next
            Dim host As Control = If(CType(area, Control), DockWithinContainer)
            If host Is Nothing Then Return
            Select Case toolbar.DockedPosition
                Case DockedPosition.Left, DockedPosition.Right
                    strip.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
                    strip.Dock = If(toolbar.DockedPosition = DockedPosition.Left, DockStyle.Left, DockStyle.Right)
                Case DockedPosition.Bottom
                    strip.Dock = DockStyle.Bottom
                Case Else
                    ' Floating toolbars are docked at the top in this stub, while the real manager
                    ' shows them in their own window at FloatingLocation with FloatingSize.
                    strip.Dock = DockStyle.Top
            End Select
            host.Controls.Add(strip)
            strip.BringToFront()
            If area Is Nothing Then
                strip.SendToBack()
            Else
                AddHandler strip.SizeChanged, Sub() area.FitToStrips()
            End If
        End Sub

        Private Sub BuildContextMenu(ByVal control As Control, ByVal key As String)
            If control Is Nothing OrElse Not Tools.Exists(key) OrElse Not TypeOf Tools(key) Is PopupMenuTool Then Return
            Dim menu As New ContextMenuStrip With {.Font = control.Font}
            For Each child As ToolBase In CType(Tools(key), PopupMenuTool).Tools
                If child.InstanceProps.IsFirstInGroup AndAlso menu.Items.Count > 0 Then menu.Items.Add(New ToolStripSeparator)
                menu.Items.Add(MakeItem(child, True, 1))
            Next
            control.ContextMenuStrip = menu
        End Sub

        ''' <summary>Makes the menu or toolbar item that shows a tool and raises its events.</summary>
        Private Function MakeItem(ByVal tool As ToolBase, ByVal inMenu As Boolean, ByVal depth As Integer) As ToolStripItem
            Dim item As ToolStripItem
            If TypeOf tool Is TextBoxTool Then
                Dim box As New ToolStripTextBox With {.BorderStyle = BorderStyle.FixedSingle}
                Dim width As Integer = If(tool.InstanceProps.Width > 0, tool.InstanceProps.Width, If(tool.SharedProps.Width > 0, tool.SharedProps.Width, 150))
                box.TextBox.MinimumSize = New Size(width, 0)
                box.TextBox.MaximumSize = New Size(width, 0)
                box.Width = width
                If CType(tool, TextBoxTool).MaxLength > 0 Then box.MaxLength = CType(tool, TextBoxTool).MaxLength
                box.Text = tool.SharedProps.Text
                CType(tool, TextBoxTool).Attach(box)
                item = box
            ElseIf TypeOf tool Is PopupMenuTool Then
                Dim children As ToolsCollection = CType(tool, PopupMenuTool).Tools
                If TypeOf tool.Root Is PopupMenuTool AndAlso CType(tool.Root, PopupMenuTool).Tools.Count > 0 Then children = CType(tool.Root, PopupMenuTool).Tools
                Dim drop As ToolStripDropDownItem
                If inMenu Then drop = New ToolStripMenuItem Else drop = New ToolStripDropDownButton
                If depth < 8 Then
                    For Each child As ToolBase In children
                        If child.InstanceProps.IsFirstInGroup AndAlso drop.DropDownItems.Count > 0 Then drop.DropDownItems.Add(New ToolStripSeparator)
                        drop.DropDownItems.Add(MakeItem(child, True, depth + 1))
                    Next
                End If
                item = drop
            Else
                If inMenu Then item = New ToolStripMenuItem Else item = New ToolStripButton
                AddHandler item.Click, Sub()
                                           If Not tool.SharedProps.Enabled Then Return
                                           If TypeOf tool Is StateButtonTool Then
                                               CType(tool, StateButtonTool).Checked = Not CType(tool, StateButtonTool).Checked
                                           End If
                                           OnToolClick(tool)
                                       End Sub
            End If
            item.Name = tool.Key
            item.Tag = tool
            tool.SharedProps.Items.Add(item)
            tool.SharedProps.Refresh()
            Return item
        End Function
    End Class

    Public Class ToolEventArgs
        Inherits EventArgs
        Public Sub New(ByVal tool As ToolBase)
            Me.Tool = tool
        End Sub
        Public ReadOnly Property Tool As ToolBase
    End Class

    Public Class ToolClickEventArgs
        Inherits ToolEventArgs
        Public Sub New(ByVal tool As ToolBase)
            MyBase.New(tool)
        End Sub
    End Class

    Public Class CancelableToolEventArgs
        Inherits ToolEventArgs
        Public Sub New(ByVal tool As ToolBase)
            MyBase.New(tool)
        End Sub
        Public Property Cancel As Boolean
    End Class

    Public Class AfterToolEnterEditModeEventArgs
        Inherits ToolEventArgs
        Public Sub New(ByVal tool As ToolBase)
            MyBase.New(tool)
        End Sub
    End Class

    Public Class AfterToolExitEditModeEventArgs
        Inherits ToolEventArgs
        Public Sub New(ByVal tool As ToolBase)
            MyBase.New(tool)
        End Sub
    End Class

    Public Class BeforeToolExitEditModeEventArgs
        Inherits CancelableToolEventArgs
        Public Sub New(ByVal tool As ToolBase)
            MyBase.New(tool)
        End Sub
    End Class

    Public Class ToolKeyEventArgs
        Inherits ToolEventArgs
        Public Sub New(ByVal tool As ToolBase, ByVal e As KeyEventArgs)
            MyBase.New(tool)
            KeyCode = e.KeyCode
            KeyValue = e.KeyValue
            Control = e.Control
        End Sub
        Public Property KeyCode As Keys
        Public ReadOnly Property KeyValue As Integer
        Public ReadOnly Property Control As Boolean
        Public Property Handled As Boolean
    End Class

    Public Class ToolKeyPressEventArgs
        Inherits ToolEventArgs
        Public Sub New(ByVal tool As ToolBase, ByVal keyChar As Char)
            MyBase.New(tool)
            Me.KeyChar = keyChar
        End Sub
        Public ReadOnly Property KeyChar As Char
        Public Property Handled As Boolean
    End Class

    Public Class BeforeToolbarListDropdownEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
    End Class

End Namespace
