Partial Class FRMCTNUOV
    Inherits FRM__CHIL

    Public WithEvents cbCodCarica As NTSComboBox
    Public WithEvents fmTrasmissione As NTSGroupBox
    Public WithEvents ckImpTrasmissione As NTSCheckBox
    Public WithEvents cbImpPres As NTSComboBox
    Public WithEvents lbImpPres As NTSLabel
    Public WithEvents ckIncludiArt15 As NTSCheckBox
    Public WithEvents fmTop As NTSGroupBox
    Public WithEvents fmDichiarante As NTSGroupBox
    Public WithEvents ckVp3DtComiva As NTSCheckBox
    Public WithEvents ckVp2DtComiva As NTSCheckBox

    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents lbPeriodo As SytaVan.NTSLabel
    Public WithEvents lbPeriodicita As SytaVan.NTSLabel
    Public WithEvents cbPeriodicita As SytaVan.NTSComboBox
    Public WithEvents lbProgr As SytaVan.NTSLabel
    Public WithEvents lbDescr As SytaVan.NTSLabel
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents edProgr As SytaVan.NTSTextBoxNum
    Public WithEvents edDescr As SytaVan.NTSTextBoxStr
    Public WithEvents edAnno As SytaVan.NTSTextBoxNum
    Public WithEvents pnNuov As SytaVan.NTSPanel
    Private components As System.ComponentModel.IContainer
    Public WithEvents ck4Trim As SytaVan.NTSCheckBox
    Public WithEvents ck3Trim As SytaVan.NTSCheckBox
    Public WithEvents ck2Trim As SytaVan.NTSCheckBox
    Public WithEvents ck1Trim As SytaVan.NTSCheckBox
    Public WithEvents ckDicembre As SytaVan.NTSCheckBox
    Public WithEvents ckNovembre As SytaVan.NTSCheckBox
    Public WithEvents ckOttobre As SytaVan.NTSCheckBox
    Public WithEvents ckSettembre As SytaVan.NTSCheckBox
    Public WithEvents ckAgosto As SytaVan.NTSCheckBox
    Public WithEvents ckLuglio As SytaVan.NTSCheckBox
    Public WithEvents ckGiugno As SytaVan.NTSCheckBox
    Public WithEvents ckMaggio As SytaVan.NTSCheckBox
    Public WithEvents ckAprile As SytaVan.NTSCheckBox
    Public WithEvents ckMarzo As SytaVan.NTSCheckBox
    Public WithEvents ckFebbraio As SytaVan.NTSCheckBox
    Public WithEvents ckGennaio As SytaVan.NTSCheckBox
    Public WithEvents pnMesi As SytaVan.NTSPanel
    Public WithEvents pnTrimestri As SytaVan.NTSPanel
    Public WithEvents pnDichiarante As SytaVan.NTSPanel
    Public WithEvents ckFirmaDich As SytaVan.NTSCheckBox
    Public WithEvents edCodFisSoc As SytaVan.NTSTextBoxStr
    Public WithEvents edCodFisDich As SytaVan.NTSTextBoxStr
    Public WithEvents lbCodFisSoc As SytaVan.NTSLabel
    Public WithEvents lbCodCarica As SytaVan.NTSLabel
    Public WithEvents lbCodFisDich As SytaVan.NTSLabel
    Public WithEvents edCodFisInter As SytaVan.NTSTextBoxStr
    Public WithEvents lbCodFisInter As SytaVan.NTSLabel
    Public WithEvents lbDataImpegno As SytaVan.NTSLabel
    Public WithEvents ckFirmaInter As SytaVan.NTSCheckBox
    Public WithEvents edDataImpegno As SytaVan.NTSTextBoxData
    Public WithEvents ckAccorpaMeseTrim As SytaVan.NTSCheckBox
    Public WithEvents ckLiqGruppo As SytaVan.NTSCheckBox

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    'NOTA: Il metodo che segue è richiesto dalla gestione Windows Form
    'puo essere modificato utilizzando la gestione Windows Form.  
    'Non modificarlo nella gestione del codice.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCTNUOV))
        Me.pnNuov = New SytaVan.NTSPanel()
        Me.fmTop = New SytaVan.NTSGroupBox()
        Me.lbProgr = New SytaVan.NTSLabel()
        Me.lbDescr = New SytaVan.NTSLabel()
        Me.lbAnno = New SytaVan.NTSLabel()
        Me.pnTrimestri = New SytaVan.NTSPanel()
        Me.ck1Trim = New SytaVan.NTSCheckBox()
        Me.ck2Trim = New SytaVan.NTSCheckBox()
        Me.ck4Trim = New SytaVan.NTSCheckBox()
        Me.ck3Trim = New SytaVan.NTSCheckBox()
        Me.edProgr = New SytaVan.NTSTextBoxNum()
        Me.ckAccorpaMeseTrim = New SytaVan.NTSCheckBox()
        Me.edDescr = New SytaVan.NTSTextBoxStr()
        Me.edAnno = New SytaVan.NTSTextBoxNum()
        Me.lbPeriodicita = New SytaVan.NTSLabel()
        Me.pnMesi = New SytaVan.NTSPanel()
        Me.ckGennaio = New SytaVan.NTSCheckBox()
        Me.ckMaggio = New SytaVan.NTSCheckBox()
        Me.ckSettembre = New SytaVan.NTSCheckBox()
        Me.ckFebbraio = New SytaVan.NTSCheckBox()
        Me.ckGiugno = New SytaVan.NTSCheckBox()
        Me.ckDicembre = New SytaVan.NTSCheckBox()
        Me.ckOttobre = New SytaVan.NTSCheckBox()
        Me.ckAgosto = New SytaVan.NTSCheckBox()
        Me.ckNovembre = New SytaVan.NTSCheckBox()
        Me.ckAprile = New SytaVan.NTSCheckBox()
        Me.ckMarzo = New SytaVan.NTSCheckBox()
        Me.ckLuglio = New SytaVan.NTSCheckBox()
        Me.lbPeriodo = New SytaVan.NTSLabel()
        Me.cbPeriodicita = New SytaVan.NTSComboBox()
        Me.ckIncludiArt15 = New SytaVan.NTSCheckBox()
        Me.fmTrasmissione = New SytaVan.NTSGroupBox()
        Me.cbImpPres = New SytaVan.NTSComboBox()
        Me.lbImpPres = New SytaVan.NTSLabel()
        Me.ckImpTrasmissione = New SytaVan.NTSCheckBox()
        Me.lbCodFisInter = New SytaVan.NTSLabel()
        Me.edCodFisInter = New SytaVan.NTSTextBoxStr()
        Me.ckFirmaInter = New SytaVan.NTSCheckBox()
        Me.edDataImpegno = New SytaVan.NTSTextBoxData()
        Me.lbDataImpegno = New SytaVan.NTSLabel()
        Me.pnDichiarante = New SytaVan.NTSPanel()
        Me.fmDichiarante = New SytaVan.NTSGroupBox()
        Me.cbCodCarica = New SytaVan.NTSComboBox()
        Me.lbCodFisDich = New SytaVan.NTSLabel()
        Me.ckFirmaDich = New SytaVan.NTSCheckBox()
        Me.lbCodCarica = New SytaVan.NTSLabel()
        Me.edCodFisSoc = New SytaVan.NTSTextBoxStr()
        Me.lbCodFisSoc = New SytaVan.NTSLabel()
        Me.edCodFisDich = New SytaVan.NTSTextBoxStr()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.ckLiqGruppo = New SytaVan.NTSCheckBox()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.ckVp2DtComiva = New SytaVan.NTSCheckBox()
        Me.ckVp3DtComiva = New SytaVan.NTSCheckBox()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnNuov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnNuov.SuspendLayout()
        CType(Me.fmTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTop.SuspendLayout()
        CType(Me.pnTrimestri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTrimestri.SuspendLayout()
        CType(Me.ck1Trim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ck2Trim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ck4Trim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ck3Trim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edProgr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAccorpaMeseTrim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDescr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnMesi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMesi.SuspendLayout()
        CType(Me.ckGennaio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckMaggio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckSettembre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFebbraio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckGiugno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDicembre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOttobre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAgosto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNovembre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAprile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckMarzo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckLuglio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPeriodicita.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckIncludiArt15.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTrasmissione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTrasmissione.SuspendLayout()
        CType(Me.cbImpPres.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckImpTrasmissione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodFisInter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFirmaInter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataImpegno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDichiarante, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDichiarante.SuspendLayout()
        CType(Me.fmDichiarante, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDichiarante.SuspendLayout()
        CType(Me.cbCodCarica.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFirmaDich.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodFisSoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodFisDich.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckLiqGruppo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckVp2DtComiva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckVp3DtComiva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnNuov
        '
        Me.pnNuov.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnNuov.Appearance.Options.UseBackColor = True
        Me.pnNuov.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnNuov.Controls.Add(Me.ckVp3DtComiva)
        Me.pnNuov.Controls.Add(Me.ckVp2DtComiva)
        Me.pnNuov.Controls.Add(Me.fmTop)
        Me.pnNuov.Controls.Add(Me.ckIncludiArt15)
        Me.pnNuov.Controls.Add(Me.fmTrasmissione)
        Me.pnNuov.Controls.Add(Me.pnDichiarante)
        Me.pnNuov.Controls.Add(Me.cmdConferma)
        Me.pnNuov.Controls.Add(Me.ckLiqGruppo)
        Me.pnNuov.Controls.Add(Me.cmdAnnulla)
        Me.pnNuov.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnNuov.Location = New System.Drawing.Point(0, 0)
        Me.pnNuov.Name = "pnNuov"
        Me.pnNuov.Size = New System.Drawing.Size(653, 490)
        '
        'fmTop
        '
        Me.fmTop.AllowDrop = True
        Me.fmTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTop.Appearance.Options.UseBackColor = True
        Me.fmTop.Controls.Add(Me.lbProgr)
        Me.fmTop.Controls.Add(Me.lbDescr)
        Me.fmTop.Controls.Add(Me.lbAnno)
        Me.fmTop.Controls.Add(Me.pnTrimestri)
        Me.fmTop.Controls.Add(Me.edProgr)
        Me.fmTop.Controls.Add(Me.ckAccorpaMeseTrim)
        Me.fmTop.Controls.Add(Me.edDescr)
        Me.fmTop.Controls.Add(Me.edAnno)
        Me.fmTop.Controls.Add(Me.lbPeriodicita)
        Me.fmTop.Controls.Add(Me.pnMesi)
        Me.fmTop.Controls.Add(Me.lbPeriodo)
        Me.fmTop.Controls.Add(Me.cbPeriodicita)
        Me.fmTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTop.Location = New System.Drawing.Point(4, 4)
        Me.fmTop.Name = "fmTop"
        Me.fmTop.ShowCaption = False
        Me.fmTop.Size = New System.Drawing.Size(648, 132)
        Me.fmTop.Text = "NTSGROUPBOX1"
        '
        'lbProgr
        '
        Me.lbProgr.BackColor = System.Drawing.Color.Transparent
        Me.lbProgr.Location = New System.Drawing.Point(4, 4)
        Me.lbProgr.Name = "lbProgr"
        Me.lbProgr.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.MultiColorLowered
        Me.lbProgr.Size = New System.Drawing.Size(92, 20)
        Me.lbProgr.Text = "Elaborazione n°"
        '
        'lbDescr
        '
        Me.lbDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr.Location = New System.Drawing.Point(204, 4)
        Me.lbDescr.Name = "lbDescr"
        Me.lbDescr.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.MultiColorLowered
        Me.lbDescr.Size = New System.Drawing.Size(72, 20)
        Me.lbDescr.Text = "Descrizione"
        '
        'lbAnno
        '
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(4, 28)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.MultiColorLowered
        Me.lbAnno.Size = New System.Drawing.Size(92, 20)
        Me.lbAnno.Text = "Anno"
        '
        'pnTrimestri
        '
        Me.pnTrimestri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTrimestri.Appearance.Options.UseBackColor = True
        Me.pnTrimestri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTrimestri.Controls.Add(Me.ck1Trim)
        Me.pnTrimestri.Controls.Add(Me.ck2Trim)
        Me.pnTrimestri.Controls.Add(Me.ck4Trim)
        Me.pnTrimestri.Controls.Add(Me.ck3Trim)
        Me.pnTrimestri.Location = New System.Drawing.Point(100, 76)
        Me.pnTrimestri.Name = "pnTrimestri"
        Me.pnTrimestri.Size = New System.Drawing.Size(380, 52)
        '
        'ck1Trim
        '
        Me.ck1Trim.Location = New System.Drawing.Point(4, 4)
        Me.ck1Trim.Name = "ck1Trim"
        Me.ck1Trim.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ck1Trim.Properties.Appearance.Options.UseBackColor = True
        Me.ck1Trim.Properties.AutoHeight = False
        Me.ck1Trim.Properties.Caption = "Gennaio-Febbraio-Marzo"
        Me.ck1Trim.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ck1Trim.Properties.PictureChecked = CType(resources.GetObject("ck1Trim.Properties.PictureChecked"), System.Drawing.Image)
        Me.ck1Trim.Properties.PictureUnchecked = CType(resources.GetObject("ck1Trim.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ck1Trim.Size = New System.Drawing.Size(172, 20)
        '
        'ck2Trim
        '
        Me.ck2Trim.Location = New System.Drawing.Point(180, 4)
        Me.ck2Trim.Name = "ck2Trim"
        Me.ck2Trim.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ck2Trim.Properties.Appearance.Options.UseBackColor = True
        Me.ck2Trim.Properties.AutoHeight = False
        Me.ck2Trim.Properties.Caption = "Aprile-Maggio-Giugno"
        Me.ck2Trim.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ck2Trim.Properties.PictureChecked = CType(resources.GetObject("ck2Trim.Properties.PictureChecked"), System.Drawing.Image)
        Me.ck2Trim.Properties.PictureUnchecked = CType(resources.GetObject("ck2Trim.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ck2Trim.Size = New System.Drawing.Size(196, 20)
        '
        'ck4Trim
        '
        Me.ck4Trim.Location = New System.Drawing.Point(180, 28)
        Me.ck4Trim.Name = "ck4Trim"
        Me.ck4Trim.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ck4Trim.Properties.Appearance.Options.UseBackColor = True
        Me.ck4Trim.Properties.AutoHeight = False
        Me.ck4Trim.Properties.Caption = "Ottobre-Novembre-Dicembre"
        Me.ck4Trim.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ck4Trim.Properties.PictureChecked = CType(resources.GetObject("ck4Trim.Properties.PictureChecked"), System.Drawing.Image)
        Me.ck4Trim.Properties.PictureUnchecked = CType(resources.GetObject("ck4Trim.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ck4Trim.Size = New System.Drawing.Size(196, 20)
        '
        'ck3Trim
        '
        Me.ck3Trim.Location = New System.Drawing.Point(4, 28)
        Me.ck3Trim.Name = "ck3Trim"
        Me.ck3Trim.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ck3Trim.Properties.Appearance.Options.UseBackColor = True
        Me.ck3Trim.Properties.AutoHeight = False
        Me.ck3Trim.Properties.Caption = "Luglio-Agosto-Settembre"
        Me.ck3Trim.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ck3Trim.Properties.PictureChecked = CType(resources.GetObject("ck3Trim.Properties.PictureChecked"), System.Drawing.Image)
        Me.ck3Trim.Properties.PictureUnchecked = CType(resources.GetObject("ck3Trim.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ck3Trim.Size = New System.Drawing.Size(172, 20)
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
        Me.edProgr.Size = New System.Drawing.Size(100, 20)
        '
        'ckAccorpaMeseTrim
        '
        Me.ckAccorpaMeseTrim.Location = New System.Drawing.Point(280, 52)
        Me.ckAccorpaMeseTrim.Name = "ckAccorpaMeseTrim"
        Me.ckAccorpaMeseTrim.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAccorpaMeseTrim.Properties.Appearance.Options.UseBackColor = True
        Me.ckAccorpaMeseTrim.Properties.AutoHeight = False
        Me.ckAccorpaMeseTrim.Properties.Caption = "Accorpa mese con trimestre"
        Me.ckAccorpaMeseTrim.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckAccorpaMeseTrim.Properties.PictureChecked = CType(resources.GetObject("ckAccorpaMeseTrim.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckAccorpaMeseTrim.Properties.PictureUnchecked = CType(resources.GetObject("ckAccorpaMeseTrim.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckAccorpaMeseTrim.Size = New System.Drawing.Size(204, 20)
        '
        'edDescr
        '
        Me.edDescr.Location = New System.Drawing.Point(280, 4)
        Me.edDescr.Name = "edDescr"
        Me.edDescr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescr.Properties.AutoHeight = False
        Me.edDescr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDescr.Properties.MaxLength = 65536
        Me.edDescr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescr.Size = New System.Drawing.Size(364, 20)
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
        Me.edAnno.Size = New System.Drawing.Size(100, 20)
        '
        'lbPeriodicita
        '
        Me.lbPeriodicita.BackColor = System.Drawing.Color.Transparent
        Me.lbPeriodicita.Location = New System.Drawing.Point(4, 52)
        Me.lbPeriodicita.Name = "lbPeriodicita"
        Me.lbPeriodicita.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.MultiColorLowered
        Me.lbPeriodicita.Size = New System.Drawing.Size(92, 20)
        Me.lbPeriodicita.Text = "Periodicità"
        '
        'pnMesi
        '
        Me.pnMesi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMesi.Appearance.Options.UseBackColor = True
        Me.pnMesi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMesi.Controls.Add(Me.ckGennaio)
        Me.pnMesi.Controls.Add(Me.ckMaggio)
        Me.pnMesi.Controls.Add(Me.ckSettembre)
        Me.pnMesi.Controls.Add(Me.ckFebbraio)
        Me.pnMesi.Controls.Add(Me.ckGiugno)
        Me.pnMesi.Controls.Add(Me.ckDicembre)
        Me.pnMesi.Controls.Add(Me.ckOttobre)
        Me.pnMesi.Controls.Add(Me.ckAgosto)
        Me.pnMesi.Controls.Add(Me.ckNovembre)
        Me.pnMesi.Controls.Add(Me.ckAprile)
        Me.pnMesi.Controls.Add(Me.ckMarzo)
        Me.pnMesi.Controls.Add(Me.ckLuglio)
        Me.pnMesi.Location = New System.Drawing.Point(100, 76)
        Me.pnMesi.Name = "pnMesi"
        Me.pnMesi.Size = New System.Drawing.Size(380, 52)
        Me.pnMesi.Visible = False
        '
        'ckGennaio
        '
        Me.ckGennaio.Location = New System.Drawing.Point(4, 4)
        Me.ckGennaio.Name = "ckGennaio"
        Me.ckGennaio.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckGennaio.Properties.Appearance.Options.UseBackColor = True
        Me.ckGennaio.Properties.AutoHeight = False
        Me.ckGennaio.Properties.Caption = "Gennaio"
        Me.ckGennaio.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckGennaio.Properties.PictureChecked = CType(resources.GetObject("ckGennaio.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckGennaio.Properties.PictureUnchecked = CType(resources.GetObject("ckGennaio.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckGennaio.Size = New System.Drawing.Size(84, 20)
        '
        'ckMaggio
        '
        Me.ckMaggio.Location = New System.Drawing.Point(228, 4)
        Me.ckMaggio.Name = "ckMaggio"
        Me.ckMaggio.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckMaggio.Properties.Appearance.Options.UseBackColor = True
        Me.ckMaggio.Properties.AutoHeight = False
        Me.ckMaggio.Properties.Caption = "Maggio"
        Me.ckMaggio.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckMaggio.Properties.PictureChecked = CType(resources.GetObject("ckMaggio.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckMaggio.Properties.PictureUnchecked = CType(resources.GetObject("ckMaggio.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckMaggio.Size = New System.Drawing.Size(80, 20)
        '
        'ckSettembre
        '
        Me.ckSettembre.Location = New System.Drawing.Point(100, 28)
        Me.ckSettembre.Name = "ckSettembre"
        Me.ckSettembre.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckSettembre.Properties.Appearance.Options.UseBackColor = True
        Me.ckSettembre.Properties.AutoHeight = False
        Me.ckSettembre.Properties.Caption = "Settembre"
        Me.ckSettembre.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckSettembre.Properties.PictureChecked = CType(resources.GetObject("ckSettembre.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckSettembre.Properties.PictureUnchecked = CType(resources.GetObject("ckSettembre.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckSettembre.Size = New System.Drawing.Size(96, 20)
        '
        'ckFebbraio
        '
        Me.ckFebbraio.Location = New System.Drawing.Point(48, 4)
        Me.ckFebbraio.Name = "ckFebbraio"
        Me.ckFebbraio.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckFebbraio.Properties.Appearance.Options.UseBackColor = True
        Me.ckFebbraio.Properties.AutoHeight = False
        Me.ckFebbraio.Properties.Caption = "Febbraio"
        Me.ckFebbraio.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckFebbraio.Properties.PictureChecked = CType(resources.GetObject("ckFebbraio.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckFebbraio.Properties.PictureUnchecked = CType(resources.GetObject("ckFebbraio.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckFebbraio.Size = New System.Drawing.Size(88, 20)
        '
        'ckGiugno
        '
        Me.ckGiugno.Location = New System.Drawing.Point(292, 4)
        Me.ckGiugno.Name = "ckGiugno"
        Me.ckGiugno.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckGiugno.Properties.Appearance.Options.UseBackColor = True
        Me.ckGiugno.Properties.AutoHeight = False
        Me.ckGiugno.Properties.Caption = "Giugno"
        Me.ckGiugno.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckGiugno.Properties.PictureChecked = CType(resources.GetObject("ckGiugno.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckGiugno.Properties.PictureUnchecked = CType(resources.GetObject("ckGiugno.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckGiugno.Size = New System.Drawing.Size(76, 20)
        '
        'ckDicembre
        '
        Me.ckDicembre.Location = New System.Drawing.Point(280, 28)
        Me.ckDicembre.Name = "ckDicembre"
        Me.ckDicembre.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDicembre.Properties.Appearance.Options.UseBackColor = True
        Me.ckDicembre.Properties.AutoHeight = False
        Me.ckDicembre.Properties.Caption = "Dicembre"
        Me.ckDicembre.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckDicembre.Properties.PictureChecked = CType(resources.GetObject("ckDicembre.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckDicembre.Properties.PictureUnchecked = CType(resources.GetObject("ckDicembre.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckDicembre.Size = New System.Drawing.Size(88, 20)
        '
        'ckOttobre
        '
        Me.ckOttobre.Location = New System.Drawing.Point(168, 28)
        Me.ckOttobre.Name = "ckOttobre"
        Me.ckOttobre.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOttobre.Properties.Appearance.Options.UseBackColor = True
        Me.ckOttobre.Properties.AutoHeight = False
        Me.ckOttobre.Properties.Caption = "Ottobre"
        Me.ckOttobre.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckOttobre.Properties.PictureChecked = CType(resources.GetObject("ckOttobre.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckOttobre.Properties.PictureUnchecked = CType(resources.GetObject("ckOttobre.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckOttobre.Size = New System.Drawing.Size(84, 20)
        '
        'ckAgosto
        '
        Me.ckAgosto.Location = New System.Drawing.Point(56, 28)
        Me.ckAgosto.Name = "ckAgosto"
        Me.ckAgosto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAgosto.Properties.Appearance.Options.UseBackColor = True
        Me.ckAgosto.Properties.AutoHeight = False
        Me.ckAgosto.Properties.Caption = "Agosto"
        Me.ckAgosto.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckAgosto.Properties.PictureChecked = CType(resources.GetObject("ckAgosto.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckAgosto.Properties.PictureUnchecked = CType(resources.GetObject("ckAgosto.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckAgosto.Size = New System.Drawing.Size(80, 20)
        '
        'ckNovembre
        '
        Me.ckNovembre.Location = New System.Drawing.Point(232, 28)
        Me.ckNovembre.Name = "ckNovembre"
        Me.ckNovembre.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNovembre.Properties.Appearance.Options.UseBackColor = True
        Me.ckNovembre.Properties.AutoHeight = False
        Me.ckNovembre.Properties.Caption = "Novembre"
        Me.ckNovembre.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckNovembre.Properties.PictureChecked = CType(resources.GetObject("ckNovembre.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckNovembre.Properties.PictureUnchecked = CType(resources.GetObject("ckNovembre.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckNovembre.Size = New System.Drawing.Size(96, 20)
        '
        'ckAprile
        '
        Me.ckAprile.Location = New System.Drawing.Point(176, 4)
        Me.ckAprile.Name = "ckAprile"
        Me.ckAprile.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAprile.Properties.Appearance.Options.UseBackColor = True
        Me.ckAprile.Properties.AutoHeight = False
        Me.ckAprile.Properties.Caption = "Aprile"
        Me.ckAprile.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckAprile.Properties.PictureChecked = CType(resources.GetObject("ckAprile.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckAprile.Properties.PictureUnchecked = CType(resources.GetObject("ckAprile.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckAprile.Size = New System.Drawing.Size(72, 20)
        '
        'ckMarzo
        '
        Me.ckMarzo.Location = New System.Drawing.Point(112, 4)
        Me.ckMarzo.Name = "ckMarzo"
        Me.ckMarzo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckMarzo.Properties.Appearance.Options.UseBackColor = True
        Me.ckMarzo.Properties.AutoHeight = False
        Me.ckMarzo.Properties.Caption = "Marzo"
        Me.ckMarzo.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckMarzo.Properties.PictureChecked = CType(resources.GetObject("ckMarzo.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckMarzo.Properties.PictureUnchecked = CType(resources.GetObject("ckMarzo.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckMarzo.Size = New System.Drawing.Size(80, 20)
        '
        'ckLuglio
        '
        Me.ckLuglio.Location = New System.Drawing.Point(4, 28)
        Me.ckLuglio.Name = "ckLuglio"
        Me.ckLuglio.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckLuglio.Properties.Appearance.Options.UseBackColor = True
        Me.ckLuglio.Properties.AutoHeight = False
        Me.ckLuglio.Properties.Caption = "Luglio"
        Me.ckLuglio.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckLuglio.Properties.PictureChecked = CType(resources.GetObject("ckLuglio.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckLuglio.Properties.PictureUnchecked = CType(resources.GetObject("ckLuglio.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckLuglio.Size = New System.Drawing.Size(80, 20)
        '
        'lbPeriodo
        '
        Me.lbPeriodo.BackColor = System.Drawing.Color.Transparent
        Me.lbPeriodo.Location = New System.Drawing.Point(4, 76)
        Me.lbPeriodo.Name = "lbPeriodo"
        Me.lbPeriodo.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.MultiColorLowered
        Me.lbPeriodo.Size = New System.Drawing.Size(92, 20)
        Me.lbPeriodo.Text = "Periodo"
        '
        'cbPeriodicita
        '
        Me.cbPeriodicita.Location = New System.Drawing.Point(100, 52)
        Me.cbPeriodicita.Name = "cbPeriodicita"
        Me.cbPeriodicita.Properties.AutoHeight = False
        Me.cbPeriodicita.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPeriodicita.Properties.DropDownRows = 30
        Me.cbPeriodicita.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPeriodicita.Size = New System.Drawing.Size(176, 20)
        '
        'ckIncludiArt15
        '
        Me.ckIncludiArt15.Location = New System.Drawing.Point(4, 148)
        Me.ckIncludiArt15.Name = "ckIncludiArt15"
        Me.ckIncludiArt15.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckIncludiArt15.Properties.Appearance.Options.UseBackColor = True
        Me.ckIncludiArt15.Properties.AutoHeight = False
        Me.ckIncludiArt15.Properties.Caption = "Includi operazioni escluso articolo 15"
        Me.ckIncludiArt15.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckIncludiArt15.Properties.PictureChecked = CType(resources.GetObject("ckIncludiArt15.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckIncludiArt15.Properties.PictureUnchecked = CType(resources.GetObject("ckIncludiArt15.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckIncludiArt15.Size = New System.Drawing.Size(468, 20)
        '
        'fmTrasmissione
        '
        Me.fmTrasmissione.AllowDrop = True
        Me.fmTrasmissione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTrasmissione.Appearance.Options.UseBackColor = True
        Me.fmTrasmissione.Controls.Add(Me.cbImpPres)
        Me.fmTrasmissione.Controls.Add(Me.lbImpPres)
        Me.fmTrasmissione.Controls.Add(Me.ckImpTrasmissione)
        Me.fmTrasmissione.Controls.Add(Me.lbCodFisInter)
        Me.fmTrasmissione.Controls.Add(Me.edCodFisInter)
        Me.fmTrasmissione.Controls.Add(Me.ckFirmaInter)
        Me.fmTrasmissione.Controls.Add(Me.edDataImpegno)
        Me.fmTrasmissione.Controls.Add(Me.lbDataImpegno)
        Me.fmTrasmissione.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTrasmissione.Location = New System.Drawing.Point(4, 248)
        Me.fmTrasmissione.Name = "fmTrasmissione"
        Me.fmTrasmissione.Size = New System.Drawing.Size(468, 124)
        '
        'cbImpPres
        '
        Me.cbImpPres.Location = New System.Drawing.Point(200, 72)
        Me.cbImpPres.Name = "cbImpPres"
        Me.cbImpPres.Properties.AutoHeight = False
        Me.cbImpPres.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbImpPres.Properties.DropDownRows = 30
        Me.cbImpPres.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbImpPres.Size = New System.Drawing.Size(264, 20)
        '
        'lbImpPres
        '
        Me.lbImpPres.BackColor = System.Drawing.Color.Transparent
        Me.lbImpPres.Location = New System.Drawing.Point(4, 72)
        Me.lbImpPres.Name = "lbImpPres"
        Me.lbImpPres.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.MultiColorLowered
        Me.lbImpPres.Size = New System.Drawing.Size(192, 20)
        Me.lbImpPres.Text = "Impegno alla presentazione"
        '
        'ckImpTrasmissione
        '
        Me.ckImpTrasmissione.Location = New System.Drawing.Point(4, 0)
        Me.ckImpTrasmissione.Name = "ckImpTrasmissione"
        Me.ckImpTrasmissione.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckImpTrasmissione.Properties.Appearance.Options.UseBackColor = True
        Me.ckImpTrasmissione.Properties.AutoHeight = False
        Me.ckImpTrasmissione.Properties.Caption = "IMPEGNO ALLA TRASMISSIONE TELEMATICA"
        Me.ckImpTrasmissione.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckImpTrasmissione.Properties.PictureChecked = CType(resources.GetObject("ckImpTrasmissione.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckImpTrasmissione.Properties.PictureUnchecked = CType(resources.GetObject("ckImpTrasmissione.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckImpTrasmissione.Size = New System.Drawing.Size(460, 20)
        '
        'lbCodFisInter
        '
        Me.lbCodFisInter.BackColor = System.Drawing.Color.Transparent
        Me.lbCodFisInter.Location = New System.Drawing.Point(4, 24)
        Me.lbCodFisInter.Name = "lbCodFisInter"
        Me.lbCodFisInter.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.MultiColorLowered
        Me.lbCodFisInter.Size = New System.Drawing.Size(192, 20)
        Me.lbCodFisInter.Text = "Codice fiscale incaricato"
        '
        'edCodFisInter
        '
        Me.edCodFisInter.Location = New System.Drawing.Point(200, 24)
        Me.edCodFisInter.Name = "edCodFisInter"
        Me.edCodFisInter.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodFisInter.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodFisInter.Properties.AutoHeight = False
        Me.edCodFisInter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodFisInter.Properties.MaxLength = 65536
        Me.edCodFisInter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodFisInter.Size = New System.Drawing.Size(264, 20)
        '
        'ckFirmaInter
        '
        Me.ckFirmaInter.Location = New System.Drawing.Point(4, 96)
        Me.ckFirmaInter.Name = "ckFirmaInter"
        Me.ckFirmaInter.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckFirmaInter.Properties.Appearance.Options.UseBackColor = True
        Me.ckFirmaInter.Properties.AutoHeight = False
        Me.ckFirmaInter.Properties.Caption = "Firma incaricato"
        Me.ckFirmaInter.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckFirmaInter.Properties.PictureChecked = CType(resources.GetObject("ckFirmaInter.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckFirmaInter.Properties.PictureUnchecked = CType(resources.GetObject("ckFirmaInter.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckFirmaInter.Size = New System.Drawing.Size(192, 20)
        '
        'edDataImpegno
        '
        Me.edDataImpegno.Location = New System.Drawing.Point(200, 48)
        Me.edDataImpegno.Name = "edDataImpegno"
        Me.edDataImpegno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataImpegno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataImpegno.Properties.AutoHeight = False
        Me.edDataImpegno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataImpegno.Properties.MaxLength = 65536
        Me.edDataImpegno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataImpegno.Size = New System.Drawing.Size(124, 20)
        '
        'lbDataImpegno
        '
        Me.lbDataImpegno.BackColor = System.Drawing.Color.Transparent
        Me.lbDataImpegno.Location = New System.Drawing.Point(4, 48)
        Me.lbDataImpegno.Name = "lbDataImpegno"
        Me.lbDataImpegno.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.MultiColorLowered
        Me.lbDataImpegno.Size = New System.Drawing.Size(192, 20)
        Me.lbDataImpegno.Text = "Data impegno"
        '
        'pnDichiarante
        '
        Me.pnDichiarante.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDichiarante.Appearance.Options.UseBackColor = True
        Me.pnDichiarante.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDichiarante.Controls.Add(Me.fmDichiarante)
        Me.pnDichiarante.Location = New System.Drawing.Point(4, 384)
        Me.pnDichiarante.Name = "pnDichiarante"
        Me.pnDichiarante.Size = New System.Drawing.Size(468, 100)
        '
        'fmDichiarante
        '
        Me.fmDichiarante.AllowDrop = True
        Me.fmDichiarante.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDichiarante.Appearance.Options.UseBackColor = True
        Me.fmDichiarante.Controls.Add(Me.cbCodCarica)
        Me.fmDichiarante.Controls.Add(Me.lbCodFisDich)
        Me.fmDichiarante.Controls.Add(Me.ckFirmaDich)
        Me.fmDichiarante.Controls.Add(Me.lbCodCarica)
        Me.fmDichiarante.Controls.Add(Me.edCodFisSoc)
        Me.fmDichiarante.Controls.Add(Me.lbCodFisSoc)
        Me.fmDichiarante.Controls.Add(Me.edCodFisDich)
        Me.fmDichiarante.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDichiarante.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmDichiarante.Location = New System.Drawing.Point(0, 0)
        Me.fmDichiarante.Name = "fmDichiarante"
        Me.fmDichiarante.ShowCaption = False
        Me.fmDichiarante.Size = New System.Drawing.Size(468, 100)
        Me.fmDichiarante.Text = "NTSGROUPBOX1"
        '
        'cbCodCarica
        '
        Me.cbCodCarica.EditValue = ""
        Me.cbCodCarica.Location = New System.Drawing.Point(200, 28)
        Me.cbCodCarica.Name = "cbCodCarica"
        Me.cbCodCarica.Properties.AutoHeight = False
        Me.cbCodCarica.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbCodCarica.Properties.DropDownRows = 30
        Me.cbCodCarica.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbCodCarica.Size = New System.Drawing.Size(264, 20)
        '
        'lbCodFisDich
        '
        Me.lbCodFisDich.BackColor = System.Drawing.Color.Transparent
        Me.lbCodFisDich.Location = New System.Drawing.Point(4, 4)
        Me.lbCodFisDich.Name = "lbCodFisDich"
        Me.lbCodFisDich.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.MultiColorLowered
        Me.lbCodFisDich.Size = New System.Drawing.Size(192, 20)
        Me.lbCodFisDich.Text = "Codice fiscale del dichiarante"
        '
        'ckFirmaDich
        '
        Me.ckFirmaDich.Location = New System.Drawing.Point(4, 76)
        Me.ckFirmaDich.Name = "ckFirmaDich"
        Me.ckFirmaDich.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckFirmaDich.Properties.Appearance.Options.UseBackColor = True
        Me.ckFirmaDich.Properties.AutoHeight = False
        Me.ckFirmaDich.Properties.Caption = "Dichiarazione firmata"
        Me.ckFirmaDich.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckFirmaDich.Properties.PictureChecked = CType(resources.GetObject("ckFirmaDich.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckFirmaDich.Properties.PictureUnchecked = CType(resources.GetObject("ckFirmaDich.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckFirmaDich.Size = New System.Drawing.Size(192, 20)
        '
        'lbCodCarica
        '
        Me.lbCodCarica.BackColor = System.Drawing.Color.Transparent
        Me.lbCodCarica.Location = New System.Drawing.Point(4, 28)
        Me.lbCodCarica.Name = "lbCodCarica"
        Me.lbCodCarica.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.MultiColorLowered
        Me.lbCodCarica.Size = New System.Drawing.Size(192, 20)
        Me.lbCodCarica.Text = "Codice carica del dichiarante"
        '
        'edCodFisSoc
        '
        Me.edCodFisSoc.Location = New System.Drawing.Point(200, 52)
        Me.edCodFisSoc.Name = "edCodFisSoc"
        Me.edCodFisSoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodFisSoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodFisSoc.Properties.AutoHeight = False
        Me.edCodFisSoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodFisSoc.Properties.MaxLength = 65536
        Me.edCodFisSoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodFisSoc.Size = New System.Drawing.Size(264, 20)
        '
        'lbCodFisSoc
        '
        Me.lbCodFisSoc.BackColor = System.Drawing.Color.Transparent
        Me.lbCodFisSoc.Location = New System.Drawing.Point(4, 52)
        Me.lbCodFisSoc.Name = "lbCodFisSoc"
        Me.lbCodFisSoc.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.MultiColorLowered
        Me.lbCodFisSoc.Size = New System.Drawing.Size(192, 20)
        Me.lbCodFisSoc.Text = "Codice fiscale società dichiarante"
        '
        'edCodFisDich
        '
        Me.edCodFisDich.Location = New System.Drawing.Point(200, 4)
        Me.edCodFisDich.Name = "edCodFisDich"
        Me.edCodFisDich.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodFisDich.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodFisDich.Properties.AutoHeight = False
        Me.edCodFisDich.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodFisDich.Properties.MaxLength = 65536
        Me.edCodFisDich.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodFisDich.Size = New System.Drawing.Size(264, 20)
        '
        'cmdConferma
        '
        Me.cmdConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConferma.Location = New System.Drawing.Point(564, 428)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(84, 26)
        Me.cmdConferma.Text = "Conferma"
        '
        'ckLiqGruppo
        '
        Me.ckLiqGruppo.Location = New System.Drawing.Point(4, 172)
        Me.ckLiqGruppo.Name = "ckLiqGruppo"
        Me.ckLiqGruppo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckLiqGruppo.Properties.Appearance.Options.UseBackColor = True
        Me.ckLiqGruppo.Properties.AutoHeight = False
        Me.ckLiqGruppo.Properties.Caption = "Liquidazione di gruppo"
        Me.ckLiqGruppo.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckLiqGruppo.Properties.PictureChecked = CType(resources.GetObject("ckLiqGruppo.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckLiqGruppo.Properties.PictureUnchecked = CType(resources.GetObject("ckLiqGruppo.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckLiqGruppo.Size = New System.Drawing.Size(468, 20)
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.Location = New System.Drawing.Point(564, 460)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(84, 26)
        Me.cmdAnnulla.Text = "Annulla"
        '
        'ckVp2DtComiva
        '
        Me.ckVp2DtComiva.Location = New System.Drawing.Point(4, 196)
        Me.ckVp2DtComiva.Name = "ckVp2DtComiva"
        Me.ckVp2DtComiva.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckVp2DtComiva.Properties.Appearance.Options.UseBackColor = True
        Me.ckVp2DtComiva.Properties.AutoHeight = False
        Me.ckVp2DtComiva.Properties.Caption = "VP2: estrai dati in base alla data competenza IVA"
        Me.ckVp2DtComiva.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckVp2DtComiva.Properties.PictureChecked = CType(resources.GetObject("NtsCheckBox1.Properties.PictureChecked1"), System.Drawing.Image)
        Me.ckVp2DtComiva.Properties.PictureUnchecked = CType(resources.GetObject("NtsCheckBox1.Properties.PictureUnchecked1"), System.Drawing.Image)
        Me.ckVp2DtComiva.Size = New System.Drawing.Size(468, 20)
        '
        'ckVp3DtComiva
        '
        Me.ckVp3DtComiva.Location = New System.Drawing.Point(4, 220)
        Me.ckVp3DtComiva.Name = "ckVp3DtComiva"
        Me.ckVp3DtComiva.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckVp3DtComiva.Properties.Appearance.Options.UseBackColor = True
        Me.ckVp3DtComiva.Properties.AutoHeight = False
        Me.ckVp3DtComiva.Properties.Caption = "VP3: estrai dati in base alla data competenza IVA"
        Me.ckVp3DtComiva.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckVp3DtComiva.Properties.PictureChecked = CType(resources.GetObject("NtsCheckBox1.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckVp3DtComiva.Properties.PictureUnchecked = CType(resources.GetObject("NtsCheckBox1.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckVp3DtComiva.Size = New System.Drawing.Size(468, 20)
        '
        'FRMCTNUOV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(653, 490)
        Me.Controls.Add(Me.pnNuov)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FRMCTNUOV"
        Me.Text = "NUOVA LIQUIDAZIONE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnNuov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnNuov.ResumeLayout(False)
        CType(Me.fmTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTop.ResumeLayout(False)
        CType(Me.pnTrimestri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTrimestri.ResumeLayout(False)
        CType(Me.ck1Trim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ck2Trim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ck4Trim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ck3Trim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edProgr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAccorpaMeseTrim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDescr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMesi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMesi.ResumeLayout(False)
        CType(Me.ckGennaio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckMaggio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckSettembre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFebbraio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckGiugno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDicembre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOttobre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAgosto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNovembre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAprile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckMarzo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckLuglio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPeriodicita.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckIncludiArt15.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmTrasmissione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTrasmissione.ResumeLayout(False)
        CType(Me.cbImpPres.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckImpTrasmissione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodFisInter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFirmaInter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataImpegno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDichiarante, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDichiarante.ResumeLayout(False)
        CType(Me.fmDichiarante, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDichiarante.ResumeLayout(False)
        CType(Me.cbCodCarica.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFirmaDich.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodFisSoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodFisDich.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckLiqGruppo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckVp2DtComiva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckVp3DtComiva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
