<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMCTFILE
    Inherits FRM__CHIL

    ' The controls are built once, by Init: without this constructor the compiler would add one
    ' that builds them too.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
    End Sub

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCTFILE))
        Me.pnFile = New SytaVan.NTSPanel()
        Me.fmInvio = New SytaVan.NTSGroupBox()
        Me.ckInviaPdf = New SytaVan.NTSCheckBox()
        Me.edIndir2 = New SytaVan.NTSTextBoxStr()
        Me.edIndir = New SytaVan.NTSTextBoxStr()
        Me.ckInvia = New SytaVan.NTSCheckBox()
        Me.lbIndir = New SytaVan.NTSLabel()
        Me.lbIndir2 = New SytaVan.NTSLabel()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.lbConfermaGenFile = New SytaVan.NTSLabel()
        Me.ckComprimi = New SytaVan.NTSCheckBox()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFile.SuspendLayout()
        CType(Me.fmInvio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmInvio.SuspendLayout()
        CType(Me.ckInviaPdf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edIndir2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edIndir.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckInvia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckComprimi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnFile
        '
        Me.pnFile.AllowDrop = True
        Me.pnFile.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFile.Appearance.Options.UseBackColor = True
        Me.pnFile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFile.Controls.Add(Me.ckComprimi)
        Me.pnFile.Controls.Add(Me.fmInvio)
        Me.pnFile.Controls.Add(Me.cmdAnnulla)
        Me.pnFile.Controls.Add(Me.cmdConferma)
        Me.pnFile.Controls.Add(Me.lbConfermaGenFile)
        Me.pnFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFile.FreeLayout = False
        Me.pnFile.Location = New System.Drawing.Point(0, 0)
        Me.pnFile.Manager = Nothing
        Me.pnFile.Name = "pnFile"
        Me.pnFile.NTSAutoScroll = False
        Me.pnFile.Size = New System.Drawing.Size(538, 153)
        Me.pnFile.TabIndex = 0
        '
        'fmInvio
        '
        Me.fmInvio.AllowDrop = True
        Me.fmInvio.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmInvio.Appearance.Options.UseBackColor = True
        Me.fmInvio.Controls.Add(Me.ckInviaPdf)
        Me.fmInvio.Controls.Add(Me.edIndir2)
        Me.fmInvio.Controls.Add(Me.edIndir)
        Me.fmInvio.Controls.Add(Me.ckInvia)
        Me.fmInvio.Controls.Add(Me.lbIndir)
        Me.fmInvio.Controls.Add(Me.lbIndir2)
        Me.fmInvio.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmInvio.Location = New System.Drawing.Point(4, 52)
        Me.fmInvio.Name = "fmInvio"
        Me.fmInvio.Size = New System.Drawing.Size(528, 96)
        Me.fmInvio.TabIndex = 5
        Me.fmInvio.Tile = False
        Me.fmInvio.TileIndex = -1
        '
        'ckInviaPdf
        '
        Me.ckInviaPdf.Location = New System.Drawing.Point(4, 24)
        Me.ckInviaPdf.Name = "ckInviaPdf"
        Me.ckInviaPdf.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.NoBorder
        Me.ckInviaPdf.NTSPictureChecked = ""
        Me.ckInviaPdf.NTSPictureUnchecked = ""
        Me.ckInviaPdf.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckInviaPdf.Properties.Appearance.Options.UseBackColor = True
        Me.ckInviaPdf.Properties.AutoHeight = False
        Me.ckInviaPdf.Properties.Caption = "Allega anche file PDF"
        Me.ckInviaPdf.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.ckInviaPdf.Properties.PictureChecked = CType(resources.GetObject("ckInviaPdf.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckInviaPdf.Properties.PictureUnchecked = CType(resources.GetObject("ckInviaPdf.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckInviaPdf.Size = New System.Drawing.Size(168, 20)
        Me.ckInviaPdf.TabIndex = 5
        '
        'edIndir2
        '
        Me.edIndir2.Location = New System.Drawing.Point(176, 72)
        Me.edIndir2.Name = "edIndir2"
        Me.edIndir2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edIndir2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edIndir2.Properties.AutoHeight = False
        Me.edIndir2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edIndir2.Properties.MaxLength = 65536
        Me.edIndir2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edIndir2.Size = New System.Drawing.Size(348, 20)
        Me.edIndir2.TabIndex = 4
        '
        'edIndir
        '
        Me.edIndir.Location = New System.Drawing.Point(176, 48)
        Me.edIndir.Name = "edIndir"
        Me.edIndir.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edIndir.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edIndir.Properties.AutoHeight = False
        Me.edIndir.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edIndir.Properties.MaxLength = 65536
        Me.edIndir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edIndir.Size = New System.Drawing.Size(348, 20)
        Me.edIndir.TabIndex = 3
        '
        'ckInvia
        '
        Me.ckInvia.Location = New System.Drawing.Point(4, 0)
        Me.ckInvia.Name = "ckInvia"
        Me.ckInvia.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.NoBorder
        Me.ckInvia.NTSPictureChecked = ""
        Me.ckInvia.NTSPictureUnchecked = ""
        Me.ckInvia.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckInvia.Properties.Appearance.Options.UseBackColor = True
        Me.ckInvia.Properties.AutoHeight = False
        Me.ckInvia.Properties.Caption = "Invia file xml"
        Me.ckInvia.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.ckInvia.Properties.PictureChecked = CType(resources.GetObject("ckInvia.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckInvia.Properties.PictureUnchecked = CType(resources.GetObject("ckInvia.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckInvia.Size = New System.Drawing.Size(168, 20)
        Me.ckInvia.TabIndex = 0
        '
        'lbIndir
        '
        Me.lbIndir.BackColor = System.Drawing.Color.Transparent
        Me.lbIndir.Location = New System.Drawing.Point(4, 48)
        Me.lbIndir.Name = "lbIndir"
        Me.lbIndir.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Bordato
        Me.lbIndir.Size = New System.Drawing.Size(168, 20)
        Me.lbIndir.TabIndex = 1
        Me.lbIndir.Text = "Indirizzo e-mail principale"
        Me.lbIndir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbIndir.Tooltip = ""
        Me.lbIndir.UseMnemonic = False
        '
        'lbIndir2
        '
        Me.lbIndir2.BackColor = System.Drawing.Color.Transparent
        Me.lbIndir2.Location = New System.Drawing.Point(4, 72)
        Me.lbIndir2.Name = "lbIndir2"
        Me.lbIndir2.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Bordato
        Me.lbIndir2.Size = New System.Drawing.Size(168, 20)
        Me.lbIndir2.TabIndex = 2
        Me.lbIndir2.Text = "Secondo indirizzo (facoltativo)"
        Me.lbIndir2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbIndir2.Tooltip = ""
        Me.lbIndir2.UseMnemonic = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(456, 4)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(76, 26)
        Me.cmdAnnulla.TabIndex = 4
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdConferma
        '
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(376, 4)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(76, 26)
        Me.cmdConferma.TabIndex = 3
        Me.cmdConferma.Text = "Conferma"
        '
        'lbConfermaGenFile
        '
        Me.lbConfermaGenFile.BackColor = System.Drawing.Color.Transparent
        Me.lbConfermaGenFile.Location = New System.Drawing.Point(4, 4)
        Me.lbConfermaGenFile.Name = "lbConfermaGenFile"
        Me.lbConfermaGenFile.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.lbConfermaGenFile.Size = New System.Drawing.Size(200, 20)
        Me.lbConfermaGenFile.TabIndex = 0
        Me.lbConfermaGenFile.Text = "Confermi la generazione dle file xml?"
        Me.lbConfermaGenFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbConfermaGenFile.Tooltip = ""
        Me.lbConfermaGenFile.UseMnemonic = False
        '
        'ckComprimi
        '
        Me.ckComprimi.Location = New System.Drawing.Point(4, 28)
        Me.ckComprimi.Name = "ckComprimi"
        Me.ckComprimi.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.NoBorder
        Me.ckComprimi.NTSPictureChecked = ""
        Me.ckComprimi.NTSPictureUnchecked = ""
        Me.ckComprimi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckComprimi.Properties.Appearance.Options.UseBackColor = True
        Me.ckComprimi.Properties.AutoHeight = False
        Me.ckComprimi.Properties.Caption = "Comprimi il file xml generato"
        Me.ckComprimi.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.ckComprimi.Properties.PictureChecked = CType(resources.GetObject("NtsCheckBox1.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckComprimi.Properties.PictureUnchecked = CType(resources.GetObject("NtsCheckBox1.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckComprimi.Size = New System.Drawing.Size(200, 20)
        Me.ckComprimi.TabIndex = 6
        '
        'FRMCTFILE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(538, 153)
        Me.Controls.Add(Me.pnFile)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FRMCTFILE"
        Me.Text = "CONFERMA GENERAZIONE FILE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFile.ResumeLayout(False)
        CType(Me.fmInvio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmInvio.ResumeLayout(False)
        CType(Me.ckInviaPdf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edIndir2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edIndir.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckInvia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckComprimi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents pnFile As SytaVan.NTSPanel
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents lbIndir2 As NTSLabel
    Public WithEvents lbIndir As NTSLabel
    Public WithEvents lbConfermaGenFile As NTSLabel
    Public WithEvents fmInvio As NTSGroupBox
    Public WithEvents ckInvia As NTSCheckBox
    Public WithEvents edIndir2 As NTSTextBoxStr
    Public WithEvents edIndir As NTSTextBoxStr
    Public WithEvents ckInviaPdf As NTSCheckBox
    Public WithEvents ckComprimi As NTSCheckBox
End Class
