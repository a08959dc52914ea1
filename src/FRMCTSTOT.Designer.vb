Partial Class FRMCTSTOT

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents NtsBar1 As NTSBar
    Public WithEvents tlbApriRegistrazione As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents pnTop As NTSPanel
    Public WithEvents cbPeriodicita As NTSComboBox
    Public WithEvents lbPeriodicita As NTSLabel
    Public WithEvents mi_contocf As NTSGridColumn
    Public WithEvents xx_contocf As NTSGridColumn
    Public WithEvents edAnno As NTSTextBoxNum
    Public WithEvents edAData As NTSTextBoxData
    Public WithEvents edDaData As NTSTextBoxData
    Public WithEvents lbPeriodo As NTSLabel
    Public WithEvents lbAnno As NTSLabel
    Public WithEvents tsStot As NTSTabControl
    Public WithEvents pageLiqui As NTSTabPage
    Public WithEvents grLiqi As NTSGrid
    Public WithEvents grvLiqi As NTSGridView
    Public WithEvents pageOpAtt As NTSTabPage
    Public WithEvents lbInfo As NTSLabel
    Public WithEvents tb_lipeanno As NTSGridColumn
    Public WithEvents tb_lipemese As NTSGridColumn
    Public WithEvents tb_totivadov As NTSGridColumn
    Public WithEvents tb_ivaautoue As NTSGridColumn
    Public WithEvents tb_totivsosp As NTSGridColumn
    Public WithEvents tb_ivasplitacq As NTSGridColumn
    Public WithEvents tb_interessi As NTSGridColumn
    Public WithEvents tb_totivaded As NTSGridColumn
    Public WithEvents tb_totivaindes As NTSGridColumn
    Public WithEvents tb_totivsospacq As NTSGridColumn
    Public WithEvents xx_trimestre As NTSGridColumn
    Public WithEvents fmLiqi As NTSGroupBox
    Public WithEvents pnBottom As NTSPanel
    Public WithEvents xx_ivaesig As NTSGridColumn
    Public WithEvents xx_ivadetr As NTSGridColumn
    Public WithEvents ckIncludiArt15 As NTSCheckBox
    Public WithEvents pageOpPass As NTSTabPage
    Public WithEvents grVp3 As NTSGrid
    Public WithEvents grvVp3 As NTSGridView
    Public WithEvents mi3_datreg As NTSGridColumn
    Public WithEvents mi3_numreg As NTSGridColumn
    Public WithEvents mi3_contocf As NTSGridColumn
    Public WithEvents xx3_contocf As NTSGridColumn
    Public WithEvents mi3_causale As NTSGridColumn
    Public WithEvents xx3_causale As NTSGridColumn
    Public WithEvents mi3_tregiva As NTSGridColumn
    Public WithEvents mi3_nregiva As NTSGridColumn
    Public WithEvents mi3_imponib As NTSGridColumn
    Public WithEvents mi3_dtcomiva As NTSGridColumn
    Public WithEvents mi3_codiva As NTSGridColumn
    Public WithEvents xx3_codiva As NTSGridColumn
    Public WithEvents grVp2 As NTSGrid
    Public WithEvents grvVp2 As NTSGridView
    Public WithEvents mi2_datreg As NTSGridColumn
    Public WithEvents mi2_numreg As NTSGridColumn
    Public WithEvents mi2_contocf As NTSGridColumn
    Public WithEvents xx2_contocf As NTSGridColumn
    Public WithEvents mi2_causale As NTSGridColumn
    Public WithEvents xx2_causale As NTSGridColumn
    Public WithEvents mi2_tregiva As NTSGridColumn
    Public WithEvents mi2_nregiva As NTSGridColumn
    Public WithEvents mi2_imponib As NTSGridColumn
    Public WithEvents mi2_dtcomiva As NTSGridColumn
    Public WithEvents mi2_codiva As NTSGridColumn
    Public WithEvents xx2_codiva As NTSGridColumn
    Public WithEvents NtsGridView1 As NTSGridView
    Public WithEvents mi_importo As NTSGridColumn
    Public WithEvents mi3_importo As NTSGridColumn
    Public WithEvents mi2_importo As NTSGridColumn
    Public WithEvents xx3_mesereg As NTSGridColumn
    Public WithEvents xx3_mesecomiva As NTSGridColumn
    Public WithEvents xx2_mesereg As NTSGridColumn
    Public WithEvents xx2_mesecomiva As NTSGridColumn
    Public WithEvents xx2_regesclusa As NTSGridColumn
    Public WithEvents xx3_regesclusa As NTSGridColumn
    Public WithEvents fmVp3 As NTSGroupBox
    Public WithEvents fmVp2 As NTSGroupBox
    ''' <summary>
    ''' Metodo necessario per il supporto della finestra di progettazione. Non modificare
    ''' il contenuto del metodo con l'editor del codice.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCTSTOT))
        Me.pnTop = New SytaVan.NTSPanel()
        Me.ckIncludiArt15 = New SytaVan.NTSCheckBox()
        Me.edAnno = New SytaVan.NTSTextBoxNum()
        Me.edAData = New SytaVan.NTSTextBoxData()
        Me.edDaData = New SytaVan.NTSTextBoxData()
        Me.lbPeriodo = New SytaVan.NTSLabel()
        Me.lbAnno = New SytaVan.NTSLabel()
        Me.cbPeriodicita = New SytaVan.NTSComboBox()
        Me.lbPeriodicita = New SytaVan.NTSLabel()
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.NtsBar1 = New SytaVan.NTSBar()
        Me.tlbApriRegistrazione = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tsStot = New SytaVan.NTSTabControl()
        Me.pageOpPass = New SytaVan.NTSTabPage()
        Me.fmVp3 = New SytaVan.NTSGroupBox()
        Me.grVp3 = New SytaVan.NTSGrid()
        Me.grvVp3 = New SytaVan.NTSGridView()
        Me.xx3_mesereg = New SytaVan.NTSGridColumn()
        Me.mi3_datreg = New SytaVan.NTSGridColumn()
        Me.mi3_numreg = New SytaVan.NTSGridColumn()
        Me.mi3_contocf = New SytaVan.NTSGridColumn()
        Me.xx3_contocf = New SytaVan.NTSGridColumn()
        Me.mi3_causale = New SytaVan.NTSGridColumn()
        Me.xx3_causale = New SytaVan.NTSGridColumn()
        Me.mi3_tregiva = New SytaVan.NTSGridColumn()
        Me.mi3_nregiva = New SytaVan.NTSGridColumn()
        Me.mi3_imponib = New SytaVan.NTSGridColumn()
        Me.xx3_mesecomiva = New SytaVan.NTSGridColumn()
        Me.mi3_dtcomiva = New SytaVan.NTSGridColumn()
        Me.mi3_importo = New SytaVan.NTSGridColumn()
        Me.mi3_codiva = New SytaVan.NTSGridColumn()
        Me.xx3_codiva = New SytaVan.NTSGridColumn()
        Me.xx3_regesclusa = New SytaVan.NTSGridColumn()
        Me.pageOpAtt = New SytaVan.NTSTabPage()
        Me.fmVp2 = New SytaVan.NTSGroupBox()
        Me.grVp2 = New SytaVan.NTSGrid()
        Me.grvVp2 = New SytaVan.NTSGridView()
        Me.xx2_mesereg = New SytaVan.NTSGridColumn()
        Me.mi2_datreg = New SytaVan.NTSGridColumn()
        Me.mi2_numreg = New SytaVan.NTSGridColumn()
        Me.mi2_contocf = New SytaVan.NTSGridColumn()
        Me.xx2_contocf = New SytaVan.NTSGridColumn()
        Me.mi2_causale = New SytaVan.NTSGridColumn()
        Me.xx2_causale = New SytaVan.NTSGridColumn()
        Me.mi2_tregiva = New SytaVan.NTSGridColumn()
        Me.mi2_nregiva = New SytaVan.NTSGridColumn()
        Me.mi2_imponib = New SytaVan.NTSGridColumn()
        Me.xx2_mesecomiva = New SytaVan.NTSGridColumn()
        Me.mi2_dtcomiva = New SytaVan.NTSGridColumn()
        Me.mi2_importo = New SytaVan.NTSGridColumn()
        Me.mi2_codiva = New SytaVan.NTSGridColumn()
        Me.xx2_codiva = New SytaVan.NTSGridColumn()
        Me.xx2_regesclusa = New SytaVan.NTSGridColumn()
        Me.NtsGridView1 = New SytaVan.NTSGridView()
        Me.pageLiqui = New SytaVan.NTSTabPage()
        Me.fmLiqi = New SytaVan.NTSGroupBox()
        Me.grLiqi = New SytaVan.NTSGrid()
        Me.grvLiqi = New SytaVan.NTSGridView()
        Me.tb_lipeanno = New SytaVan.NTSGridColumn()
        Me.tb_lipemese = New SytaVan.NTSGridColumn()
        Me.xx_trimestre = New SytaVan.NTSGridColumn()
        Me.tb_totivadov = New SytaVan.NTSGridColumn()
        Me.tb_ivaautoue = New SytaVan.NTSGridColumn()
        Me.tb_totivsosp = New SytaVan.NTSGridColumn()
        Me.tb_ivasplitacq = New SytaVan.NTSGridColumn()
        Me.tb_interessi = New SytaVan.NTSGridColumn()
        Me.xx_ivaesig = New SytaVan.NTSGridColumn()
        Me.tb_totivaded = New SytaVan.NTSGridColumn()
        Me.tb_totivaindes = New SytaVan.NTSGridColumn()
        Me.tb_totivsospacq = New SytaVan.NTSGridColumn()
        Me.xx_ivadetr = New SytaVan.NTSGridColumn()
        Me.pnBottom = New SytaVan.NTSPanel()
        Me.lbInfo = New SytaVan.NTSLabel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.ckIncludiArt15.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPeriodicita.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsStot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsStot.SuspendLayout()
        Me.pageOpPass.SuspendLayout()
        CType(Me.fmVp3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmVp3.SuspendLayout()
        CType(Me.grVp3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvVp3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageOpAtt.SuspendLayout()
        CType(Me.fmVp2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmVp2.SuspendLayout()
        CType(Me.grVp2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvVp2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageLiqui.SuspendLayout()
        CType(Me.fmLiqi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmLiqi.SuspendLayout()
        CType(Me.grLiqi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvLiqi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnTop
        '
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.ckIncludiArt15)
        Me.pnTop.Controls.Add(Me.edAnno)
        Me.pnTop.Controls.Add(Me.edAData)
        Me.pnTop.Controls.Add(Me.edDaData)
        Me.pnTop.Controls.Add(Me.lbPeriodo)
        Me.pnTop.Controls.Add(Me.lbAnno)
        Me.pnTop.Controls.Add(Me.cbPeriodicita)
        Me.pnTop.Controls.Add(Me.lbPeriodicita)
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 35)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(684, 76)
        '
        'ckIncludiArt15
        '
        Me.ckIncludiArt15.Location = New System.Drawing.Point(352, 4)
        Me.ckIncludiArt15.Name = "ckIncludiArt15"
        Me.ckIncludiArt15.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckIncludiArt15.Properties.Appearance.Options.UseBackColor = True
        Me.ckIncludiArt15.Properties.Appearance.Options.UseTextOptions = True
        Me.ckIncludiArt15.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.ckIncludiArt15.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ckIncludiArt15.Properties.AutoHeight = False
        Me.ckIncludiArt15.Properties.Caption = "Includi operazioni escluso articolo 15"
        Me.ckIncludiArt15.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckIncludiArt15.Properties.PictureChecked = CType(resources.GetObject("ckIncludiArt15.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckIncludiArt15.Properties.PictureUnchecked = CType(resources.GetObject("ckIncludiArt15.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckIncludiArt15.Size = New System.Drawing.Size(328, 20)
        '
        'edAnno
        '
        Me.edAnno.EditValue = ""
        Me.edAnno.Location = New System.Drawing.Point(136, 28)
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
        'edAData
        '
        Me.edAData.EditValue = ""
        Me.edAData.Location = New System.Drawing.Point(244, 52)
        Me.edAData.Name = "edAData"
        Me.edAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAData.Properties.AutoHeight = False
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAData.Properties.MaxLength = 65536
        Me.edAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAData.Size = New System.Drawing.Size(104, 20)
        '
        'edDaData
        '
        Me.edDaData.EditValue = ""
        Me.edDaData.Location = New System.Drawing.Point(136, 52)
        Me.edDaData.Name = "edDaData"
        Me.edDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaData.Properties.AutoHeight = False
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaData.Properties.MaxLength = 65536
        Me.edDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaData.Size = New System.Drawing.Size(104, 20)
        '
        'lbPeriodo
        '
        Me.lbPeriodo.BackColor = System.Drawing.Color.Transparent
        Me.lbPeriodo.Location = New System.Drawing.Point(4, 52)
        Me.lbPeriodo.Name = "lbPeriodo"
        Me.lbPeriodo.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Etched
        Me.lbPeriodo.Size = New System.Drawing.Size(128, 20)
        Me.lbPeriodo.Text = "Periodo"
        '
        'lbAnno
        '
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(4, 28)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Etched
        Me.lbAnno.Size = New System.Drawing.Size(128, 20)
        Me.lbAnno.Text = "Anno"
        '
        'cbPeriodicita
        '
        Me.cbPeriodicita.EditValue = ""
        Me.cbPeriodicita.Location = New System.Drawing.Point(136, 4)
        Me.cbPeriodicita.Name = "cbPeriodicita"
        Me.cbPeriodicita.Properties.AutoHeight = False
        Me.cbPeriodicita.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPeriodicita.Properties.DropDownRows = 30
        Me.cbPeriodicita.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPeriodicita.Size = New System.Drawing.Size(212, 20)
        '
        'lbPeriodicita
        '
        Me.lbPeriodicita.BackColor = System.Drawing.Color.Transparent
        Me.lbPeriodicita.Location = New System.Drawing.Point(4, 4)
        Me.lbPeriodicita.Name = "lbPeriodicita"
        Me.lbPeriodicita.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Etched
        Me.lbPeriodicita.Size = New System.Drawing.Size(128, 20)
        Me.lbPeriodicita.Text = "Periodicità"
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.NtsBar1})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbApriRegistrazione, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 2
        '
        'NtsBar1
        '
        Me.NtsBar1.BarName = "tlbMain"
        Me.NtsBar1.DockCol = 0
        Me.NtsBar1.DockRow = 0
        Me.NtsBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriRegistrazione), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.NtsBar1.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar1.OptionsBar.DisableClose = True
        Me.NtsBar1.OptionsBar.DrawDragBorder = False
        Me.NtsBar1.OptionsBar.UseWholeRow = True
        Me.NtsBar1.Text = "tlbMain"
        '
        'tlbApriRegistrazione
        '
        Me.tlbApriRegistrazione.Caption = "Apri registrazione"
        Me.tlbApriRegistrazione.Glyph = CType(resources.GetObject("tlbApriRegistrazione.Glyph"), System.Drawing.Image)
        Me.tlbApriRegistrazione.Id = 0
        Me.tlbApriRegistrazione.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApriRegistrazione.Name = "tlbApriRegistrazione"
        Me.tlbApriRegistrazione.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 1
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(684, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 420)
        Me.barDockControlBottom.Size = New System.Drawing.Size(684, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 385)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(684, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 385)
        '
        'tsStot
        '
        Me.tsStot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsStot.Location = New System.Drawing.Point(0, 111)
        Me.tsStot.Name = "tsStot"
        Me.tsStot.SelectedTabPage = Me.pageLiqui
        Me.tsStot.Size = New System.Drawing.Size(684, 309)
        Me.tsStot.TabIndex = 9
        Me.tsStot.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.pageOpAtt, Me.pageOpPass, Me.pageLiqui})
        '
        'pageOpPass
        '
        Me.pageOpPass.AllowDrop = True
        Me.pageOpPass.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.pageOpPass.Appearance.Header.Options.UseFont = True
        Me.pageOpPass.Controls.Add(Me.fmVp3)
        Me.pageOpPass.Enable = True
        Me.pageOpPass.Name = "pageOpPass"
        Me.pageOpPass.Size = New System.Drawing.Size(678, 278)
        Me.pageOpPass.Text = "Operazioni passive"
        '
        'fmVp3
        '
        Me.fmVp3.AllowDrop = True
        Me.fmVp3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmVp3.Appearance.Options.UseBackColor = True
        Me.fmVp3.Controls.Add(Me.grVp3)
        Me.fmVp3.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmVp3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmVp3.Location = New System.Drawing.Point(0, 0)
        Me.fmVp3.Name = "fmVp3"
        Me.fmVp3.ShowCaption = False
        Me.fmVp3.Size = New System.Drawing.Size(678, 278)
        Me.fmVp3.Text = "NTSGROUPBOX1"
        '
        'grVp3
        '
        Me.grVp3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grVp3.Location = New System.Drawing.Point(2, 2)
        Me.grVp3.MainView = Me.grvVp3
        Me.grVp3.Name = "grVp3"
        Me.grVp3.Size = New System.Drawing.Size(674, 274)
        Me.grVp3.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvVp3})
        '
        'grvVp3
        '
        Me.grvVp3.ActiveFilterEnabled = False
        Me.grvVp3.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvVp3.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvVp3.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx3_mesereg, Me.mi3_datreg, Me.mi3_numreg, Me.mi3_contocf, Me.xx3_contocf, Me.mi3_causale, Me.xx3_causale, Me.mi3_tregiva, Me.mi3_nregiva, Me.mi3_imponib, Me.xx3_mesecomiva, Me.mi3_dtcomiva, Me.mi3_importo, Me.mi3_codiva, Me.xx3_codiva, Me.xx3_regesclusa})
        Me.grvVp3.Enabled = True
        Me.grvVp3.GridControl = Me.grVp3
        Me.grvVp3.Name = "grvVp3"
        Me.grvVp3.OptionsCustomization.AllowRowSizing = True
        Me.grvVp3.OptionsFilter.AllowFilterEditor = False
        Me.grvVp3.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvVp3.OptionsNavigation.UseTabKey = False
        Me.grvVp3.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvVp3.OptionsView.ColumnAutoWidth = False
        Me.grvVp3.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvVp3.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvVp3.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvVp3.OptionsView.ShowGroupPanel = False
        '
        'xx3_mesereg
        '
        Me.xx3_mesereg.AppearanceCell.Options.UseBackColor = True
        Me.xx3_mesereg.AppearanceCell.Options.UseTextOptions = True
        Me.xx3_mesereg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx3_mesereg.Caption = "Mese registr."
        Me.xx3_mesereg.Enabled = True
        Me.xx3_mesereg.FieldName = "xx3_mesereg"
        Me.xx3_mesereg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx3_mesereg.Name = "xx3_mesereg"
        Me.xx3_mesereg.Visible = True
        Me.xx3_mesereg.VisibleIndex = 0
        '
        'mi3_datreg
        '
        Me.mi3_datreg.AppearanceCell.Options.UseBackColor = True
        Me.mi3_datreg.AppearanceCell.Options.UseTextOptions = True
        Me.mi3_datreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi3_datreg.Caption = "Data reg."
        Me.mi3_datreg.Enabled = True
        Me.mi3_datreg.FieldName = "mi3_datreg"
        Me.mi3_datreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi3_datreg.Name = "mi3_datreg"
        Me.mi3_datreg.Visible = True
        Me.mi3_datreg.VisibleIndex = 1
        '
        'mi3_numreg
        '
        Me.mi3_numreg.AppearanceCell.Options.UseBackColor = True
        Me.mi3_numreg.AppearanceCell.Options.UseTextOptions = True
        Me.mi3_numreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi3_numreg.Caption = "Num. reg."
        Me.mi3_numreg.Enabled = True
        Me.mi3_numreg.FieldName = "mi3_numreg"
        Me.mi3_numreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi3_numreg.Name = "mi3_numreg"
        Me.mi3_numreg.Visible = True
        Me.mi3_numreg.VisibleIndex = 2
        '
        'mi3_contocf
        '
        Me.mi3_contocf.AppearanceCell.Options.UseBackColor = True
        Me.mi3_contocf.AppearanceCell.Options.UseTextOptions = True
        Me.mi3_contocf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi3_contocf.Caption = "Cod. conto"
        Me.mi3_contocf.Enabled = True
        Me.mi3_contocf.FieldName = "mi3_contocf"
        Me.mi3_contocf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi3_contocf.Name = "mi3_contocf"
        Me.mi3_contocf.Visible = True
        Me.mi3_contocf.VisibleIndex = 3
        '
        'xx3_contocf
        '
        Me.xx3_contocf.AppearanceCell.Options.UseBackColor = True
        Me.xx3_contocf.AppearanceCell.Options.UseTextOptions = True
        Me.xx3_contocf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx3_contocf.Caption = "Descr. conto"
        Me.xx3_contocf.Enabled = True
        Me.xx3_contocf.FieldName = "xx3_contocf"
        Me.xx3_contocf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx3_contocf.Name = "xx3_contocf"
        Me.xx3_contocf.Visible = True
        Me.xx3_contocf.VisibleIndex = 4
        '
        'mi3_causale
        '
        Me.mi3_causale.AppearanceCell.Options.UseBackColor = True
        Me.mi3_causale.AppearanceCell.Options.UseTextOptions = True
        Me.mi3_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi3_causale.Caption = "Causale"
        Me.mi3_causale.Enabled = True
        Me.mi3_causale.FieldName = "mi3_causale"
        Me.mi3_causale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi3_causale.Name = "mi3_causale"
        Me.mi3_causale.Visible = True
        Me.mi3_causale.VisibleIndex = 5
        '
        'xx3_causale
        '
        Me.xx3_causale.AppearanceCell.Options.UseBackColor = True
        Me.xx3_causale.AppearanceCell.Options.UseTextOptions = True
        Me.xx3_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx3_causale.Caption = "Descr. causale"
        Me.xx3_causale.Enabled = True
        Me.xx3_causale.FieldName = "xx3_causale"
        Me.xx3_causale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx3_causale.Name = "xx3_causale"
        Me.xx3_causale.Visible = True
        Me.xx3_causale.VisibleIndex = 6
        '
        'mi3_tregiva
        '
        Me.mi3_tregiva.AppearanceCell.Options.UseBackColor = True
        Me.mi3_tregiva.AppearanceCell.Options.UseTextOptions = True
        Me.mi3_tregiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi3_tregiva.Caption = "Tipo reg. IVA"
        Me.mi3_tregiva.Enabled = True
        Me.mi3_tregiva.FieldName = "mi3_tregiva"
        Me.mi3_tregiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi3_tregiva.Name = "mi3_tregiva"
        Me.mi3_tregiva.Visible = True
        Me.mi3_tregiva.VisibleIndex = 7
        '
        'mi3_nregiva
        '
        Me.mi3_nregiva.AppearanceCell.Options.UseBackColor = True
        Me.mi3_nregiva.AppearanceCell.Options.UseTextOptions = True
        Me.mi3_nregiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi3_nregiva.Caption = "Num. registro IVA"
        Me.mi3_nregiva.Enabled = True
        Me.mi3_nregiva.FieldName = "mi3_nregiva"
        Me.mi3_nregiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi3_nregiva.Name = "mi3_nregiva"
        Me.mi3_nregiva.Visible = True
        Me.mi3_nregiva.VisibleIndex = 8
        '
        'mi3_imponib
        '
        Me.mi3_imponib.AppearanceCell.Options.UseBackColor = True
        Me.mi3_imponib.AppearanceCell.Options.UseTextOptions = True
        Me.mi3_imponib.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi3_imponib.Caption = "Imponibile"
        Me.mi3_imponib.Enabled = True
        Me.mi3_imponib.FieldName = "mi3_imponib"
        Me.mi3_imponib.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi3_imponib.Name = "mi3_imponib"
        Me.mi3_imponib.Visible = True
        Me.mi3_imponib.VisibleIndex = 9
        '
        'xx3_mesecomiva
        '
        Me.xx3_mesecomiva.AppearanceCell.Options.UseBackColor = True
        Me.xx3_mesecomiva.AppearanceCell.Options.UseTextOptions = True
        Me.xx3_mesecomiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx3_mesecomiva.Caption = "Mese competenza"
        Me.xx3_mesecomiva.Enabled = True
        Me.xx3_mesecomiva.FieldName = "xx3_mesecomiva"
        Me.xx3_mesecomiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx3_mesecomiva.Name = "xx3_mesecomiva"
        Me.xx3_mesecomiva.Visible = True
        Me.xx3_mesecomiva.VisibleIndex = 10
        '
        'mi3_dtcomiva
        '
        Me.mi3_dtcomiva.AppearanceCell.Options.UseBackColor = True
        Me.mi3_dtcomiva.AppearanceCell.Options.UseTextOptions = True
        Me.mi3_dtcomiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi3_dtcomiva.Caption = "Data comp. IVA"
        Me.mi3_dtcomiva.Enabled = True
        Me.mi3_dtcomiva.FieldName = "mi3_dtcomiva"
        Me.mi3_dtcomiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi3_dtcomiva.Name = "mi3_dtcomiva"
        Me.mi3_dtcomiva.Visible = True
        Me.mi3_dtcomiva.VisibleIndex = 11
        '
        'mi3_importo
        '
        Me.mi3_importo.AppearanceCell.Options.UseBackColor = True
        Me.mi3_importo.AppearanceCell.Options.UseTextOptions = True
        Me.mi3_importo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi3_importo.Caption = "IVA"
        Me.mi3_importo.Enabled = True
        Me.mi3_importo.FieldName = "mi3_importo"
        Me.mi3_importo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi3_importo.Name = "mi3_importo"
        Me.mi3_importo.Visible = True
        Me.mi3_importo.VisibleIndex = 12
        '
        'mi3_codiva
        '
        Me.mi3_codiva.AppearanceCell.Options.UseBackColor = True
        Me.mi3_codiva.AppearanceCell.Options.UseTextOptions = True
        Me.mi3_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi3_codiva.Caption = "Cod. IVA"
        Me.mi3_codiva.Enabled = True
        Me.mi3_codiva.FieldName = "mi3_codiva"
        Me.mi3_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi3_codiva.Name = "mi3_codiva"
        Me.mi3_codiva.Visible = True
        Me.mi3_codiva.VisibleIndex = 13
        '
        'xx3_codiva
        '
        Me.xx3_codiva.AppearanceCell.Options.UseBackColor = True
        Me.xx3_codiva.AppearanceCell.Options.UseTextOptions = True
        Me.xx3_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx3_codiva.Caption = "Descr. IVA"
        Me.xx3_codiva.Enabled = True
        Me.xx3_codiva.FieldName = "xx3_codiva"
        Me.xx3_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx3_codiva.Name = "xx3_codiva"
        Me.xx3_codiva.Visible = True
        Me.xx3_codiva.VisibleIndex = 14
        '
        'xx3_regesclusa
        '
        Me.xx3_regesclusa.AppearanceCell.Options.UseBackColor = True
        Me.xx3_regesclusa.AppearanceCell.Options.UseTextOptions = True
        Me.xx3_regesclusa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx3_regesclusa.Caption = "Reg. esclusa"
        Me.xx3_regesclusa.Enabled = True
        Me.xx3_regesclusa.FieldName = "xx3_regesclusa"
        Me.xx3_regesclusa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx3_regesclusa.Name = "xx3_regesclusa"
        Me.xx3_regesclusa.Visible = True
        Me.xx3_regesclusa.VisibleIndex = 15
        '
        'pageOpAtt
        '
        Me.pageOpAtt.AllowDrop = True
        Me.pageOpAtt.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.pageOpAtt.Appearance.Header.Options.UseFont = True
        Me.pageOpAtt.Controls.Add(Me.fmVp2)
        Me.pageOpAtt.Enable = True
        Me.pageOpAtt.Name = "pageOpAtt"
        Me.pageOpAtt.Size = New System.Drawing.Size(678, 278)
        Me.pageOpAtt.Text = "Operazioni attive"
        '
        'fmVp2
        '
        Me.fmVp2.AllowDrop = True
        Me.fmVp2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmVp2.Appearance.Options.UseBackColor = True
        Me.fmVp2.Controls.Add(Me.grVp2)
        Me.fmVp2.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmVp2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmVp2.Location = New System.Drawing.Point(0, 0)
        Me.fmVp2.Name = "fmVp2"
        Me.fmVp2.ShowCaption = False
        Me.fmVp2.Size = New System.Drawing.Size(678, 278)
        Me.fmVp2.Text = "NTSGROUPBOX1"
        '
        'grVp2
        '
        Me.grVp2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grVp2.Location = New System.Drawing.Point(2, 2)
        Me.grVp2.MainView = Me.grvVp2
        Me.grVp2.Name = "grVp2"
        Me.grVp2.Size = New System.Drawing.Size(674, 274)
        Me.grVp2.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvVp2, Me.NtsGridView1})
        '
        'grvVp2
        '
        Me.grvVp2.ActiveFilterEnabled = False
        Me.grvVp2.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvVp2.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvVp2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx2_mesereg, Me.mi2_datreg, Me.mi2_numreg, Me.mi2_contocf, Me.xx2_contocf, Me.mi2_causale, Me.xx2_causale, Me.mi2_tregiva, Me.mi2_nregiva, Me.mi2_imponib, Me.xx2_mesecomiva, Me.mi2_dtcomiva, Me.mi2_importo, Me.mi2_codiva, Me.xx2_codiva, Me.xx2_regesclusa})
        Me.grvVp2.Enabled = True
        Me.grvVp2.GridControl = Me.grVp2
        Me.grvVp2.Name = "grvVp2"
        Me.grvVp2.OptionsCustomization.AllowRowSizing = True
        Me.grvVp2.OptionsFilter.AllowFilterEditor = False
        Me.grvVp2.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvVp2.OptionsNavigation.UseTabKey = False
        Me.grvVp2.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvVp2.OptionsView.ColumnAutoWidth = False
        Me.grvVp2.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvVp2.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvVp2.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvVp2.OptionsView.ShowGroupPanel = False
        '
        'xx2_mesereg
        '
        Me.xx2_mesereg.AppearanceCell.Options.UseBackColor = True
        Me.xx2_mesereg.AppearanceCell.Options.UseTextOptions = True
        Me.xx2_mesereg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx2_mesereg.Caption = "Mese registr."
        Me.xx2_mesereg.Enabled = True
        Me.xx2_mesereg.FieldName = "xx2_mesereg"
        Me.xx2_mesereg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx2_mesereg.Name = "xx2_mesereg"
        Me.xx2_mesereg.Visible = True
        Me.xx2_mesereg.VisibleIndex = 0
        '
        'mi2_datreg
        '
        Me.mi2_datreg.AppearanceCell.Options.UseBackColor = True
        Me.mi2_datreg.AppearanceCell.Options.UseTextOptions = True
        Me.mi2_datreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi2_datreg.Caption = "Data reg."
        Me.mi2_datreg.Enabled = True
        Me.mi2_datreg.FieldName = "mi2_datreg"
        Me.mi2_datreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi2_datreg.Name = "mi2_datreg"
        Me.mi2_datreg.Visible = True
        Me.mi2_datreg.VisibleIndex = 1
        '
        'mi2_numreg
        '
        Me.mi2_numreg.AppearanceCell.Options.UseBackColor = True
        Me.mi2_numreg.AppearanceCell.Options.UseTextOptions = True
        Me.mi2_numreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi2_numreg.Caption = "Num. reg."
        Me.mi2_numreg.Enabled = True
        Me.mi2_numreg.FieldName = "mi2_numreg"
        Me.mi2_numreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi2_numreg.Name = "mi2_numreg"
        Me.mi2_numreg.Visible = True
        Me.mi2_numreg.VisibleIndex = 2
        '
        'mi2_contocf
        '
        Me.mi2_contocf.AppearanceCell.Options.UseBackColor = True
        Me.mi2_contocf.AppearanceCell.Options.UseTextOptions = True
        Me.mi2_contocf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi2_contocf.Caption = "Cod. conto"
        Me.mi2_contocf.Enabled = True
        Me.mi2_contocf.FieldName = "mi2_contocf"
        Me.mi2_contocf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi2_contocf.Name = "mi2_contocf"
        Me.mi2_contocf.Visible = True
        Me.mi2_contocf.VisibleIndex = 3
        '
        'xx2_contocf
        '
        Me.xx2_contocf.AppearanceCell.Options.UseBackColor = True
        Me.xx2_contocf.AppearanceCell.Options.UseTextOptions = True
        Me.xx2_contocf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx2_contocf.Caption = "Descr. conto"
        Me.xx2_contocf.Enabled = True
        Me.xx2_contocf.FieldName = "xx2_contocf"
        Me.xx2_contocf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx2_contocf.Name = "xx2_contocf"
        Me.xx2_contocf.Visible = True
        Me.xx2_contocf.VisibleIndex = 4
        '
        'mi2_causale
        '
        Me.mi2_causale.AppearanceCell.Options.UseBackColor = True
        Me.mi2_causale.AppearanceCell.Options.UseTextOptions = True
        Me.mi2_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi2_causale.Caption = "Causale"
        Me.mi2_causale.Enabled = True
        Me.mi2_causale.FieldName = "mi2_causale"
        Me.mi2_causale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi2_causale.Name = "mi2_causale"
        Me.mi2_causale.Visible = True
        Me.mi2_causale.VisibleIndex = 5
        '
        'xx2_causale
        '
        Me.xx2_causale.AppearanceCell.Options.UseBackColor = True
        Me.xx2_causale.AppearanceCell.Options.UseTextOptions = True
        Me.xx2_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx2_causale.Caption = "Descr. causale"
        Me.xx2_causale.Enabled = True
        Me.xx2_causale.FieldName = "xx2_causale"
        Me.xx2_causale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx2_causale.Name = "xx2_causale"
        Me.xx2_causale.Visible = True
        Me.xx2_causale.VisibleIndex = 6
        '
        'mi2_tregiva
        '
        Me.mi2_tregiva.AppearanceCell.Options.UseBackColor = True
        Me.mi2_tregiva.AppearanceCell.Options.UseTextOptions = True
        Me.mi2_tregiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi2_tregiva.Caption = "Tipo reg. IVA"
        Me.mi2_tregiva.Enabled = True
        Me.mi2_tregiva.FieldName = "mi2_tregiva"
        Me.mi2_tregiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi2_tregiva.Name = "mi2_tregiva"
        Me.mi2_tregiva.Visible = True
        Me.mi2_tregiva.VisibleIndex = 7
        '
        'mi2_nregiva
        '
        Me.mi2_nregiva.AppearanceCell.Options.UseBackColor = True
        Me.mi2_nregiva.AppearanceCell.Options.UseTextOptions = True
        Me.mi2_nregiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi2_nregiva.Caption = "Num. registro IVA"
        Me.mi2_nregiva.Enabled = True
        Me.mi2_nregiva.FieldName = "mi2_nregiva"
        Me.mi2_nregiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi2_nregiva.Name = "mi2_nregiva"
        Me.mi2_nregiva.Visible = True
        Me.mi2_nregiva.VisibleIndex = 8
        '
        'mi2_imponib
        '
        Me.mi2_imponib.AppearanceCell.Options.UseBackColor = True
        Me.mi2_imponib.AppearanceCell.Options.UseTextOptions = True
        Me.mi2_imponib.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi2_imponib.Caption = "Imponibile"
        Me.mi2_imponib.Enabled = True
        Me.mi2_imponib.FieldName = "mi2_imponib"
        Me.mi2_imponib.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi2_imponib.Name = "mi2_imponib"
        Me.mi2_imponib.Visible = True
        Me.mi2_imponib.VisibleIndex = 9
        '
        'xx2_mesecomiva
        '
        Me.xx2_mesecomiva.AppearanceCell.Options.UseBackColor = True
        Me.xx2_mesecomiva.AppearanceCell.Options.UseTextOptions = True
        Me.xx2_mesecomiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx2_mesecomiva.Caption = "Mese competenza"
        Me.xx2_mesecomiva.Enabled = True
        Me.xx2_mesecomiva.FieldName = "xx2_mesecomiva"
        Me.xx2_mesecomiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx2_mesecomiva.Name = "xx2_mesecomiva"
        Me.xx2_mesecomiva.Visible = True
        Me.xx2_mesecomiva.VisibleIndex = 10
        '
        'mi2_dtcomiva
        '
        Me.mi2_dtcomiva.AppearanceCell.Options.UseBackColor = True
        Me.mi2_dtcomiva.AppearanceCell.Options.UseTextOptions = True
        Me.mi2_dtcomiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi2_dtcomiva.Caption = "Data comp. IVA"
        Me.mi2_dtcomiva.Enabled = True
        Me.mi2_dtcomiva.FieldName = "mi2_dtcomiva"
        Me.mi2_dtcomiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi2_dtcomiva.Name = "mi2_dtcomiva"
        Me.mi2_dtcomiva.Visible = True
        Me.mi2_dtcomiva.VisibleIndex = 11
        '
        'mi2_importo
        '
        Me.mi2_importo.AppearanceCell.Options.UseBackColor = True
        Me.mi2_importo.AppearanceCell.Options.UseTextOptions = True
        Me.mi2_importo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi2_importo.Caption = "IVA"
        Me.mi2_importo.Enabled = True
        Me.mi2_importo.FieldName = "mi2_importo"
        Me.mi2_importo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi2_importo.Name = "mi2_importo"
        Me.mi2_importo.Visible = True
        Me.mi2_importo.VisibleIndex = 12
        '
        'mi2_codiva
        '
        Me.mi2_codiva.AppearanceCell.Options.UseBackColor = True
        Me.mi2_codiva.AppearanceCell.Options.UseTextOptions = True
        Me.mi2_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi2_codiva.Caption = "Cod. IVA"
        Me.mi2_codiva.Enabled = True
        Me.mi2_codiva.FieldName = "mi2_codiva"
        Me.mi2_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi2_codiva.Name = "mi2_codiva"
        Me.mi2_codiva.Visible = True
        Me.mi2_codiva.VisibleIndex = 13
        '
        'xx2_codiva
        '
        Me.xx2_codiva.AppearanceCell.Options.UseBackColor = True
        Me.xx2_codiva.AppearanceCell.Options.UseTextOptions = True
        Me.xx2_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx2_codiva.Caption = "Descr. IVA"
        Me.xx2_codiva.Enabled = True
        Me.xx2_codiva.FieldName = "xx2_codiva"
        Me.xx2_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx2_codiva.Name = "xx2_codiva"
        Me.xx2_codiva.Visible = True
        Me.xx2_codiva.VisibleIndex = 14
        '
        'xx2_regesclusa
        '
        Me.xx2_regesclusa.AppearanceCell.Options.UseBackColor = True
        Me.xx2_regesclusa.AppearanceCell.Options.UseTextOptions = True
        Me.xx2_regesclusa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx2_regesclusa.Caption = "Reg. esclusa"
        Me.xx2_regesclusa.Enabled = True
        Me.xx2_regesclusa.FieldName = "xx2_regesclusa"
        Me.xx2_regesclusa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx2_regesclusa.Name = "xx2_regesclusa"
        Me.xx2_regesclusa.Visible = True
        Me.xx2_regesclusa.VisibleIndex = 15
        '
        'NtsGridView1
        '
        Me.NtsGridView1.Enabled = True
        Me.NtsGridView1.GridControl = Me.grVp2
        Me.NtsGridView1.Name = "NtsGridView1"
        Me.NtsGridView1.OptionsCustomization.AllowRowSizing = True
        Me.NtsGridView1.OptionsNavigation.EnterMoveNextColumn = True
        Me.NtsGridView1.OptionsNavigation.UseTabKey = False
        Me.NtsGridView1.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.NtsGridView1.OptionsView.ColumnAutoWidth = False
        Me.NtsGridView1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.NtsGridView1.OptionsView.ShowGroupPanel = False
        '
        'pageLiqui
        '
        Me.pageLiqui.AllowDrop = True
        Me.pageLiqui.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.pageLiqui.Appearance.Header.Options.UseFont = True
        Me.pageLiqui.Controls.Add(Me.fmLiqi)
        Me.pageLiqui.Enable = True
        Me.pageLiqui.Name = "pageLiqui"
        Me.pageLiqui.Size = New System.Drawing.Size(678, 278)
        Me.pageLiqui.Text = "Liquidazione"
        '
        'fmLiqi
        '
        Me.fmLiqi.AllowDrop = True
        Me.fmLiqi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmLiqi.Appearance.Options.UseBackColor = True
        Me.fmLiqi.Controls.Add(Me.grLiqi)
        Me.fmLiqi.Controls.Add(Me.pnBottom)
        Me.fmLiqi.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmLiqi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmLiqi.Location = New System.Drawing.Point(0, 0)
        Me.fmLiqi.Name = "fmLiqi"
        Me.fmLiqi.ShowCaption = False
        Me.fmLiqi.Size = New System.Drawing.Size(678, 278)
        Me.fmLiqi.Text = "NTSGROUPBOX2"
        '
        'grLiqi
        '
        Me.grLiqi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grLiqi.Location = New System.Drawing.Point(2, 2)
        Me.grLiqi.MainView = Me.grvLiqi
        Me.grLiqi.MenuManager = Me.NtsBarManager1
        Me.grLiqi.Name = "grLiqi"
        Me.grLiqi.Size = New System.Drawing.Size(674, 182)
        Me.grLiqi.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvLiqi})
        '
        'grvLiqi
        '
        Me.grvLiqi.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_lipeanno, Me.tb_lipemese, Me.xx_trimestre, Me.tb_totivadov, Me.tb_ivaautoue, Me.tb_totivsosp, Me.tb_ivasplitacq, Me.tb_interessi, Me.xx_ivaesig, Me.tb_totivaded, Me.tb_totivaindes, Me.tb_totivsospacq, Me.xx_ivadetr})
        Me.grvLiqi.Enabled = True
        Me.grvLiqi.GridControl = Me.grLiqi
        Me.grvLiqi.Name = "grvLiqi"
        Me.grvLiqi.OptionsCustomization.AllowRowSizing = True
        Me.grvLiqi.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvLiqi.OptionsNavigation.UseTabKey = False
        Me.grvLiqi.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvLiqi.OptionsView.ColumnAutoWidth = False
        Me.grvLiqi.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvLiqi.OptionsView.ShowGroupPanel = False
        '
        'tb_lipeanno
        '
        Me.tb_lipeanno.AppearanceCell.Options.UseBackColor = True
        Me.tb_lipeanno.AppearanceCell.Options.UseTextOptions = True
        Me.tb_lipeanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_lipeanno.Caption = "Anno"
        Me.tb_lipeanno.Enabled = True
        Me.tb_lipeanno.FieldName = "tb_lipeanno"
        Me.tb_lipeanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_lipeanno.Name = "tb_lipeanno"
        Me.tb_lipeanno.Visible = True
        Me.tb_lipeanno.VisibleIndex = 0
        '
        'tb_lipemese
        '
        Me.tb_lipemese.AppearanceCell.Options.UseBackColor = True
        Me.tb_lipemese.AppearanceCell.Options.UseTextOptions = True
        Me.tb_lipemese.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_lipemese.Caption = "Mese"
        Me.tb_lipemese.Enabled = True
        Me.tb_lipemese.FieldName = "tb_lipemese"
        Me.tb_lipemese.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_lipemese.Name = "tb_lipemese"
        Me.tb_lipemese.Visible = True
        Me.tb_lipemese.VisibleIndex = 1
        '
        'xx_trimestre
        '
        Me.xx_trimestre.AppearanceCell.Options.UseBackColor = True
        Me.xx_trimestre.AppearanceCell.Options.UseTextOptions = True
        Me.xx_trimestre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_trimestre.Caption = "Trimestre"
        Me.xx_trimestre.Enabled = True
        Me.xx_trimestre.FieldName = "xx_trimestre"
        Me.xx_trimestre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_trimestre.Name = "xx_trimestre"
        Me.xx_trimestre.Visible = True
        Me.xx_trimestre.VisibleIndex = 2
        '
        'tb_totivadov
        '
        Me.tb_totivadov.AppearanceCell.Options.UseBackColor = True
        Me.tb_totivadov.AppearanceCell.Options.UseTextOptions = True
        Me.tb_totivadov.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_totivadov.Caption = "IVA vendite"
        Me.tb_totivadov.Enabled = True
        Me.tb_totivadov.FieldName = "tb_totivadov"
        Me.tb_totivadov.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_totivadov.Name = "tb_totivadov"
        Me.tb_totivadov.Visible = True
        Me.tb_totivadov.VisibleIndex = 3
        '
        'tb_ivaautoue
        '
        Me.tb_ivaautoue.AppearanceCell.Options.UseBackColor = True
        Me.tb_ivaautoue.AppearanceCell.Options.UseTextOptions = True
        Me.tb_ivaautoue.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_ivaautoue.Caption = "IVA split payment"
        Me.tb_ivaautoue.Enabled = True
        Me.tb_ivaautoue.FieldName = "tb_ivaautoue"
        Me.tb_ivaautoue.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_ivaautoue.Name = "tb_ivaautoue"
        Me.tb_ivaautoue.Visible = True
        Me.tb_ivaautoue.VisibleIndex = 4
        '
        'tb_totivsosp
        '
        Me.tb_totivsosp.AppearanceCell.Options.UseBackColor = True
        Me.tb_totivsosp.AppearanceCell.Options.UseTextOptions = True
        Me.tb_totivsosp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_totivsosp.Caption = "IVA in sospeso su vendite"
        Me.tb_totivsosp.Enabled = True
        Me.tb_totivsosp.FieldName = "tb_totivsosp"
        Me.tb_totivsosp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_totivsosp.Name = "tb_totivsosp"
        Me.tb_totivsosp.Visible = True
        Me.tb_totivsosp.VisibleIndex = 5
        '
        'tb_ivasplitacq
        '
        Me.tb_ivasplitacq.AppearanceCell.Options.UseBackColor = True
        Me.tb_ivasplitacq.AppearanceCell.Options.UseTextOptions = True
        Me.tb_ivasplitacq.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_ivasplitacq.Caption = "IVA split payment acquisti"
        Me.tb_ivasplitacq.Enabled = True
        Me.tb_ivasplitacq.FieldName = "tb_ivasplitacq"
        Me.tb_ivasplitacq.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_ivasplitacq.Name = "tb_ivasplitacq"
        Me.tb_ivasplitacq.Visible = True
        Me.tb_ivasplitacq.VisibleIndex = 6
        '
        'tb_interessi
        '
        Me.tb_interessi.AppearanceCell.Options.UseBackColor = True
        Me.tb_interessi.AppearanceCell.Options.UseTextOptions = True
        Me.tb_interessi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_interessi.Caption = "Interessi"
        Me.tb_interessi.Enabled = True
        Me.tb_interessi.FieldName = "tb_interessi"
        Me.tb_interessi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_interessi.Name = "tb_interessi"
        Me.tb_interessi.Visible = True
        Me.tb_interessi.VisibleIndex = 7
        '
        'xx_ivaesig
        '
        Me.xx_ivaesig.AppearanceCell.Options.UseBackColor = True
        Me.xx_ivaesig.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ivaesig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_ivaesig.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.xx_ivaesig.AppearanceHeader.Options.UseFont = True
        Me.xx_ivaesig.Caption = "IVA ESIGIBILE"
        Me.xx_ivaesig.Enabled = True
        Me.xx_ivaesig.FieldName = "xx_ivaesig"
        Me.xx_ivaesig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ivaesig.Name = "xx_ivaesig"
        Me.xx_ivaesig.Visible = True
        Me.xx_ivaesig.VisibleIndex = 8
        '
        'tb_totivaded
        '
        Me.tb_totivaded.AppearanceCell.Options.UseBackColor = True
        Me.tb_totivaded.AppearanceCell.Options.UseTextOptions = True
        Me.tb_totivaded.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_totivaded.Caption = "IVA detraibile"
        Me.tb_totivaded.Enabled = True
        Me.tb_totivaded.FieldName = "tb_totivaded"
        Me.tb_totivaded.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_totivaded.Name = "tb_totivaded"
        Me.tb_totivaded.Visible = True
        Me.tb_totivaded.VisibleIndex = 9
        '
        'tb_totivaindes
        '
        Me.tb_totivaindes.AppearanceCell.Options.UseBackColor = True
        Me.tb_totivaindes.AppearanceCell.Options.UseTextOptions = True
        Me.tb_totivaindes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_totivaindes.Caption = "IVA inded. su op. esenti"
        Me.tb_totivaindes.Enabled = True
        Me.tb_totivaindes.FieldName = "tb_totivaindes"
        Me.tb_totivaindes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_totivaindes.Name = "tb_totivaindes"
        Me.tb_totivaindes.Visible = True
        Me.tb_totivaindes.VisibleIndex = 10
        '
        'tb_totivsospacq
        '
        Me.tb_totivsospacq.AppearanceCell.Options.UseBackColor = True
        Me.tb_totivsospacq.AppearanceCell.Options.UseTextOptions = True
        Me.tb_totivsospacq.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_totivsospacq.Caption = "IVA in sospeso su acquisti"
        Me.tb_totivsospacq.Enabled = True
        Me.tb_totivsospacq.FieldName = "tb_totivsospacq"
        Me.tb_totivsospacq.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_totivsospacq.Name = "tb_totivsospacq"
        Me.tb_totivsospacq.Visible = True
        Me.tb_totivsospacq.VisibleIndex = 11
        '
        'xx_ivadetr
        '
        Me.xx_ivadetr.AppearanceCell.Options.UseBackColor = True
        Me.xx_ivadetr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ivadetr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_ivadetr.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.xx_ivadetr.AppearanceHeader.Options.UseFont = True
        Me.xx_ivadetr.Caption = "IVA DETRATTA"
        Me.xx_ivadetr.Enabled = True
        Me.xx_ivadetr.FieldName = "xx_ivadetr"
        Me.xx_ivadetr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ivadetr.Name = "xx_ivadetr"
        Me.xx_ivadetr.Visible = True
        Me.xx_ivadetr.VisibleIndex = 12
        '
        'pnBottom
        '
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.lbInfo)
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(2, 184)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.Size = New System.Drawing.Size(674, 92)
        '
        'lbInfo
        '
        Me.lbInfo.BackColor = System.Drawing.Color.Transparent
        Me.lbInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbInfo.Location = New System.Drawing.Point(0, 0)
        Me.lbInfo.Name = "lbInfo"
        Me.lbInfo.Size = New System.Drawing.Size(674, 92)
        Me.lbInfo.Text = resources.GetString("lbInfo.Text")
        '
        'FRMCTSTOT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 420)
        Me.Controls.Add(Me.tsStot)
        Me.Controls.Add(Me.pnTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMCTSTOT"
        Me.Text = "STAMPA CONTROLLO TOTALI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        CType(Me.ckIncludiArt15.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPeriodicita.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsStot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsStot.ResumeLayout(False)
        Me.pageOpPass.ResumeLayout(False)
        CType(Me.fmVp3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmVp3.ResumeLayout(False)
        CType(Me.grVp3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvVp3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageOpAtt.ResumeLayout(False)
        CType(Me.fmVp2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmVp2.ResumeLayout(False)
        CType(Me.grVp2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvVp2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageLiqui.ResumeLayout(False)
        CType(Me.fmLiqi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmLiqi.ResumeLayout(False)
        CType(Me.grLiqi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvLiqi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
