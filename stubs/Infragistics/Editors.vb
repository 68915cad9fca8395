' Stand-in for the Infragistics editors, group boxes and explorer bar item events (namespaces
' Infragistics.Win.UltraWinEditors, Infragistics.Win.Misc, Infragistics.Win.UltraWinExplorerBar), built on
' TextBox, DateTimePicker and GroupBox. A drop-down editor button opens its control under the text box.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinEditors

    Public Class EditorButtonBase
        Public Property Key As String
    End Class

    ''' <summary>A button at the right of a text editor that drops down a control.</summary>
    Public Class DropDownEditorButton
        Inherits EditorButtonBase
        Public Property Control As Control
    End Class

    Public Class EditorButtonsCollection
        Inherits System.Collections.ObjectModel.Collection(Of EditorButtonBase)

        Friend Owner As UltraTextEditor

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As EditorButtonBase)
            MyBase.InsertItem(index, item)
            If Owner IsNot Nothing Then Owner.AddButton(item)
        End Sub
    End Class

    Public Class EditorButtonEventArgs
        Inherits EventArgs
    End Class

    Public Class BeforeEditorButtonDropDownEventArgs
        Inherits EditorButtonEventArgs
        Public Property Cancel As Boolean
    End Class

    ''' <summary>Text box with optional drop-down buttons.</summary>
    Public Class UltraTextEditor
        Inherits TextBox
        Implements ISupportInitialize

        Public Event BeforeEditorButtonDropDown(ByVal sender As Object, ByVal e As BeforeEditorButtonDropDownEventArgs)
        Public Event AfterEditorButtonCloseUp(ByVal sender As Object, ByVal e As EditorButtonEventArgs)
        Public Event ValueChanged As EventHandler

        Public Sub New()
            ButtonsRight = New EditorButtonsCollection With {.Owner = Me}
        End Sub

        Public ReadOnly Property ButtonsRight As EditorButtonsCollection
        ''' <summary>
        ''' Only stored: nothing in this stub reads DisplayStyle, so the box keeps the plain TextBox
        ''' look. In the library's editors, this setting changes the drawing style.
        ''' </summary>
        Public Property DisplayStyle As EmbeddableElementDisplayStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Friend Sub AddButton(ByVal button As EditorButtonBase)
            Dim b As New Button With {.Text = ChrW(&H25BC), .Width = 18, .Dock = DockStyle.Right, .Cursor = Cursors.Default, .TabStop = False,
                                      .FlatStyle = FlatStyle.Flat, .Font = New Font(FontFamily.GenericSansSerif, 5), .BackColor = SystemColors.Control}
            Controls.Add(b)
            AddHandler b.Click, Sub() DropDown(button)
        End Sub

        ''' <summary>Asks the form first, then shows the button's control below the box until it closes.</summary>
        Private Sub DropDown(ByVal button As EditorButtonBase)
            Dim args As New BeforeEditorButtonDropDownEventArgs
            RaiseEvent BeforeEditorButtonDropDown(Me, args)
            If args.Cancel Then Return
            Dim dd As DropDownEditorButton = TryCast(button, DropDownEditorButton)
            If dd Is Nothing OrElse dd.Control Is Nothing Then
                RaiseEvent AfterEditorButtonCloseUp(Me, New EditorButtonEventArgs)
                Return
            End If
            Dim shown As Control = dd.Control
            Dim oldParent As Control = shown.Parent
            Dim oldBounds As Rectangle = shown.Bounds
            Dim wasVisible As Boolean = shown.Visible
            Dim size As Size = New Size(Math.Max(Width, shown.Width), Math.Max(shown.Height, 120))
            shown.Visible = True
            Dim host As New ToolStripControlHost(shown) With {.AutoSize = False, .Size = size, .Margin = Padding.Empty}
            Dim menu As New ToolStripDropDown With {.Padding = Padding.Empty}
            menu.Items.Add(host)
            AddHandler menu.Closed, Sub()
                                        ' A grid dropped down keeps no edit open once closed (a box just ticked counts).
                                        Dim grid As DataGridView = TryCast(shown, DataGridView)
                                        If grid IsNot Nothing AndAlso grid.EndEdit() AndAlso grid.DataSource IsNot Nothing Then grid.BindingContext(grid.DataSource, grid.DataMember).EndCurrentEdit()
                                        menu.Items.Remove(host)
                                        If oldParent IsNot Nothing Then oldParent.Controls.Add(shown)
                                        shown.Bounds = oldBounds
                                        shown.Visible = wasVisible
                                        RaiseEvent AfterEditorButtonCloseUp(Me, New EditorButtonEventArgs)
                                    End Sub
            menu.Show(Me, New Point(0, Height))
        End Sub
    End Class

    ''' <summary>Date editor.</summary>
    Public Class UltraDateTimeEditor
        Inherits DateTimePicker
        Implements ISupportInitialize

        Public Property DisplayStyle As EmbeddableElementDisplayStyle

        Public Property DateTime As Date
            Get
                Return Value
            End Get
            Set(ByVal value As Date)
                Me.Value = value
            End Set
        End Property

        ''' <summary>Takes any date text the framework parses; empty text leaves the date as it is.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                ' An empty text leaves the current date here, because a DateTimePicker always
                ' holds a date. The library's date editor can instead hold no date at all, a null
                ' Value.
                If Not String.IsNullOrEmpty(value) Then Me.Value = Date.Parse(value)
            End Set
        End Property

        Public Property FormatString As String
            Get
                Return CustomFormat
            End Get
            Set(ByVal value As String)
                CustomFormat = value
                Format = If(String.IsNullOrEmpty(value), DateTimePickerFormat.Short, DateTimePickerFormat.Custom)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.Misc

    Public Class UltraGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraExpandableGroupBoxPanel
        Inherits Panel
    End Class

    ''' <summary>Group box that folds to its caption; a click on the caption opens or folds it.</summary>
    Public Class UltraExpandableGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        Private _expanded As Boolean = True
        Private _expandedSize As Size

        Public Property UseAppStyling As Boolean

        Public Property ExpandedSize As Size
            Get
                Return If(_expandedSize.IsEmpty, Size, _expandedSize)
            End Get
            Set(ByVal value As Size)
                _expandedSize = value
                If _expanded Then Size = value
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(ByVal value As Boolean)
                If value = _expanded Then Return
                If _expanded Then _expandedSize = Size
                _expanded = value
                ' Folds to a fixed height of 21 pixels here, whatever the font or caption. The
                ' library folds the box to the height of its header.
                Size = If(value, ExpandedSize, New Size(Width, 21))
                For Each c As Control In Controls
                    c.Visible = value
                Next
            End Set
        End Property

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Y < 20 Then Expanded = Not Expanded
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinExplorerBar

    Public Class UltraExplorerBarItem
        Public Property Key As String
    End Class

    Public Class ItemEventArgs
        Inherits EventArgs
        Public Sub New(ByVal item As UltraExplorerBarItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As UltraExplorerBarItem
    End Class

End Namespace
