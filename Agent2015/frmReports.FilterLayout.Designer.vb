Partial Class frmReports
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DropDownEditorButton2 As Infragistics.Win.UltraWinEditors.DropDownEditorButton = New Infragistics.Win.UltraWinEditors.DropDownEditorButton()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraDropDownButton5 As Infragistics.Win.UltraWinEditors.DropDownEditorButton = New Infragistics.Win.UltraWinEditors.DropDownEditorButton()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraDropDownButton6 As Infragistics.Win.UltraWinEditors.DropDownEditorButton = New Infragistics.Win.UltraWinEditors.DropDownEditorButton()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridLayout4 As Infragistics.Win.UltraWinGrid.UltraGridLayout = New Infragistics.Win.UltraWinGrid.UltraGridLayout()
        cmbTo6.Size = New System.Drawing.Size(105, 20)
        cmbTo6.TabIndex = 46
        Panel13.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Panel13.BackColor = System.Drawing.Color.Transparent
        Panel13.Controls.Add(Me.opt7a)
        Panel13.Controls.Add(Me.opt7o)
        Panel13.Location = New System.Drawing.Point(34, 308)
        Panel13.Name = "Panel13"
        Panel13.Size = New System.Drawing.Size(56, 20)
        Panel13.TabIndex = 50
        opt7a.AutoSize = True
        opt7a.Checked = True
        opt7a.Location = New System.Drawing.Point(8, 4)
        opt7a.Name = "opt7a"
        opt7a.Size = New System.Drawing.Size(14, 13)
        opt7a.TabIndex = 0
        opt7a.TabStop = True
        opt7o.AutoSize = True
        opt7o.Location = New System.Drawing.Point(38, 4)
        opt7o.Name = "opt7o"
        opt7o.Size = New System.Drawing.Size(14, 13)
        opt7o.TabIndex = 1
        Panel9.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Panel9.BackColor = System.Drawing.Color.Transparent
        Panel9.Controls.Add(Me.optRange3)
        Panel9.Controls.Add(Me.cmbField5)
        Panel9.Controls.Add(Me.optDiscrete3)
        Panel9.Controls.Add(Me.txtDiscrete3)
        Panel9.Controls.Add(Me.cmbFrom5)
        Panel9.Controls.Add(Me.cmbTo5)
        Panel9.Location = New System.Drawing.Point(102, 216)
        Panel9.Name = "Panel9"
        Panel9.Size = New System.Drawing.Size(529, 29)
        Panel9.TabIndex = 53
        optRange3.AutoSize = True
        optRange3.Checked = True
        optRange3.Location = New System.Drawing.Point(122, 7)
        optRange3.Name = "optRange3"
        optRange3.Size = New System.Drawing.Size(14, 13)
        optRange3.TabIndex = 36
        optRange3.TabStop = True
        cmbField5.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Appearance9.BackColor = System.Drawing.Color.White
        cmbField5.Appearance = Appearance9
        cmbField5.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        cmbField5.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        cmbField5.Location = New System.Drawing.Point(6, 4)
        cmbField5.Name = "cmbField5"
        cmbField5.Size = New System.Drawing.Size(105, 20)
        cmbField5.TabIndex = 35
        optDiscrete3.AutoSize = True
        optDiscrete3.Location = New System.Drawing.Point(385, 8)
        optDiscrete3.Name = "optDiscrete3"
        optDiscrete3.Size = New System.Drawing.Size(14, 13)
        optDiscrete3.TabIndex = 39
        optDiscrete3.UseVisualStyleBackColor = True
        txtDiscrete3.AcceptsReturn = True
        txtDiscrete3.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        DropDownEditorButton2.Control = Me.Grid1
        txtDiscrete3.ButtonsRight.Add(DropDownEditorButton2)
        txtDiscrete3.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        txtDiscrete3.Enabled = False
        txtDiscrete3.Location = New System.Drawing.Point(406, 4)
        txtDiscrete3.Margin = New System.Windows.Forms.Padding(4)
        txtDiscrete3.Name = "txtDiscrete3"
        txtDiscrete3.ReadOnly = True
        txtDiscrete3.Size = New System.Drawing.Size(115, 21)
        txtDiscrete3.TabIndex = 40
        txtDiscrete3.Text = "Select Items"
        cmbFrom5.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Appearance13.BackColor = System.Drawing.Color.White
        cmbFrom5.Appearance = Appearance13
        cmbFrom5.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        cmbFrom5.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        cmbFrom5.Enabled = False
        cmbFrom5.Location = New System.Drawing.Point(149, 4)
        cmbFrom5.Name = "cmbFrom5"
        cmbFrom5.Size = New System.Drawing.Size(105, 20)
        cmbFrom5.TabIndex = 37
        cmbTo5.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Appearance14.BackColor = System.Drawing.Color.White
        cmbTo5.Appearance = Appearance14
        cmbTo5.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        cmbTo5.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        cmbTo5.Enabled = False
        cmbTo5.Location = New System.Drawing.Point(270, 4)
        cmbTo5.Name = "cmbTo5"
        cmbTo5.Size = New System.Drawing.Size(105, 20)
        cmbTo5.TabIndex = 38
        Panel14.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Panel14.BackColor = System.Drawing.Color.Transparent
        Panel14.Controls.Add(Me.opt8a)
        Panel14.Controls.Add(Me.opt8o)
        Panel14.Location = New System.Drawing.Point(34, 340)
        Panel14.Name = "Panel14"
        Panel14.Size = New System.Drawing.Size(56, 20)
        Panel14.TabIndex = 58
        opt8a.AutoSize = True
        opt8a.Checked = True
        opt8a.Location = New System.Drawing.Point(8, 3)
        opt8a.Name = "opt8a"
        opt8a.Size = New System.Drawing.Size(14, 13)
        opt8a.TabIndex = 0
        opt8a.TabStop = True
        opt8o.AutoSize = True
        opt8o.BackColor = System.Drawing.Color.Transparent
        opt8o.Location = New System.Drawing.Point(37, 3)
        opt8o.Name = "opt8o"
        opt8o.Size = New System.Drawing.Size(14, 13)
        opt8o.TabIndex = 1
        opt8o.UseVisualStyleBackColor = False
        Panel8.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Panel8.BackColor = System.Drawing.Color.Transparent
        Panel8.Controls.Add(Me.optRange2)
        Panel8.Controls.Add(Me.optDiscrete2)
        Panel8.Controls.Add(Me.cmbField4)
        Panel8.Controls.Add(Me.txtDiscrete2)
        Panel8.Controls.Add(Me.cmbFrom4)
        Panel8.Controls.Add(Me.cmbTo4)
        Panel8.Location = New System.Drawing.Point(102, 185)
        Panel8.Name = "Panel8"
        Panel8.Size = New System.Drawing.Size(529, 29)
        Panel8.TabIndex = 53
        optRange2.AutoSize = True
        optRange2.Checked = True
        optRange2.Location = New System.Drawing.Point(122, 7)
        optRange2.Name = "optRange2"
        optRange2.Size = New System.Drawing.Size(14, 13)
        optRange2.TabIndex = 28
        optRange2.TabStop = True
        optDiscrete2.AutoSize = True
        optDiscrete2.Location = New System.Drawing.Point(385, 7)
        optDiscrete2.Name = "optDiscrete2"
        optDiscrete2.Size = New System.Drawing.Size(14, 13)
        optDiscrete2.TabIndex = 31
        optDiscrete2.UseVisualStyleBackColor = True
        cmbField4.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Appearance15.BackColor = System.Drawing.Color.White
        cmbField4.Appearance = Appearance15
        cmbField4.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        cmbField4.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        cmbField4.Location = New System.Drawing.Point(6, 3)
        cmbField4.Name = "cmbField4"
        cmbField4.Size = New System.Drawing.Size(105, 20)
        cmbField4.TabIndex = 27
        txtDiscrete2.AcceptsReturn = True
        txtDiscrete2.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        UltraDropDownButton5.Control = Me.Grid1
        txtDiscrete2.ButtonsRight.Add(UltraDropDownButton5)
        txtDiscrete2.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        txtDiscrete2.Enabled = False
        txtDiscrete2.Location = New System.Drawing.Point(406, 4)
        txtDiscrete2.Margin = New System.Windows.Forms.Padding(4)
        txtDiscrete2.Name = "txtDiscrete2"
        txtDiscrete2.ReadOnly = True
        txtDiscrete2.Size = New System.Drawing.Size(115, 21)
        txtDiscrete2.TabIndex = 32
        txtDiscrete2.Text = "Select Items"
        cmbFrom4.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Appearance16.BackColor = System.Drawing.Color.White
        cmbFrom4.Appearance = Appearance16
        cmbFrom4.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        cmbFrom4.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        cmbFrom4.Enabled = False
        cmbFrom4.Location = New System.Drawing.Point(149, 4)
        cmbFrom4.Name = "cmbFrom4"
        cmbFrom4.Size = New System.Drawing.Size(105, 20)
        cmbFrom4.TabIndex = 29
        cmbTo4.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Appearance17.BackColor = System.Drawing.Color.White
        cmbTo4.Appearance = Appearance17
        cmbTo4.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        cmbTo4.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        cmbTo4.Enabled = False
        cmbTo4.Location = New System.Drawing.Point(270, 4)
        cmbTo4.Name = "cmbTo4"
        cmbTo4.Size = New System.Drawing.Size(105, 20)
        cmbTo4.TabIndex = 30
        Panel7.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Panel7.BackColor = System.Drawing.Color.Transparent
        Panel7.Controls.Add(Me.optRange1)
        Panel7.Controls.Add(Me.optDiscrete1)
        Panel7.Controls.Add(Me.txtDiscrete1)
        Panel7.Controls.Add(Me.cmbField3)
        Panel7.Controls.Add(Me.cmbFrom3)
        Panel7.Controls.Add(Me.cmbTo3)
        Panel7.Location = New System.Drawing.Point(102, 153)
        Panel7.Name = "Panel7"
        Panel7.Size = New System.Drawing.Size(529, 29)
        Panel7.TabIndex = 53
        optRange1.AutoSize = True
        optRange1.Checked = True
        optRange1.Location = New System.Drawing.Point(122, 8)
        optRange1.Name = "optRange1"
        optRange1.Size = New System.Drawing.Size(14, 13)
        optRange1.TabIndex = 20
        optRange1.TabStop = True
        optDiscrete1.AutoSize = True
        optDiscrete1.Location = New System.Drawing.Point(385, 9)
        optDiscrete1.Name = "optDiscrete1"
        optDiscrete1.Size = New System.Drawing.Size(14, 13)
        optDiscrete1.TabIndex = 23
        optDiscrete1.UseVisualStyleBackColor = True
        txtDiscrete1.AcceptsReturn = True
        txtDiscrete1.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        UltraDropDownButton6.Control = Me.Grid1
        txtDiscrete1.ButtonsRight.Add(UltraDropDownButton6)
        txtDiscrete1.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        txtDiscrete1.Enabled = False
        txtDiscrete1.Location = New System.Drawing.Point(406, 5)
        txtDiscrete1.Margin = New System.Windows.Forms.Padding(4)
        txtDiscrete1.Name = "txtDiscrete1"
        txtDiscrete1.ReadOnly = True
        txtDiscrete1.Size = New System.Drawing.Size(115, 21)
        txtDiscrete1.TabIndex = 24
        txtDiscrete1.Text = "Select Items"
        cmbField3.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Appearance18.BackColor = System.Drawing.Color.White
        cmbField3.Appearance = Appearance18
        cmbField3.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        cmbField3.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        cmbField3.Location = New System.Drawing.Point(6, 5)
        cmbField3.Name = "cmbField3"
        cmbField3.Size = New System.Drawing.Size(105, 20)
        cmbField3.TabIndex = 19
        cmbFrom3.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Appearance19.BackColor = System.Drawing.Color.White
        cmbFrom3.Appearance = Appearance19
        cmbFrom3.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        cmbFrom3.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        cmbFrom3.Enabled = False
        cmbFrom3.Location = New System.Drawing.Point(149, 5)
        cmbFrom3.Name = "cmbFrom3"
        cmbFrom3.Size = New System.Drawing.Size(105, 20)
        cmbFrom3.TabIndex = 21
        cmbTo3.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Appearance20.BackColor = System.Drawing.Color.White
        cmbTo3.Appearance = Appearance20
        cmbTo3.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        cmbTo3.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        cmbTo3.Enabled = False
        cmbTo3.Location = New System.Drawing.Point(270, 5)
        cmbTo3.Name = "cmbTo3"
        cmbTo3.Size = New System.Drawing.Size(105, 20)
        cmbTo3.TabIndex = 22
        cmbDate1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        cmbDate1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbDate1.ItemHeight = 13
        cmbDate1.Location = New System.Drawing.Point(251, 54)
        cmbDate1.MaxDropDownItems = 9
        cmbDate1.Name = "cmbDate1"
        cmbDate1.Size = New System.Drawing.Size(125, 21)
        cmbDate1.TabIndex = 8
        cmbDate2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        cmbDate2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbDate2.ItemHeight = 13
        cmbDate2.Location = New System.Drawing.Point(251, 86)
        cmbDate2.MaxDropDownItems = 9
        cmbDate2.Name = "cmbDate2"
        cmbDate2.Size = New System.Drawing.Size(125, 21)
        cmbDate2.TabIndex = 14
        cmbField2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Appearance21.BackColor = System.Drawing.Color.White
        cmbField2.Appearance = Appearance21
        cmbField2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        cmbField2.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        cmbField2.Location = New System.Drawing.Point(108, 83)
        cmbField2.Name = "cmbField2"
        cmbField2.Size = New System.Drawing.Size(130, 20)
        cmbField2.TabIndex = 13
        Panel4.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Panel4.BackColor = System.Drawing.Color.Transparent
        Panel4.Controls.Add(Me.opt4o)
        Panel4.Controls.Add(Me.opt4a)
        Panel4.Location = New System.Drawing.Point(34, 190)
        Panel4.Name = "Panel4"
        Panel4.Size = New System.Drawing.Size(56, 20)
        Panel4.TabIndex = 26
        opt4o.AutoSize = True
        opt4o.Location = New System.Drawing.Point(38, 3)
        opt4o.Name = "opt4o"
        opt4o.Size = New System.Drawing.Size(14, 13)
        opt4o.TabIndex = 1
        opt4a.AutoSize = True
        opt4a.Checked = True
        opt4a.Location = New System.Drawing.Point(8, 3)
        opt4a.Name = "opt4a"
        opt4a.Size = New System.Drawing.Size(14, 13)
        opt4a.TabIndex = 0
        opt4a.TabStop = True
        Panel1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Panel1.BackColor = System.Drawing.Color.Transparent
        Panel1.Controls.Add(Me.opt1o)
        Panel1.Controls.Add(Me.opt1a)
        Panel1.Location = New System.Drawing.Point(34, 51)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(56, 20)
        Panel1.TabIndex = 6
        opt1o.AutoSize = True
        opt1o.Location = New System.Drawing.Point(37, 3)
        opt1o.Name = "opt1o"
        opt1o.Size = New System.Drawing.Size(14, 13)
        opt1o.TabIndex = 1
        opt1a.AutoSize = True
        opt1a.Checked = True
        opt1a.Location = New System.Drawing.Point(8, 3)
        opt1a.Name = "opt1a"
        opt1a.Size = New System.Drawing.Size(14, 13)
        opt1a.TabIndex = 0
        opt1a.TabStop = True
        dateFrom1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        dateFrom1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        dateFrom1.Location = New System.Drawing.Point(387, 54)
        dateFrom1.Name = "dateFrom1"
        dateFrom1.Size = New System.Drawing.Size(109, 20)
        dateFrom1.TabIndex = 9
        dateFrom1.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        chk1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        chk1.AutoSize = True
        chk1.Location = New System.Drawing.Point(14, 54)
        chk1.Name = "chk1"
        chk1.Size = New System.Drawing.Size(15, 14)
        chk1.TabIndex = 5
        Label3.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label3.Location = New System.Drawing.Point(110, 26)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(432, 2)
        Label3.TabIndex = 4
        Label2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Label2.BackColor = System.Drawing.Color.Transparent
        Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Label2.Location = New System.Drawing.Point(12, 14)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(80, 14)
        Label2.TabIndex = 3
        Label2.Text = "Date Filters"
        Label4.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Label4.BackColor = System.Drawing.Color.Transparent
        Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Label4.Location = New System.Drawing.Point(34, 28)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(577, 20)
        Label4.TabIndex = 2
        Label4.Text = "AND   OR              Field:                               Range:                               From:                              To:"
        Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        dateTo1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        dateTo1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        dateTo1.Location = New System.Drawing.Point(508, 54)
        dateTo1.Name = "dateTo1"
        dateTo1.Size = New System.Drawing.Size(109, 20)
        dateTo1.TabIndex = 10
        Label6.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Label6.BackColor = System.Drawing.SystemColors.InactiveBorder
        Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label6.Location = New System.Drawing.Point(78, 117)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(430, 2)
        Label6.TabIndex = 14
        Label5.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Label5.BackColor = System.Drawing.Color.Transparent
        Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label5.ForeColor = System.Drawing.Color.RoyalBlue
        Label5.Location = New System.Drawing.Point(12, 109)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(88, 14)
        Label5.TabIndex = 13
        Label5.Text = "Other Filters"
        chk3.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        chk3.AutoSize = True
        chk3.Location = New System.Drawing.Point(14, 161)
        chk3.Name = "chk3"
        chk3.Size = New System.Drawing.Size(15, 14)
        chk3.TabIndex = 17
        chk4.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        chk4.AutoSize = True
        chk4.Location = New System.Drawing.Point(14, 193)
        chk4.Name = "chk4"
        chk4.Size = New System.Drawing.Size(15, 14)
        chk4.TabIndex = 25
        chk5.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        chk5.AutoSize = True
        chk5.Location = New System.Drawing.Point(14, 224)
        chk5.Name = "chk5"
        chk5.Size = New System.Drawing.Size(15, 14)
        chk5.TabIndex = 33
        chk6.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        chk6.AutoSize = True
        chk6.Location = New System.Drawing.Point(14, 256)
        chk6.Name = "chk6"
        chk6.Size = New System.Drawing.Size(15, 14)
        chk6.TabIndex = 41
        dateFrom2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        dateFrom2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        dateFrom2.Location = New System.Drawing.Point(387, 86)
        dateFrom2.Name = "dateFrom2"
        dateFrom2.Size = New System.Drawing.Size(109, 20)
        dateFrom2.TabIndex = 15
        dateFrom2.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        chk2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        chk2.AutoSize = True
        chk2.Location = New System.Drawing.Point(14, 86)
        chk2.Name = "chk2"
        chk2.Size = New System.Drawing.Size(15, 14)
        chk2.TabIndex = 11
        dateTo2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        dateTo2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        dateTo2.Location = New System.Drawing.Point(508, 86)
        dateTo2.Name = "dateTo2"
        dateTo2.Size = New System.Drawing.Size(109, 20)
        dateTo2.TabIndex = 16
        Panel2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Panel2.BackColor = System.Drawing.Color.Transparent
        Panel2.Controls.Add(Me.opt2o)
        Panel2.Controls.Add(Me.opt2a)
        Panel2.Location = New System.Drawing.Point(34, 83)
        Panel2.Name = "Panel2"
        Panel2.Size = New System.Drawing.Size(58, 20)
        Panel2.TabIndex = 12
        opt2o.AutoSize = True
        opt2o.Location = New System.Drawing.Point(37, 3)
        opt2o.Name = "opt2o"
        opt2o.Size = New System.Drawing.Size(14, 13)
        opt2o.TabIndex = 1
        opt2a.AutoSize = True
        opt2a.Checked = True
        opt2a.Location = New System.Drawing.Point(8, 3)
        opt2a.Name = "opt2a"
        opt2a.Size = New System.Drawing.Size(14, 13)
        opt2a.TabIndex = 0
        opt2a.TabStop = True
        Panel3.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Panel3.BackColor = System.Drawing.Color.Transparent
        Panel3.Controls.Add(Me.opt3a)
        Panel3.Controls.Add(Me.opt3o)
        Panel3.Location = New System.Drawing.Point(34, 158)
        Panel3.Name = "Panel3"
        Panel3.Size = New System.Drawing.Size(56, 20)
        Panel3.TabIndex = 18
        opt3a.AutoSize = True
        opt3a.Checked = True
        opt3a.Location = New System.Drawing.Point(8, 4)
        opt3a.Name = "opt3a"
        opt3a.Size = New System.Drawing.Size(14, 13)
        opt3a.TabIndex = 0
        opt3a.TabStop = True
        opt3o.AutoSize = True
        opt3o.Location = New System.Drawing.Point(37, 4)
        opt3o.Name = "opt3o"
        opt3o.Size = New System.Drawing.Size(14, 13)
        opt3o.TabIndex = 1
        Panel5.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Panel5.BackColor = System.Drawing.Color.Transparent
        Panel5.Controls.Add(Me.opt5a)
        Panel5.Controls.Add(Me.opt5o)
        Panel5.Location = New System.Drawing.Point(34, 221)
        Panel5.Name = "Panel5"
        Panel5.Size = New System.Drawing.Size(56, 20)
        Panel5.TabIndex = 34
        opt5a.AutoSize = True
        opt5a.Checked = True
        opt5a.Location = New System.Drawing.Point(8, 4)
        opt5a.Name = "opt5a"
        opt5a.Size = New System.Drawing.Size(14, 13)
        opt5a.TabIndex = 0
        opt5a.TabStop = True
        opt5o.AutoSize = True
        opt5o.Location = New System.Drawing.Point(38, 4)
        opt5o.Name = "opt5o"
        opt5o.Size = New System.Drawing.Size(14, 13)
        opt5o.TabIndex = 1
        Panel6.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Panel6.BackColor = System.Drawing.Color.Transparent
        Panel6.Controls.Add(Me.opt6a)
        Panel6.Controls.Add(Me.opt6o)
        Panel6.Location = New System.Drawing.Point(34, 253)
        Panel6.Name = "Panel6"
        Panel6.Size = New System.Drawing.Size(56, 20)
        Panel6.TabIndex = 42
        opt6a.AutoSize = True
        opt6a.Checked = True
        opt6a.Location = New System.Drawing.Point(8, 3)
        opt6a.Name = "opt6a"
        opt6a.Size = New System.Drawing.Size(14, 13)
        opt6a.TabIndex = 0
        opt6a.TabStop = True
        opt6o.AutoSize = True
        opt6o.BackColor = System.Drawing.Color.Transparent
        opt6o.Location = New System.Drawing.Point(37, 3)
        opt6o.Name = "opt6o"
        opt6o.Size = New System.Drawing.Size(14, 13)
        opt6o.TabIndex = 1
        opt6o.UseVisualStyleBackColor = False
        Label7.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Label7.BackColor = System.Drawing.Color.Transparent
        Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Label7.Location = New System.Drawing.Point(34, 129)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(410, 20)
        Label7.TabIndex = 14
        Label7.Text = " AND   OR             Field:                              From:                             To:"
        Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        cmbField1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Appearance22.BackColor = System.Drawing.Color.White
        cmbField1.Appearance = Appearance22
        cmbField1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        cmbField1.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        cmbField1.Location = New System.Drawing.Point(108, 54)
        cmbField1.Name = "cmbField1"
        cmbField1.Size = New System.Drawing.Size(130, 20)
        cmbField1.TabIndex = 7
        UltraTabPageControl2.Controls.Add(Me.GroupBox2)
        UltraTabPageControl2.Controls.Add(Me.cmbPrinterName)
        UltraTabPageControl2.Controls.Add(Me.Frame4)
        UltraTabPageControl2.Controls.Add(Me.UltraTabSharedControlsPage1_Fill_Panel)
        UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        UltraTabPageControl2.Name = "UltraTabPageControl2"
        UltraTabPageControl2.Size = New System.Drawing.Size(634, 506)
        GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GroupBox2.BackColor = System.Drawing.Color.Transparent
        GroupBox2.Controls.Add(Me.txtPrinter)
        GroupBox2.Controls.Add(Me.Label22)
        GroupBox2.Controls.Add(Me.btnPrinter)
        GroupBox2.Controls.Add(Me.chkInactive)
        GroupBox2.Controls.Add(Me.cmbStartby)
        GroupBox2.Controls.Add(Me.Label20)
        GroupBox2.Controls.Add(Me.cmbEndby)
        GroupBox2.Controls.Add(Me.Label14)
        GroupBox2.Controls.Add(Me.cmbFreq)
        GroupBox2.Controls.Add(Me.cmbProcessOn)
        GroupBox2.Controls.Add(Me.chkPreview)
        GroupBox2.Controls.Add(Me.chkprint)
        GroupBox2.Controls.Add(Me.Label17)
        GroupBox2.Controls.Add(Me.Label18)
        GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GroupBox2.ForeColor = System.Drawing.Color.RoyalBlue
        GroupBox2.Location = New System.Drawing.Point(4, 3)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New System.Drawing.Size(624, 178)
        GroupBox2.TabIndex = 156
        GroupBox2.TabStop = False
        GroupBox2.Text = "Process"
        txtPrinter.AcceptsReturn = True
        txtPrinter.BackColor = System.Drawing.Color.PowderBlue
        txtPrinter.Cursor = System.Windows.Forms.Cursors.IBeam
        txtPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtPrinter.ForeColor = System.Drawing.SystemColors.WindowText
        txtPrinter.Location = New System.Drawing.Point(271, 142)
        txtPrinter.MaxLength = 3
        txtPrinter.Name = "txtPrinter"
        txtPrinter.ReadOnly = True
        txtPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtPrinter.Size = New System.Drawing.Size(294, 20)
        txtPrinter.TabIndex = 166
        Label22.AutoSize = True
        Label22.BackColor = System.Drawing.Color.Transparent
        Label22.Cursor = System.Windows.Forms.Cursors.Default
        Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Label22.Location = New System.Drawing.Point(55, 145)
        Label22.Name = "Label22"
        Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label22.Size = New System.Drawing.Size(160, 13)
        Label22.TabIndex = 168
        Label22.Text = "Use this printer to print the report"
        btnPrinter.BackColor = System.Drawing.Color.White
        btnPrinter.BackgroundImage = My.Resources.Resources.Browse
        btnPrinter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        btnPrinter.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnPrinter.Location = New System.Drawing.Point(570, 140)
        btnPrinter.Name = "btnPrinter"
        btnPrinter.Size = New System.Drawing.Size(26, 24)
        btnPrinter.TabIndex = 167
        btnPrinter.TextAlign = System.Drawing.ContentAlignment.TopCenter
        btnPrinter.UseVisualStyleBackColor = False
        chkInactive.AutoSize = True
        chkInactive.BackColor = System.Drawing.Color.Transparent
        chkInactive.Cursor = System.Windows.Forms.Cursors.Default
        chkInactive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chkInactive.ForeColor = System.Drawing.SystemColors.ControlText
        chkInactive.Location = New System.Drawing.Point(312, 83)
        chkInactive.Name = "chkInactive"
        chkInactive.RightToLeft = System.Windows.Forms.RightToLeft.No
        chkInactive.Size = New System.Drawing.Size(64, 17)
        chkInactive.TabIndex = 164
        chkInactive.Text = "Inactive"
        chkInactive.UseVisualStyleBackColor = False
        cmbStartby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmbStartby.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        cmbStartby.Location = New System.Drawing.Point(145, 52)
        cmbStartby.Name = "cmbStartby"
        cmbStartby.Size = New System.Drawing.Size(136, 20)
        cmbStartby.TabIndex = 162
        cmbStartby.Value = New Date(2006, 1, 1, 0, 0, 0, 0)
        Label20.AutoSize = True
        Label20.BackColor = System.Drawing.Color.Transparent
        Label20.Cursor = System.Windows.Forms.Cursors.Default
        Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Label20.Location = New System.Drawing.Point(55, 53)
        Label20.Name = "Label20"
        Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label20.Size = New System.Drawing.Size(61, 13)
        Label20.TabIndex = 163
        Label20.Text = "Start Date :"
        cmbEndby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmbEndby.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        cmbEndby.Location = New System.Drawing.Point(391, 52)
        cmbEndby.Name = "cmbEndby"
        cmbEndby.Size = New System.Drawing.Size(136, 20)
        cmbEndby.TabIndex = 160
        cmbEndby.Value = New Date(2020, 1, 1, 0, 0, 0, 0)
        Label14.AutoSize = True
        Label14.BackColor = System.Drawing.Color.Transparent
        Label14.Cursor = System.Windows.Forms.Cursors.Default
        Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Label14.Location = New System.Drawing.Point(309, 53)
        Label14.Name = "Label14"
        Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label14.Size = New System.Drawing.Size(58, 13)
        Label14.TabIndex = 161
        Label14.Text = "End Date :"
        cmbFreq.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        cmbFreq.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2003
        cmbFreq.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        cmbFreq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmbFreq.Layouts.Add(UltraGridLayout4)
        cmbFreq.Location = New System.Drawing.Point(391, 23)
        cmbFreq.MaxDropDownItems = 15
        cmbFreq.Name = "cmbFreq"
        cmbFreq.Size = New System.Drawing.Size(136, 20)
        cmbFreq.TabIndex = 1
        cmbProcessOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmbProcessOn.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        cmbProcessOn.Location = New System.Drawing.Point(145, 23)
        cmbProcessOn.Name = "cmbProcessOn"
        cmbProcessOn.Size = New System.Drawing.Size(136, 20)
        cmbProcessOn.TabIndex = 0
        chkPreview.AutoSize = True
        chkPreview.BackColor = System.Drawing.Color.Transparent
        chkPreview.Checked = True
        chkPreview.CheckState = System.Windows.Forms.CheckState.Checked
        chkPreview.Cursor = System.Windows.Forms.Cursors.Default
        chkPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chkPreview.ForeColor = System.Drawing.SystemColors.ControlText
        chkPreview.Location = New System.Drawing.Point(58, 83)
        chkPreview.Name = "chkPreview"
        chkPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        chkPreview.Size = New System.Drawing.Size(114, 17)
        chkPreview.TabIndex = 2
        chkPreview.Text = "Preview on screen"
        chkPreview.UseVisualStyleBackColor = False
        chkprint.AutoSize = True
        chkprint.BackColor = System.Drawing.Color.Transparent
        chkprint.Cursor = System.Windows.Forms.Cursors.Default
        chkprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chkprint.ForeColor = System.Drawing.SystemColors.ControlText
        chkprint.Location = New System.Drawing.Point(58, 113)
        chkprint.Name = "chkprint"
        chkprint.RightToLeft = System.Windows.Forms.RightToLeft.No
        chkprint.Size = New System.Drawing.Size(77, 17)
        chkprint.TabIndex = 3
        chkprint.Text = "Print report"
        chkprint.UseVisualStyleBackColor = False
        Label17.BackColor = System.Drawing.Color.Transparent
        Label17.Cursor = System.Windows.Forms.Cursors.Default
        Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Label17.Location = New System.Drawing.Point(55, 25)
        Label17.Name = "Label17"
        Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label17.Size = New System.Drawing.Size(67, 17)
        Label17.TabIndex = 159
    End Sub

End Class
