Partial Class FRMCTAPRI
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents fmFill As NTSGroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnApri = New SytaVan.NTSPanel
        Me.pnPulsanti = New SytaVan.NTSPanel
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.pnFill = New SytaVan.NTSPanel
        Me.lbProgr = New SytaVan.NTSLabel
        Me.edAnno = New SytaVan.NTSTextBoxNum
        Me.edProgr = New SytaVan.NTSTextBoxNum
        Me.lbAnno = New SytaVan.NTSLabel
        Me.fmFill = New SytaVan.NTSGroupBox
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnApri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnApri.SuspendLayout()
        CType(Me.pnPulsanti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPulsanti.SuspendLayout()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFill.SuspendLayout()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edProgr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFill.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnApri
        '
        Me.pnApri.AllowDrop = True
        Me.pnApri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnApri.Appearance.Options.UseBackColor = True
        Me.pnApri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnApri.Controls.Add(Me.pnPulsanti)
        Me.pnApri.Controls.Add(Me.pnFill)
        Me.pnApri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnApri.FreeLayout = False
        Me.pnApri.Location = New System.Drawing.Point(0, 0)
        Me.pnApri.Manager = Nothing
        Me.pnApri.Name = "pnApri"
        Me.pnApri.NTSAutoScroll = False
        Me.pnApri.Size = New System.Drawing.Size(316, 60)
        Me.pnApri.TabIndex = 0
        '
        'pnPulsanti
        '
        Me.pnPulsanti.AllowDrop = True
        Me.pnPulsanti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPulsanti.Appearance.Options.UseBackColor = True
        Me.pnPulsanti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPulsanti.Controls.Add(Me.cmdConferma)
        Me.pnPulsanti.Controls.Add(Me.cmdAnnulla)
        Me.pnPulsanti.FreeLayout = False
        Me.pnPulsanti.Location = New System.Drawing.Point(236, 0)
        Me.pnPulsanti.Manager = Nothing
        Me.pnPulsanti.Name = "pnPulsanti"
        Me.pnPulsanti.NTSAutoScroll = False
        Me.pnPulsanti.Size = New System.Drawing.Size(80, 59)
        Me.pnPulsanti.TabIndex = 7
        '
        'cmdConferma
        '
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(3, 3)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(75, 23)
        Me.cmdConferma.TabIndex = 2
        Me.cmdConferma.Text = "Conferma"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(3, 32)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(75, 23)
        Me.cmdAnnulla.TabIndex = 3
        Me.cmdAnnulla.Text = "Annulla"
        '
        'pnFill
        '
        Me.pnFill.AllowDrop = True
        Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFill.Appearance.Options.UseBackColor = True
        Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFill.Controls.Add(Me.fmFill)
        Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFill.FreeLayout = False
        Me.pnFill.Location = New System.Drawing.Point(0, 0)
        Me.pnFill.Manager = Nothing
        Me.pnFill.Name = "pnFill"
        Me.pnFill.NTSAutoScroll = False
        Me.pnFill.Size = New System.Drawing.Size(316, 60)
        Me.pnFill.TabIndex = 6
        '
        'lbProgr
        '
        Me.lbProgr.BackColor = System.Drawing.Color.Transparent
        Me.lbProgr.Location = New System.Drawing.Point(4, 4)
        Me.lbProgr.Name = "lbProgr"
        Me.lbProgr.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.MultiTech
        Me.lbProgr.Size = New System.Drawing.Size(92, 20)
        Me.lbProgr.TabIndex = 4
        Me.lbProgr.Text = "Elaborazione n°"
        Me.lbProgr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbProgr.Tooltip = ""
        Me.lbProgr.UseMnemonic = False
        '
        'edAnno
        '
        Me.edAnno.Location = New System.Drawing.Point(100, 28)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.AutoHeight = False
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnno.Properties.MaxLength = 65536
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(132, 20)
        Me.edAnno.TabIndex = 1
        '
        'edProgr
        '
        Me.edProgr.Location = New System.Drawing.Point(100, 4)
        Me.edProgr.Name = "edProgr"
        Me.edProgr.Properties.Appearance.Options.UseTextOptions = True
        Me.edProgr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edProgr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edProgr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edProgr.Properties.AutoHeight = False
        Me.edProgr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edProgr.Properties.MaxLength = 65536
        Me.edProgr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edProgr.Size = New System.Drawing.Size(132, 20)
        Me.edProgr.TabIndex = 0
        '
        'lbAnno
        '
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(4, 28)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.MultiTech
        Me.lbAnno.Size = New System.Drawing.Size(92, 20)
        Me.lbAnno.TabIndex = 5
        Me.lbAnno.Text = "Anno"
        Me.lbAnno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        '
        'fmFill
        '
        Me.fmFill.AllowDrop = True
        Me.fmFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFill.Appearance.Options.UseBackColor = True
        Me.fmFill.Controls.Add(Me.lbProgr)
        Me.fmFill.Controls.Add(Me.lbAnno)
        Me.fmFill.Controls.Add(Me.edAnno)
        Me.fmFill.Controls.Add(Me.edProgr)
        Me.fmFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmFill.Location = New System.Drawing.Point(0, 0)
        Me.fmFill.Name = "fmFill"
        Me.fmFill.ShowCaption = False
        Me.fmFill.Size = New System.Drawing.Size(316, 60)
        Me.fmFill.TabIndex = 6
        Me.fmFill.Text = "NTSGROUPBOX1"
        Me.fmFill.Tile = False
        Me.fmFill.TileIndex = -1
        '
        'FRMCTAPRI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(316, 60)
        Me.Controls.Add(Me.pnApri)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FRMCTAPRI"
        Me.Text = "APRI ELABORAZIONE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnApri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnApri.ResumeLayout(False)
        CType(Me.pnPulsanti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPulsanti.ResumeLayout(False)
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edProgr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmFill.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents pnApri As SytaVan.NTSPanel
    Public WithEvents edProgr As SytaVan.NTSTextBoxNum
    Public WithEvents lbProgr As SytaVan.NTSLabel
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents edAnno As SytaVan.NTSTextBoxNum
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents pnPulsanti As SytaVan.NTSPanel
    Public WithEvents pnFill As SytaVan.NTSPanel
#End Region
End Class
