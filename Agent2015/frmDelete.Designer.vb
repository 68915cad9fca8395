<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelete
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kApply")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kExit")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kExit")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kApply")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelete))
        Me._frmDelete_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.TB = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmDelete_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmDelete_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmDelete_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmbAPEmpDel = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.optDelEmp = New System.Windows.Forms.RadioButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbAPEmpDelGp = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Label7 = New System.Windows.Forms.Label
        Me.optDelGroup = New System.Windows.Forms.RadioButton
        Me.lblInfo = New System.Windows.Forms.Label
        CType(Me.TB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cmbAPEmpDel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAPEmpDelGp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_frmDelete_Toolbars_Dock_Area_Left
        '
        Me._frmDelete_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDelete_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmDelete_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmDelete_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmDelete_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 77)
        Me._frmDelete_Toolbars_Dock_Area_Left.Name = "_frmDelete_Toolbars_Dock_Area_Left"
        Me._frmDelete_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 160)
        Me._frmDelete_Toolbars_Dock_Area_Left.ToolbarsManager = Me.TB
        '
        'TB
        '
        Me.TB.DesignerFlags = 1
        Me.TB.DockWithinContainer = Me
        Me.TB.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.TB.ImageSizeSmall = New System.Drawing.Size(24, 24)
        Me.TB.MdiMergeable = False
        Me.TB.ShowFullMenusDelay = 500
        Me.TB.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 0
        UltraToolbar2.FloatingSize = New System.Drawing.Size(948, 32)
        ButtonTool10.InstanceProps.IsFirstInGroup = True
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool10, ButtonTool1})
        UltraToolbar2.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.CaptionPlacement = Infragistics.Win.TextPlacement.South
        UltraToolbar2.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar2.Text = "TB"
        Me.TB.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar2})
        Me.TB.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        Me.TB.ToolbarSettings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance4.Image = My.Resources.Resources.Help
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
        ButtonTool2.SharedPropsInternal.Caption = "&Help"
        ButtonTool2.SharedPropsInternal.Category = "Buttons"
        ButtonTool2.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F1
        ButtonTool2.SharedPropsInternal.ToolTipText = "Help"
        Appearance5.Image = My.Resources.Resources.Close
        ButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance5
        ButtonTool3.SharedPropsInternal.Caption = "E&xit"
        ButtonTool3.SharedPropsInternal.Category = "Buttons"
        ButtonTool3.SharedPropsInternal.ToolTipText = "Exit"
        Appearance6.Image = My.Resources.Resources.Delete
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        ButtonTool9.SharedPropsInternal.Caption = "&Delete"
        ButtonTool9.SharedPropsInternal.Category = "Buttons"
        ButtonTool9.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool9.SharedPropsInternal.ToolTipText = "Delete Employee/ Group"
        Me.TB.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool3, ButtonTool9})
        '
        '_frmDelete_Toolbars_Dock_Area_Right
        '
        Me._frmDelete_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDelete_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmDelete_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmDelete_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmDelete_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(420, 77)
        Me._frmDelete_Toolbars_Dock_Area_Right.Name = "_frmDelete_Toolbars_Dock_Area_Right"
        Me._frmDelete_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 160)
        Me._frmDelete_Toolbars_Dock_Area_Right.ToolbarsManager = Me.TB
        '
        '_frmDelete_Toolbars_Dock_Area_Top
        '
        Me._frmDelete_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDelete_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmDelete_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmDelete_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmDelete_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmDelete_Toolbars_Dock_Area_Top.Name = "_frmDelete_Toolbars_Dock_Area_Top"
        Me._frmDelete_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(420, 77)
        Me._frmDelete_Toolbars_Dock_Area_Top.ToolbarsManager = Me.TB
        '
        '_frmDelete_Toolbars_Dock_Area_Bottom
        '
        Me._frmDelete_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDelete_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmDelete_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmDelete_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmDelete_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 237)
        Me._frmDelete_Toolbars_Dock_Area_Bottom.Name = "_frmDelete_Toolbars_Dock_Area_Bottom"
        Me._frmDelete_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(420, 0)
        Me._frmDelete_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.TB
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
                    Or System.Windows.Forms.AnchorStyles.Left)  _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cmbAPEmpDel)
        Me.GroupBox1.Controls.Add(Me.optDelEmp)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cmbAPEmpDelGp)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.optDelGroup)
        Me.GroupBox1.Controls.Add(Me.lblInfo)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 51)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(420, 184)
        Me.GroupBox1.TabIndex = 44
        Me.GroupBox1.TabStop = False
        '
        'cmbAPEmpDel
        '
        Appearance3.BackColor = System.Drawing.Color.White
        Me.cmbAPEmpDel.Appearance = Appearance3
        Me.cmbAPEmpDel.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbAPEmpDel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAPEmpDel.Location = New System.Drawing.Point(101, 110)
        Me.cmbAPEmpDel.Name = "cmbAPEmpDel"
        Me.cmbAPEmpDel.Size = New System.Drawing.Size(167, 22)
        Me.cmbAPEmpDel.TabIndex = 43
        '
        'optDelEmp
        '
        Me.optDelEmp.BackColor = System.Drawing.Color.Transparent
        Me.optDelEmp.Checked = True
        Me.optDelEmp.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDelEmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDelEmp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDelEmp.Location = New System.Drawing.Point(14, 110)
        Me.optDelEmp.Name = "optDelEmp"
        Me.optDelEmp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDelEmp.Size = New System.Drawing.Size(77, 23)
        Me.optDelEmp.TabIndex = 39
        Me.optDelEmp.TabStop = True
        Me.optDelEmp.Text = "Delete this"
        Me.optDelEmp.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(276, 143)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(133, 23)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "Employee Group "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbAPEmpDelGp
        '
        Appearance12.BackColor = System.Drawing.Color.White
        Me.cmbAPEmpDelGp.Appearance = Appearance12
        Me.cmbAPEmpDelGp.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbAPEmpDelGp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAPEmpDelGp.Location = New System.Drawing.Point(101, 143)
        Me.cmbAPEmpDelGp.Name = "cmbAPEmpDelGp"
        Me.cmbAPEmpDelGp.Size = New System.Drawing.Size(167, 22)
        Me.cmbAPEmpDelGp.TabIndex = 44
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(276, 110)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(133, 23)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "Employee "
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optDelGroup
        '
        Me.optDelGroup.BackColor = System.Drawing.Color.Transparent
        Me.optDelGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDelGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDelGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDelGroup.Location = New System.Drawing.Point(14, 143)
        Me.optDelGroup.Name = "optDelGroup"
        Me.optDelGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDelGroup.Size = New System.Drawing.Size(80, 23)
        Me.optDelGroup.TabIndex = 40
        Me.optDelGroup.Text = "Delete this"
        Me.optDelGroup.UseVisualStyleBackColor = False
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(12, 16)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(395, 76)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Label1"
        '
        'frmDelete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(420, 237)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me._frmDelete_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmDelete_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmDelete_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmDelete_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(428, 271)
        Me.MinimumSize = New System.Drawing.Size(428, 271)
        Me.Name = "frmDelete"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Delete Employee(s)"
        CType(Me.TB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cmbAPEmpDel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAPEmpDelGp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TB As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmDelete_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDelete_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDelete_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDelete_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbAPEmpDel As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents optDelEmp As System.Windows.Forms.RadioButton
    Public WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbAPEmpDelGp As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents optDelGroup As System.Windows.Forms.RadioButton
    Friend WithEvents lblInfo As System.Windows.Forms.Label
End Class
