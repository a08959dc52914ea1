Partial Class FRMCTZOOM
    Inherits FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Public WithEvents xx_periodicita As NTSGridColumn
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnLeft = New NTSPanel
        Me.grZoom = New NTSGrid
        Me.grvZoom = New NTSGridView
        Me.xx_periodicita = New NTSGridColumn
        Me.ctt_progr = New NTSGridColumn
        Me.ctt_descr = New NTSGridColumn
        Me.ctt_annoimp = New NTSGridColumn
        Me.pnTop = New NTSPanel
        Me.edDescr = New NTSTextBoxStr
        Me.edAnno = New NTSTextBoxNum
        Me.lbDescr = New NTSLabel
        Me.lbAnno = New NTSLabel
        Me.pnZoom = New NTSPanel
        Me.pnRight = New NTSPanel
        Me.cmdAnnulla = New NTSButton
        Me.cmdConferma = New NTSButton
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLeft.SuspendLayout()
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.edDescr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnZoom.SuspendLayout()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnLeft
        '
        Me.pnLeft.AllowDrop = True
        Me.pnLeft.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLeft.Appearance.Options.UseBackColor = True
        Me.pnLeft.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLeft.Controls.Add(Me.grZoom)
        Me.pnLeft.Controls.Add(Me.pnTop)
        Me.pnLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnLeft.FreeLayout = False
        Me.pnLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnLeft.Manager = Nothing
        Me.pnLeft.Name = "pnLeft"
        Me.pnLeft.NTSAutoScroll = False
        Me.pnLeft.Size = New System.Drawing.Size(391, 449)
        Me.pnLeft.TabIndex = 0
        '
        'grZoom
        '
        Me.grZoom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grZoom.Location = New System.Drawing.Point(0, 32)
        Me.grZoom.MainView = Me.grvZoom
        Me.grZoom.Name = "grZoom"
        Me.grZoom.Size = New System.Drawing.Size(391, 417)
        Me.grZoom.TabIndex = 0
        Me.grZoom.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvZoom})
        '
        'grvZoom
        '
        Me.grvZoom.ActiveFilterEnabled = False
        Me.grvZoom.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ctt_progr, Me.ctt_descr, Me.ctt_annoimp, Me.xx_periodicita})
        Me.grvZoom.Enabled = True
        Me.grvZoom.GridControl = Me.grZoom
        Me.grvZoom.MinRowHeight = 14
        Me.grvZoom.Name = "grvZoom"
        Me.grvZoom.NTSPictureChecked = ""
        Me.grvZoom.NTSPictureUnchecked = ""
        Me.grvZoom.OptionsCustomization.AllowRowSizing = True
        Me.grvZoom.OptionsFilter.AllowFilterEditor = False
        Me.grvZoom.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvZoom.OptionsNavigation.UseTabKey = False
        Me.grvZoom.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvZoom.OptionsView.ColumnAutoWidth = False
        Me.grvZoom.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvZoom.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvZoom.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvZoom.OptionsView.ShowGroupPanel = False
        Me.grvZoom.RowHeight = 14
        '
        'xx_periodicita
        '
        Me.xx_periodicita.AppearanceCell.Options.UseBackColor = True
        Me.xx_periodicita.AppearanceCell.Options.UseTextOptions = True
        Me.xx_periodicita.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_periodicita.Caption = "Periodo elaborato"
        Me.xx_periodicita.Enabled = True
        Me.xx_periodicita.FieldName = "xx_periodicita"
        Me.xx_periodicita.Name = "xx_periodicita"
        Me.xx_periodicita.Visible = True
        Me.xx_periodicita.VisibleIndex = 3
        '
        'ctt_progr
        '
        Me.ctt_progr.AppearanceCell.Options.UseBackColor = True
        Me.ctt_progr.AppearanceCell.Options.UseTextOptions = True
        Me.ctt_progr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ctt_progr.Caption = "Codice"
        Me.ctt_progr.Enabled = True
        Me.ctt_progr.FieldName = "ctt_progr"
        Me.ctt_progr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ctt_progr.Name = "ctt_progr"
        Me.ctt_progr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ctt_progr.OptionsFilter.AllowFilter = False
        Me.ctt_progr.Visible = True
        Me.ctt_progr.VisibleIndex = 0
        Me.ctt_progr.Width = 90
        '
        'ctt_descr
        '
        Me.ctt_descr.AppearanceCell.Options.UseBackColor = True
        Me.ctt_descr.AppearanceCell.Options.UseTextOptions = True
        Me.ctt_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ctt_descr.Caption = "Descrizione"
        Me.ctt_descr.Enabled = True
        Me.ctt_descr.FieldName = "ctt_descr"
        Me.ctt_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ctt_descr.Name = "ctt_descr"
        Me.ctt_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ctt_descr.OptionsFilter.AllowFilter = False
        Me.ctt_descr.Visible = True
        Me.ctt_descr.VisibleIndex = 1
        Me.ctt_descr.Width = 194
        '
        'ctt_annoimp
        '
        Me.ctt_annoimp.AppearanceCell.Options.UseBackColor = True
        Me.ctt_annoimp.AppearanceCell.Options.UseTextOptions = True
        Me.ctt_annoimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ctt_annoimp.Caption = "Anno"
        Me.ctt_annoimp.Enabled = True
        Me.ctt_annoimp.FieldName = "ctt_annoimp"
        Me.ctt_annoimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ctt_annoimp.Name = "ctt_annoimp"
        Me.ctt_annoimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ctt_annoimp.OptionsFilter.AllowFilter = False
        Me.ctt_annoimp.Visible = True
        Me.ctt_annoimp.VisibleIndex = 2
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.edDescr)
        Me.pnTop.Controls.Add(Me.edAnno)
        Me.pnTop.Controls.Add(Me.lbDescr)
        Me.pnTop.Controls.Add(Me.lbAnno)
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.FreeLayout = False
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Manager = Nothing
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSAutoScroll = False
        Me.pnTop.Size = New System.Drawing.Size(391, 32)
        Me.pnTop.TabIndex = 1
        '
        'edDescr
        '
        Me.edDescr.Location = New System.Drawing.Point(76, 4)
        Me.edDescr.Name = "edDescr"
        Me.edDescr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescr.Properties.AutoHeight = False
        Me.edDescr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDescr.Properties.MaxLength = 65536
        Me.edDescr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescr.Size = New System.Drawing.Size(184, 20)
        Me.edDescr.TabIndex = 4
        '
        'edAnno
        '
        Me.edAnno.Location = New System.Drawing.Point(304, 4)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.AutoHeight = False
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnno.Properties.MaxLength = 65536
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(80, 20)
        Me.edAnno.TabIndex = 3
        '
        'lbDescr
        '
        Me.lbDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr.Location = New System.Drawing.Point(4, 4)
        Me.lbDescr.Name = "lbDescr"
        Me.lbDescr.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.lbDescr.Size = New System.Drawing.Size(68, 20)
        Me.lbDescr.TabIndex = 1
        Me.lbDescr.Text = "Descrizione"
        Me.lbDescr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDescr.Tooltip = ""
        Me.lbDescr.UseMnemonic = False
        '
        'lbAnno
        '
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(264, 4)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.lbAnno.Size = New System.Drawing.Size(36, 20)
        Me.lbAnno.TabIndex = 0
        Me.lbAnno.Text = "Anno"
        Me.lbAnno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        '
        'pnZoom
        '
        Me.pnZoom.AllowDrop = True
        Me.pnZoom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnZoom.Appearance.Options.UseBackColor = True
        Me.pnZoom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnZoom.Controls.Add(Me.pnLeft)
        Me.pnZoom.Controls.Add(Me.pnRight)
        Me.pnZoom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnZoom.FreeLayout = False
        Me.pnZoom.Location = New System.Drawing.Point(0, 0)
        Me.pnZoom.Manager = Nothing
        Me.pnZoom.Name = "pnZoom"
        Me.pnZoom.NTSAutoScroll = False
        Me.pnZoom.Size = New System.Drawing.Size(483, 449)
        Me.pnZoom.TabIndex = 0
        '
        'pnRight
        '
        Me.pnRight.AllowDrop = True
        Me.pnRight.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnRight.Appearance.Options.UseBackColor = True
        Me.pnRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRight.Controls.Add(Me.cmdAnnulla)
        Me.pnRight.Controls.Add(Me.cmdConferma)
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.FreeLayout = False
        Me.pnRight.Location = New System.Drawing.Point(392, 0)
        Me.pnRight.Manager = Nothing
        Me.pnRight.Name = "pnRight"
        Me.pnRight.NTSAutoScroll = False
        Me.pnRight.Size = New System.Drawing.Size(92, 449)
        Me.pnRight.TabIndex = 1
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(4, 36)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(84, 26)
        Me.cmdAnnulla.TabIndex = 1
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdConferma
        '
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(4, 4)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(84, 26)
        Me.cmdConferma.TabIndex = 0
        Me.cmdConferma.Text = "Conferma"
        '
        'FRMCTZOOM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(483, 449)
        Me.Controls.Add(Me.pnZoom)
        Me.Name = "FRMCTZOOM"
        Me.Text = "ZOOM COMUNICAZIONI TRIMESTRALI IVA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLeft.ResumeLayout(False)
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        CType(Me.edDescr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnZoom.ResumeLayout(False)
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRight.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents pnLeft As NTSPanel
    Public WithEvents grZoom As NTSGrid
    Public WithEvents grvZoom As NTSGridView
    Public WithEvents ctt_progr As NTSGridColumn
    Public WithEvents ctt_descr As NTSGridColumn
    Public WithEvents ctt_annoimp As NTSGridColumn
    Public WithEvents pnZoom As NTSPanel
    Public WithEvents pnRight As NTSPanel
    Public WithEvents cmdAnnulla As NTSButton
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents pnTop As NTSPanel
    Public WithEvents edAnno As NTSTextBoxNum
    Public WithEvents lbDescr As NTSLabel
    Public WithEvents lbAnno As NTSLabel
    Public WithEvents edDescr As NTSTextBoxStr
End Class
