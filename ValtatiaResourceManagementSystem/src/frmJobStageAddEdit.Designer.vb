<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJobStageAddEdit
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblJobHeader = New System.Windows.Forms.Label()
        Me.txtStageNo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.numProbability = New System.Windows.Forms.NumericUpDown()
        Me.cboRigName = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.numManpower = New System.Windows.Forms.NumericUpDown()
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpFinishDate = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBudgetSale = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtBudgetMargin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtBudgetPercent = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtFCPercent = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtFCMargin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtFCSale = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.numProbability, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRigName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numManpower, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblJobHeader
        '
        Me.lblJobHeader.AutoSize = True
        Me.lblJobHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobHeader.Location = New System.Drawing.Point(12, 19)
        Me.lblJobHeader.Name = "lblJobHeader"
        Me.lblJobHeader.Size = New System.Drawing.Size(148, 16)
        Me.lblJobHeader.TabIndex = 1
        Me.lblJobHeader.Text = ">>Job Stage Details"
        '
        'txtStageNo
        '
        Me.txtStageNo.Location = New System.Drawing.Point(134, 49)
        Me.txtStageNo.Name = "txtStageNo"
        Me.txtStageNo.Size = New System.Drawing.Size(167, 20)
        Me.txtStageNo.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(19, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Stage No"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(19, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Probability"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(363, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Plant No"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(362, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Manpower"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(19, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Start Date"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(362, 104)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Finish Date"
        '
        'numProbability
        '
        Me.numProbability.Location = New System.Drawing.Point(134, 75)
        Me.numProbability.Name = "numProbability"
        Me.numProbability.Size = New System.Drawing.Size(167, 20)
        Me.numProbability.TabIndex = 7
        '
        'cboRigName
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboRigName.DisplayLayout.Appearance = Appearance1
        Me.cboRigName.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboRigName.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cboRigName.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboRigName.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cboRigName.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboRigName.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cboRigName.DisplayLayout.MaxColScrollRegions = 1
        Me.cboRigName.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboRigName.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboRigName.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cboRigName.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboRigName.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cboRigName.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboRigName.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cboRigName.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboRigName.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cboRigName.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cboRigName.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cboRigName.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboRigName.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cboRigName.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cboRigName.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboRigName.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cboRigName.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboRigName.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboRigName.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboRigName.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboRigName.Location = New System.Drawing.Point(472, 46)
        Me.cboRigName.Name = "cboRigName"
        Me.cboRigName.Size = New System.Drawing.Size(167, 22)
        Me.cboRigName.TabIndex = 8
        '
        'numManpower
        '
        Me.numManpower.Location = New System.Drawing.Point(472, 74)
        Me.numManpower.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numManpower.Name = "numManpower"
        Me.numManpower.Size = New System.Drawing.Size(167, 20)
        Me.numManpower.TabIndex = 9
        '
        'dtpStartDate
        '
        Me.dtpStartDate.CustomFormat = "dd-MM-yyyy"
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartDate.Location = New System.Drawing.Point(134, 101)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(167, 20)
        Me.dtpStartDate.TabIndex = 10
        '
        'dtpFinishDate
        '
        Me.dtpFinishDate.CustomFormat = "dd-MM-yyyy"
        Me.dtpFinishDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFinishDate.Location = New System.Drawing.Point(472, 100)
        Me.dtpFinishDate.Name = "dtpFinishDate"
        Me.dtpFinishDate.Size = New System.Drawing.Size(167, 20)
        Me.dtpFinishDate.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(19, 132)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Budget Sale"
        '
        'txtBudgetSale
        '
        Me.txtBudgetSale.DataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.txtBudgetSale.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtBudgetSale.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.txtBudgetSale.InputMask = "$nnn,nnn,nnn,nnn"
        Me.txtBudgetSale.Location = New System.Drawing.Point(134, 129)
        Me.txtBudgetSale.Name = "txtBudgetSale"
        Me.txtBudgetSale.NonAutoSizeHeight = 20
        Me.txtBudgetSale.Nullable = False
        Me.txtBudgetSale.NullText = "0"
        Me.txtBudgetSale.Size = New System.Drawing.Size(167, 20)
        Me.txtBudgetSale.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(19, 158)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Budget Margin"
        '
        'txtBudgetMargin
        '
        Me.txtBudgetMargin.DataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.txtBudgetMargin.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtBudgetMargin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.txtBudgetMargin.InputMask = "$nnn,nnn,nnn,nnn"
        Me.txtBudgetMargin.Location = New System.Drawing.Point(134, 155)
        Me.txtBudgetMargin.Name = "txtBudgetMargin"
        Me.txtBudgetMargin.NonAutoSizeHeight = 20
        Me.txtBudgetMargin.NullText = "0"
        Me.txtBudgetMargin.Size = New System.Drawing.Size(167, 20)
        Me.txtBudgetMargin.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(19, 184)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Budget Percent"
        '
        'txtBudgetPercent
        '
        Me.txtBudgetPercent.DataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.txtBudgetPercent.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtBudgetPercent.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.txtBudgetPercent.InputMask = "$nnn,nnn,nnn,nnn%"
        Me.txtBudgetPercent.Location = New System.Drawing.Point(134, 181)
        Me.txtBudgetPercent.Name = "txtBudgetPercent"
        Me.txtBudgetPercent.NonAutoSizeHeight = 20
        Me.txtBudgetPercent.NullText = "0"
        Me.txtBudgetPercent.Size = New System.Drawing.Size(167, 20)
        Me.txtBudgetPercent.TabIndex = 7
        '
        'txtFCPercent
        '
        Me.txtFCPercent.DataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.txtFCPercent.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtFCPercent.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.txtFCPercent.InputMask = "$nnn,nnn,nnn,nnn%"
        Me.txtFCPercent.Location = New System.Drawing.Point(472, 181)
        Me.txtFCPercent.Name = "txtFCPercent"
        Me.txtFCPercent.NonAutoSizeHeight = 20
        Me.txtFCPercent.NullText = "0"
        Me.txtFCPercent.Size = New System.Drawing.Size(167, 20)
        Me.txtFCPercent.TabIndex = 7
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(362, 184)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "FC Percent"
        '
        'txtFCMargin
        '
        Me.txtFCMargin.DataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.txtFCMargin.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtFCMargin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.txtFCMargin.InputMask = "$nnn,nnn,nnn,nnn"
        Me.txtFCMargin.Location = New System.Drawing.Point(472, 155)
        Me.txtFCMargin.Name = "txtFCMargin"
        Me.txtFCMargin.NonAutoSizeHeight = 20
        Me.txtFCMargin.NullText = "0"
        Me.txtFCMargin.Size = New System.Drawing.Size(167, 20)
        Me.txtFCMargin.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(362, 158)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "FC Margin"
        '
        'txtFCSale
        '
        Me.txtFCSale.DataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.txtFCSale.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtFCSale.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.txtFCSale.InputMask = "$nnn,nnn,nnn,nnn"
        Me.txtFCSale.Location = New System.Drawing.Point(472, 129)
        Me.txtFCSale.Name = "txtFCSale"
        Me.txtFCSale.NonAutoSizeHeight = 20
        Me.txtFCSale.NullText = "0"
        Me.txtFCSale.Size = New System.Drawing.Size(167, 20)
        Me.txtFCSale.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(362, 132)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "FC Sale"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(402, 273)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 11
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(483, 273)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(564, 273)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmJobStageAddEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(654, 308)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtFCPercent)
        Me.Controls.Add(Me.txtBudgetPercent)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtFCMargin)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtFCSale)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtBudgetMargin)
        Me.Controls.Add(Me.dtpFinishDate)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.dtpStartDate)
        Me.Controls.Add(Me.txtBudgetSale)
        Me.Controls.Add(Me.numManpower)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboRigName)
        Me.Controls.Add(Me.numProbability)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtStageNo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblJobHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJobStageAddEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Job Stage Add/Edit"
        CType(Me.numProbability, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRigName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numManpower, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblJobHeader As System.Windows.Forms.Label
    Friend WithEvents txtStageNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents numProbability As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboRigName As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents numManpower As System.Windows.Forms.NumericUpDown
    Friend WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFinishDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtBudgetSale As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtBudgetPercent As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtBudgetMargin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtFCPercent As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtFCMargin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtFCSale As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
