Partial Class FRMCTGEST
  Inherits SytaVan.FRM__CHIL
  
  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.  
  'Non modificarla nell'editor del codice.
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCTGEST))
    Me.pnGest = New SytaVan.NTSPanel()
    Me.pnFill = New SytaVan.NTSPanel()
    Me.pnRighe = New SytaVan.NTSPanel()
    Me.grRighe = New SytaVan.NTSGrid()
    Me.grvRighe = New SytaVan.NTSGridView()
    Me.ctr_modulo = New SytaVan.NTSGridColumn()
    Me.ctr_mese = New SytaVan.NTSGridColumn()
    Me.ctr_trimestre = New SytaVan.NTSGridColumn()
    Me.ctr_subforn = New SytaVan.NTSGridColumn()
    Me.ctr_eventiecc = New SytaVan.NTSGridColumn()
    Me.ctr_opstraor = New SytaVan.NTSGridColumn()
    Me.ctr_totoperatt = New SytaVan.NTSGridColumn()
    Me.ctr_totoperpass = New SytaVan.NTSGridColumn()
    Me.ctr_ivaesig = New SytaVan.NTSGridColumn()
    Me.ctr_ivadetr = New SytaVan.NTSGridColumn()
    Me.ctr_ivadovuta = New SytaVan.NTSGridColumn()
    Me.ctr_ivacred = New SytaVan.NTSGridColumn()
    Me.ctr_debprec = New SytaVan.NTSGridColumn()
    Me.ctr_credprec = New SytaVan.NTSGridColumn()
    Me.ctr_credannoprec = New SytaVan.NTSGridColumn()
    Me.ctr_versautoue = New SytaVan.NTSGridColumn()
    Me.ctr_credimposta = New SytaVan.NTSGridColumn()
    Me.ctr_interdov = New SytaVan.NTSGridColumn()
    Me.ctr_metodo = New SytaVan.NTSGridColumn()
    Me.ctr_accdov = New SytaVan.NTSGridColumn()
    Me.ctr_impvers = New SytaVan.NTSGridColumn()
    Me.ctr_impcred = New SytaVan.NTSGridColumn()
    Me.spSplitter = New SytaVan.NTSSplitter()
    Me.pnTestate = New SytaVan.NTSPanel()
    Me.grTestate = New SytaVan.NTSGrid()
    Me.grvTestate = New SytaVan.NTSGridView()
    Me.ctt_codfis = New SytaVan.NTSGridColumn()
    Me.ctt_annoimp = New SytaVan.NTSGridColumn()
    Me.ctt_pariva = New SytaVan.NTSGridColumn()
    Me.ctt_parivacontroll = New SytaVan.NTSGridColumn()
    Me.ctt_ultmese = New SytaVan.NTSGridColumn()
    Me.ctt_liqgruppo = New SytaVan.NTSGridColumn()
    Me.ctt_codfisdich = New SytaVan.NTSGridColumn()
    Me.ctt_codcarica = New SytaVan.NTSGridColumn()
    Me.ctt_codfissoc = New SytaVan.NTSGridColumn()
    Me.ctt_firmadich = New SytaVan.NTSGridColumn()
    Me.ctt_codfisinter = New SytaVan.NTSGridColumn()
    Me.ctt_imppres = New SytaVan.NTSGridColumn()
    Me.ctt_dataimp = New SytaVan.NTSGridColumn()
    Me.ctt_firmainter = New SytaVan.NTSGridColumn()
    Me.ctt_idsoftware = New SytaVan.NTSGridColumn()
    Me.ctt_note = New SytaVan.NTSGridColumn()
    Me.pnTop = New SytaVan.NTSPanel()
    Me.edCtt_nomefile = New SytaVan.NTSTextBoxStr()
    Me.ckCtt_prodef = New SytaVan.NTSCheckBox()
    Me.lbNomeFile = New SytaVan.NTSLabel()
    Me.edCtt_descr = New SytaVan.NTSTextBoxStr()
    Me.lbCtt_descr = New SytaVan.NTSLabel()
    Me.lbAnno = New SytaVan.NTSLabel()
    Me.lbElaborazione = New SytaVan.NTSLabel()
    Me.pnLiveUpdate = New SytaVan.NTSPanel()
    Me.cmdUpdate = New SytaVan.NTSButton()
    Me.cmdDoc = New SytaVan.NTSButton()
    Me.lbAgg = New SytaVan.NTSLabel()
    Me.pnVersion = New SytaVan.NTSPanel()
    Me.lbVersion = New SytaVan.NTSLabel()
    Me.NtsBarManager1 = New SytaVan.NTSBarManager()
    Me.tlbMain = New SytaVan.NTSBar()
    Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
    Me.tlbApri = New SytaVan.NTSBarButtonItem()
    Me.tlbSalva = New SytaVan.NTSBarButtonItem()
    Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
    Me.tlbCancella = New SytaVan.NTSBarButtonItem()
    Me.tlbRecordNuovo = New SytaVan.NTSBarButtonItem()
    Me.tlbRecordRipristina = New SytaVan.NTSBarButtonItem()
    Me.tlbRecordCancella = New SytaVan.NTSBarButtonItem()
    Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
    Me.tlbStampaControlloTotali = New SytaVan.NTSBarMenuItem()
    Me.tlbVisParam = New SytaVan.NTSBarMenuItem()
    Me.tlbZoom = New SytaVan.NTSBarButtonItem()
    Me.tlbGeneraXml = New SytaVan.NTSBarButtonItem()
    Me.tlbGeneraPdf = New SytaVan.NTSBarButtonItem()
    Me.tlbGuida = New SytaVan.NTSBarButtonItem()
    Me.tlbEsci = New SytaVan.NTSBarButtonItem()
    Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
    Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
    Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
    Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
    CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnGest, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnGest.SuspendLayout()
    CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnFill.SuspendLayout()
    CType(Me.pnRighe, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnRighe.SuspendLayout()
    CType(Me.grRighe, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnTestate, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnTestate.SuspendLayout()
    CType(Me.grTestate, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvTestate, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnTop.SuspendLayout()
    CType(Me.edCtt_nomefile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckCtt_prodef.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edCtt_descr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnLiveUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnLiveUpdate.SuspendLayout()
    CType(Me.pnVersion, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnVersion.SuspendLayout()
    CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'pnGest
    '
    Me.pnGest.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnGest.Appearance.Options.UseBackColor = True
    Me.pnGest.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnGest.Controls.Add(Me.pnFill)
    Me.pnGest.Controls.Add(Me.pnTop)
    Me.pnGest.Controls.Add(Me.pnLiveUpdate)
    Me.pnGest.Controls.Add(Me.pnVersion)
    Me.pnGest.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnGest.Location = New System.Drawing.Point(0, 35)
    Me.pnGest.Name = "pnGest"
    Me.pnGest.Size = New System.Drawing.Size(684, 346)
    '
    'pnFill
    '
    Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnFill.Appearance.Options.UseBackColor = True
    Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnFill.Controls.Add(Me.pnRighe)
    Me.pnFill.Controls.Add(Me.spSplitter)
    Me.pnFill.Controls.Add(Me.pnTestate)
    Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnFill.Location = New System.Drawing.Point(0, 56)
    Me.pnFill.Name = "pnFill"
    Me.pnFill.Size = New System.Drawing.Size(684, 162)
    '
    'pnRighe
    '
    Me.pnRighe.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnRighe.Appearance.Options.UseBackColor = True
    Me.pnRighe.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnRighe.Controls.Add(Me.grRighe)
    Me.pnRighe.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnRighe.Location = New System.Drawing.Point(0, 107)
    Me.pnRighe.Name = "pnRighe"
    Me.pnRighe.Size = New System.Drawing.Size(684, 55)
    '
    'grRighe
    '
    Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grRighe.Location = New System.Drawing.Point(0, 0)
    Me.grRighe.MainView = Me.grvRighe
    Me.grRighe.Name = "grRighe"
    Me.grRighe.Size = New System.Drawing.Size(684, 55)
    Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
    '
    'grvRighe
    '
    Me.grvRighe.ActiveFilterEnabled = False
    Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ctr_modulo, Me.ctr_mese, Me.ctr_trimestre, Me.ctr_subforn, Me.ctr_eventiecc, Me.ctr_opstraor, Me.ctr_totoperatt, Me.ctr_totoperpass, Me.ctr_ivaesig, Me.ctr_ivadetr, Me.ctr_ivadovuta, Me.ctr_ivacred, Me.ctr_debprec, Me.ctr_credprec, Me.ctr_credannoprec, Me.ctr_versautoue, Me.ctr_credimposta, Me.ctr_interdov, Me.ctr_metodo, Me.ctr_accdov, Me.ctr_impvers, Me.ctr_impcred})
    Me.grvRighe.Enabled = True
    Me.grvRighe.GridControl = Me.grRighe
    Me.grvRighe.Name = "grvRighe"
    Me.grvRighe.OptionsCustomization.AllowRowSizing = True
    Me.grvRighe.OptionsFilter.AllowFilterEditor = False
    Me.grvRighe.OptionsNavigation.EnterMoveNextColumn = True
    Me.grvRighe.OptionsNavigation.UseTabKey = False
    Me.grvRighe.OptionsSelection.EnableAppearanceFocusedRow = False
    Me.grvRighe.OptionsView.ColumnAutoWidth = False
    Me.grvRighe.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
    Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
    Me.grvRighe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
    Me.grvRighe.OptionsView.ShowGroupPanel = False
    '
    'ctr_modulo
    '
    Me.ctr_modulo.AppearanceCell.Options.UseBackColor = True
    Me.ctr_modulo.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_modulo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_modulo.Caption = "N° Modulo"
    Me.ctr_modulo.Enabled = False
    Me.ctr_modulo.FieldName = "ctr_modulo"
    Me.ctr_modulo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_modulo.Name = "ctr_modulo"
    Me.ctr_modulo.OptionsColumn.AllowEdit = False
    Me.ctr_modulo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_modulo.OptionsColumn.ReadOnly = True
    Me.ctr_modulo.OptionsFilter.AllowFilter = False
    Me.ctr_modulo.Visible = True
    Me.ctr_modulo.VisibleIndex = 0
    Me.ctr_modulo.Width = 65
    '
    'ctr_mese
    '
    Me.ctr_mese.AppearanceCell.Options.UseBackColor = True
    Me.ctr_mese.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_mese.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_mese.Caption = "Mese"
    Me.ctr_mese.Enabled = True
    Me.ctr_mese.FieldName = "ctr_mese"
    Me.ctr_mese.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_mese.Name = "ctr_mese"
    Me.ctr_mese.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_mese.OptionsFilter.AllowFilter = False
    Me.ctr_mese.Visible = True
    Me.ctr_mese.VisibleIndex = 1
    Me.ctr_mese.Width = 48
    '
    'ctr_trimestre
    '
    Me.ctr_trimestre.AppearanceCell.Options.UseBackColor = True
    Me.ctr_trimestre.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_trimestre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_trimestre.Caption = "Trimestre"
    Me.ctr_trimestre.Enabled = True
    Me.ctr_trimestre.FieldName = "ctr_trimestre"
    Me.ctr_trimestre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_trimestre.Name = "ctr_trimestre"
    Me.ctr_trimestre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_trimestre.OptionsFilter.AllowFilter = False
    Me.ctr_trimestre.Visible = True
    Me.ctr_trimestre.VisibleIndex = 2
    Me.ctr_trimestre.Width = 69
    '
    'ctr_subforn
    '
    Me.ctr_subforn.AppearanceCell.Options.UseBackColor = True
    Me.ctr_subforn.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_subforn.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_subforn.Caption = "Subfornitura"
    Me.ctr_subforn.Enabled = True
    Me.ctr_subforn.FieldName = "ctr_subforn"
    Me.ctr_subforn.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_subforn.Name = "ctr_subforn"
    Me.ctr_subforn.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_subforn.OptionsFilter.AllowFilter = False
    Me.ctr_subforn.Visible = True
    Me.ctr_subforn.VisibleIndex = 3
    '
    'ctr_eventiecc
    '
    Me.ctr_eventiecc.AppearanceCell.Options.UseBackColor = True
    Me.ctr_eventiecc.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_eventiecc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_eventiecc.Caption = "Eventi eccezionali"
    Me.ctr_eventiecc.Enabled = True
    Me.ctr_eventiecc.FieldName = "ctr_eventiecc"
    Me.ctr_eventiecc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_eventiecc.Name = "ctr_eventiecc"
    Me.ctr_eventiecc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_eventiecc.OptionsFilter.AllowFilter = False
    Me.ctr_eventiecc.Visible = True
    Me.ctr_eventiecc.VisibleIndex = 4
    Me.ctr_eventiecc.Width = 107
    '
    'ctr_opstraor
    '
    Me.ctr_opstraor.AppearanceCell.Options.UseBackColor = True
    Me.ctr_opstraor.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_opstraor.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_opstraor.Caption = "Operaz. straordinarie"
    Me.ctr_opstraor.Enabled = True
    Me.ctr_opstraor.FieldName = "ctr_opstraor"
    Me.ctr_opstraor.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_opstraor.Name = "ctr_opstraor"
    Me.ctr_opstraor.Visible = True
    Me.ctr_opstraor.VisibleIndex = 5
    '
    'ctr_totoperatt
    '
    Me.ctr_totoperatt.AppearanceCell.Options.UseBackColor = True
    Me.ctr_totoperatt.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_totoperatt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_totoperatt.Caption = "Tot. operazioni att. (VP2)"
    Me.ctr_totoperatt.Enabled = True
    Me.ctr_totoperatt.FieldName = "ctr_totoperatt"
    Me.ctr_totoperatt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_totoperatt.Name = "ctr_totoperatt"
    Me.ctr_totoperatt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_totoperatt.OptionsFilter.AllowFilter = False
    Me.ctr_totoperatt.Visible = True
    Me.ctr_totoperatt.VisibleIndex = 6
    Me.ctr_totoperatt.Width = 119
    '
    'ctr_totoperpass
    '
    Me.ctr_totoperpass.AppearanceCell.Options.UseBackColor = True
    Me.ctr_totoperpass.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_totoperpass.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_totoperpass.Caption = "Tot. operazioni pass. (VP3)"
    Me.ctr_totoperpass.Enabled = True
    Me.ctr_totoperpass.FieldName = "ctr_totoperpass"
    Me.ctr_totoperpass.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_totoperpass.Name = "ctr_totoperpass"
    Me.ctr_totoperpass.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_totoperpass.OptionsFilter.AllowFilter = False
    Me.ctr_totoperpass.Visible = True
    Me.ctr_totoperpass.VisibleIndex = 7
    Me.ctr_totoperpass.Width = 124
    '
    'ctr_ivaesig
    '
    Me.ctr_ivaesig.AppearanceCell.Options.UseBackColor = True
    Me.ctr_ivaesig.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_ivaesig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_ivaesig.Caption = "IVA esigibile (VP4)"
    Me.ctr_ivaesig.Enabled = True
    Me.ctr_ivaesig.FieldName = "ctr_ivaesig"
    Me.ctr_ivaesig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_ivaesig.Name = "ctr_ivaesig"
    Me.ctr_ivaesig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_ivaesig.OptionsFilter.AllowFilter = False
    Me.ctr_ivaesig.Visible = True
    Me.ctr_ivaesig.VisibleIndex = 8
    Me.ctr_ivaesig.Width = 101
    '
    'ctr_ivadetr
    '
    Me.ctr_ivadetr.AppearanceCell.Options.UseBackColor = True
    Me.ctr_ivadetr.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_ivadetr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_ivadetr.Caption = "IVA detraibile (VP5)"
    Me.ctr_ivadetr.Enabled = True
    Me.ctr_ivadetr.FieldName = "ctr_ivadetr"
    Me.ctr_ivadetr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_ivadetr.Name = "ctr_ivadetr"
    Me.ctr_ivadetr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_ivadetr.OptionsFilter.AllowFilter = False
    Me.ctr_ivadetr.Visible = True
    Me.ctr_ivadetr.VisibleIndex = 9
    Me.ctr_ivadetr.Width = 95
    '
    'ctr_ivadovuta
    '
    Me.ctr_ivadovuta.AppearanceCell.Options.UseBackColor = True
    Me.ctr_ivadovuta.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_ivadovuta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_ivadovuta.Caption = "IVA dovuta (VP6)"
    Me.ctr_ivadovuta.Enabled = False
    Me.ctr_ivadovuta.FieldName = "ctr_ivadovuta"
    Me.ctr_ivadovuta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_ivadovuta.Name = "ctr_ivadovuta"
    Me.ctr_ivadovuta.OptionsColumn.AllowEdit = False
    Me.ctr_ivadovuta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_ivadovuta.OptionsColumn.ReadOnly = True
    Me.ctr_ivadovuta.OptionsFilter.AllowFilter = False
    Me.ctr_ivadovuta.Visible = True
    Me.ctr_ivadovuta.VisibleIndex = 10
    Me.ctr_ivadovuta.Width = 110
    '
    'ctr_ivacred
    '
    Me.ctr_ivacred.AppearanceCell.Options.UseBackColor = True
    Me.ctr_ivacred.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_ivacred.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_ivacred.Caption = "IVA a credito (VP6)"
    Me.ctr_ivacred.Enabled = False
    Me.ctr_ivacred.FieldName = "ctr_ivacred"
    Me.ctr_ivacred.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_ivacred.Name = "ctr_ivacred"
    Me.ctr_ivacred.OptionsColumn.AllowEdit = False
    Me.ctr_ivacred.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_ivacred.OptionsColumn.ReadOnly = True
    Me.ctr_ivacred.OptionsFilter.AllowFilter = False
    Me.ctr_ivacred.Visible = True
    Me.ctr_ivacred.VisibleIndex = 11
    Me.ctr_ivacred.Width = 119
    '
    'ctr_debprec
    '
    Me.ctr_debprec.AppearanceCell.Options.UseBackColor = True
    Me.ctr_debprec.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_debprec.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_debprec.Caption = "Debito precedente (VP7)"
    Me.ctr_debprec.Enabled = True
    Me.ctr_debprec.FieldName = "ctr_debprec"
    Me.ctr_debprec.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_debprec.Name = "ctr_debprec"
    Me.ctr_debprec.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_debprec.OptionsFilter.AllowFilter = False
    Me.ctr_debprec.Visible = True
    Me.ctr_debprec.VisibleIndex = 12
    Me.ctr_debprec.Width = 119
    '
    'ctr_credprec
    '
    Me.ctr_credprec.AppearanceCell.Options.UseBackColor = True
    Me.ctr_credprec.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_credprec.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_credprec.Caption = "Credito precedente (VP8)"
    Me.ctr_credprec.Enabled = True
    Me.ctr_credprec.FieldName = "ctr_credprec"
    Me.ctr_credprec.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_credprec.Name = "ctr_credprec"
    Me.ctr_credprec.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_credprec.OptionsFilter.AllowFilter = False
    Me.ctr_credprec.Visible = True
    Me.ctr_credprec.VisibleIndex = 13
    Me.ctr_credprec.Width = 112
    '
    'ctr_credannoprec
    '
    Me.ctr_credannoprec.AppearanceCell.Options.UseBackColor = True
    Me.ctr_credannoprec.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_credannoprec.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_credannoprec.Caption = "Credito anno prec. (VP9)"
    Me.ctr_credannoprec.Enabled = True
    Me.ctr_credannoprec.FieldName = "ctr_credannoprec"
    Me.ctr_credannoprec.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_credannoprec.Name = "ctr_credannoprec"
    Me.ctr_credannoprec.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_credannoprec.OptionsFilter.AllowFilter = False
    Me.ctr_credannoprec.Visible = True
    Me.ctr_credannoprec.VisibleIndex = 14
    Me.ctr_credannoprec.Width = 132
    '
    'ctr_versautoue
    '
    Me.ctr_versautoue.AppearanceCell.Options.UseBackColor = True
    Me.ctr_versautoue.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_versautoue.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_versautoue.Caption = "Versamenti auto UE (VP10)"
    Me.ctr_versautoue.Enabled = True
    Me.ctr_versautoue.FieldName = "ctr_versautoue"
    Me.ctr_versautoue.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_versautoue.Name = "ctr_versautoue"
    Me.ctr_versautoue.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_versautoue.OptionsFilter.AllowFilter = False
    Me.ctr_versautoue.Visible = True
    Me.ctr_versautoue.VisibleIndex = 15
    Me.ctr_versautoue.Width = 126
    '
    'ctr_credimposta
    '
    Me.ctr_credimposta.AppearanceCell.Options.UseBackColor = True
    Me.ctr_credimposta.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_credimposta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_credimposta.Caption = "Crediti d'imposta (VP11)"
    Me.ctr_credimposta.Enabled = True
    Me.ctr_credimposta.FieldName = "ctr_credimposta"
    Me.ctr_credimposta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_credimposta.Name = "ctr_credimposta"
    Me.ctr_credimposta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_credimposta.OptionsFilter.AllowFilter = False
    Me.ctr_credimposta.Visible = True
    Me.ctr_credimposta.VisibleIndex = 16
    Me.ctr_credimposta.Width = 154
    '
    'ctr_interdov
    '
    Me.ctr_interdov.AppearanceCell.Options.UseBackColor = True
    Me.ctr_interdov.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_interdov.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_interdov.Caption = "Interessi dovuti (VP12)"
    Me.ctr_interdov.Enabled = True
    Me.ctr_interdov.FieldName = "ctr_interdov"
    Me.ctr_interdov.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_interdov.Name = "ctr_interdov"
    Me.ctr_interdov.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_interdov.OptionsFilter.AllowFilter = False
    Me.ctr_interdov.Visible = True
    Me.ctr_interdov.VisibleIndex = 17
    Me.ctr_interdov.Width = 138
    '
    'ctr_metodo
    '
    Me.ctr_metodo.AppearanceCell.Options.UseBackColor = True
    Me.ctr_metodo.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_metodo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_metodo.Caption = "Metodo acconto"
    Me.ctr_metodo.Enabled = True
    Me.ctr_metodo.FieldName = "ctr_metodo"
    Me.ctr_metodo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_metodo.Name = "ctr_metodo"
    Me.ctr_metodo.Visible = True
    Me.ctr_metodo.VisibleIndex = 18
    '
    'ctr_accdov
    '
    Me.ctr_accdov.AppearanceCell.Options.UseBackColor = True
    Me.ctr_accdov.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_accdov.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_accdov.Caption = "Acconto dovuto (VP13)"
    Me.ctr_accdov.Enabled = True
    Me.ctr_accdov.FieldName = "ctr_accdov"
    Me.ctr_accdov.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_accdov.Name = "ctr_accdov"
    Me.ctr_accdov.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_accdov.OptionsFilter.AllowFilter = False
    Me.ctr_accdov.Visible = True
    Me.ctr_accdov.VisibleIndex = 19
    Me.ctr_accdov.Width = 140
    '
    'ctr_impvers
    '
    Me.ctr_impvers.AppearanceCell.Options.UseBackColor = True
    Me.ctr_impvers.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_impvers.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_impvers.Caption = "Importo da versare (VP14)"
    Me.ctr_impvers.Enabled = True
    Me.ctr_impvers.FieldName = "ctr_impvers"
    Me.ctr_impvers.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_impvers.Name = "ctr_impvers"
    Me.ctr_impvers.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_impvers.OptionsFilter.AllowFilter = False
    Me.ctr_impvers.Visible = True
    Me.ctr_impvers.VisibleIndex = 20
    Me.ctr_impvers.Width = 148
    '
    'ctr_impcred
    '
    Me.ctr_impcred.AppearanceCell.Options.UseBackColor = True
    Me.ctr_impcred.AppearanceCell.Options.UseTextOptions = True
    Me.ctr_impcred.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctr_impcred.Caption = "Importo a credito (VP14)"
    Me.ctr_impcred.Enabled = True
    Me.ctr_impcred.FieldName = "ctr_impcred"
    Me.ctr_impcred.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctr_impcred.Name = "ctr_impcred"
    Me.ctr_impcred.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctr_impcred.OptionsFilter.AllowFilter = False
    Me.ctr_impcred.Visible = True
    Me.ctr_impcred.VisibleIndex = 21
    Me.ctr_impcred.Width = 147
    '
    'spSplitter
    '
    Me.spSplitter.Dock = System.Windows.Forms.DockStyle.Top
    Me.spSplitter.Location = New System.Drawing.Point(0, 103)
    Me.spSplitter.Name = "spSplitter"
    Me.spSplitter.Size = New System.Drawing.Size(684, 4)
    Me.spSplitter.TabIndex = 5
    Me.spSplitter.TabStop = False
    '
    'pnTestate
    '
    Me.pnTestate.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnTestate.Appearance.Options.UseBackColor = True
    Me.pnTestate.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnTestate.Controls.Add(Me.grTestate)
    Me.pnTestate.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnTestate.Location = New System.Drawing.Point(0, 0)
    Me.pnTestate.Name = "pnTestate"
    Me.pnTestate.Size = New System.Drawing.Size(684, 103)
    '
    'grTestate
    '
    Me.grTestate.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grTestate.Location = New System.Drawing.Point(0, 0)
    Me.grTestate.MainView = Me.grvTestate
    Me.grTestate.Name = "grTestate"
    Me.grTestate.Size = New System.Drawing.Size(684, 103)
    Me.grTestate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTestate})
    '
    'grvTestate
    '
    Me.grvTestate.ActiveFilterEnabled = False
    Me.grvTestate.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ctt_codfis, Me.ctt_annoimp, Me.ctt_pariva, Me.ctt_parivacontroll, Me.ctt_ultmese, Me.ctt_liqgruppo, Me.ctt_codfisdich, Me.ctt_codcarica, Me.ctt_codfissoc, Me.ctt_firmadich, Me.ctt_codfisinter, Me.ctt_imppres, Me.ctt_dataimp, Me.ctt_firmainter, Me.ctt_idsoftware, Me.ctt_note})
    Me.grvTestate.Enabled = True
    Me.grvTestate.GridControl = Me.grTestate
    Me.grvTestate.Name = "grvTestate"
    Me.grvTestate.OptionsCustomization.AllowRowSizing = True
    Me.grvTestate.OptionsFilter.AllowFilterEditor = False
    Me.grvTestate.OptionsNavigation.EnterMoveNextColumn = True
    Me.grvTestate.OptionsNavigation.UseTabKey = False
    Me.grvTestate.OptionsSelection.EnableAppearanceFocusedRow = False
    Me.grvTestate.OptionsView.ColumnAutoWidth = False
    Me.grvTestate.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
    Me.grvTestate.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
    Me.grvTestate.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
    Me.grvTestate.OptionsView.ShowGroupPanel = False
    '
    'ctt_codfis
    '
    Me.ctt_codfis.AppearanceCell.Options.UseBackColor = True
    Me.ctt_codfis.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_codfis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_codfis.Caption = "Cod. fiscale"
    Me.ctt_codfis.Enabled = True
    Me.ctt_codfis.FieldName = "ctt_codfis"
    Me.ctt_codfis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_codfis.Name = "ctt_codfis"
    Me.ctt_codfis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_codfis.OptionsFilter.AllowFilter = False
    Me.ctt_codfis.Visible = True
    Me.ctt_codfis.VisibleIndex = 0
    Me.ctt_codfis.Width = 188
    '
    'ctt_annoimp
    '
    Me.ctt_annoimp.AppearanceCell.Options.UseBackColor = True
    Me.ctt_annoimp.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_annoimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_annoimp.Caption = "Anno imposta"
    Me.ctt_annoimp.Enabled = False
    Me.ctt_annoimp.FieldName = "ctt_annoimp"
    Me.ctt_annoimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_annoimp.Name = "ctt_annoimp"
    Me.ctt_annoimp.OptionsColumn.AllowEdit = False
    Me.ctt_annoimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_annoimp.OptionsColumn.ReadOnly = True
    Me.ctt_annoimp.OptionsFilter.AllowFilter = False
    '
    'ctt_pariva
    '
    Me.ctt_pariva.AppearanceCell.Options.UseBackColor = True
    Me.ctt_pariva.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_pariva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_pariva.Caption = "Partita IVA"
    Me.ctt_pariva.Enabled = True
    Me.ctt_pariva.FieldName = "ctt_pariva"
    Me.ctt_pariva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_pariva.Name = "ctt_pariva"
    Me.ctt_pariva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_pariva.OptionsFilter.AllowFilter = False
    Me.ctt_pariva.Visible = True
    Me.ctt_pariva.VisibleIndex = 1
    Me.ctt_pariva.Width = 186
    '
    'ctt_parivacontroll
    '
    Me.ctt_parivacontroll.AppearanceCell.Options.UseBackColor = True
    Me.ctt_parivacontroll.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_parivacontroll.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_parivacontroll.Caption = "Part. IVA controllante"
    Me.ctt_parivacontroll.Enabled = True
    Me.ctt_parivacontroll.FieldName = "ctt_parivacontroll"
    Me.ctt_parivacontroll.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_parivacontroll.Name = "ctt_parivacontroll"
    Me.ctt_parivacontroll.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_parivacontroll.OptionsFilter.AllowFilter = False
    Me.ctt_parivacontroll.Visible = True
    Me.ctt_parivacontroll.VisibleIndex = 2
    Me.ctt_parivacontroll.Width = 221
    '
    'ctt_ultmese
    '
    Me.ctt_ultmese.AppearanceCell.Options.UseBackColor = True
    Me.ctt_ultmese.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_ultmese.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_ultmese.Caption = "Ultimo mese"
    Me.ctt_ultmese.Enabled = True
    Me.ctt_ultmese.FieldName = "ctt_ultmese"
    Me.ctt_ultmese.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_ultmese.Name = "ctt_ultmese"
    Me.ctt_ultmese.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_ultmese.OptionsFilter.AllowFilter = False
    Me.ctt_ultmese.Visible = True
    Me.ctt_ultmese.VisibleIndex = 3
    '
    'ctt_liqgruppo
    '
    Me.ctt_liqgruppo.AppearanceCell.Options.UseBackColor = True
    Me.ctt_liqgruppo.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_liqgruppo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_liqgruppo.Caption = "Liquid. di gruppo"
    Me.ctt_liqgruppo.Enabled = False
    Me.ctt_liqgruppo.FieldName = "ctt_liqgruppo"
    Me.ctt_liqgruppo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_liqgruppo.Name = "ctt_liqgruppo"
    Me.ctt_liqgruppo.OptionsColumn.AllowEdit = False
    Me.ctt_liqgruppo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_liqgruppo.OptionsColumn.ReadOnly = True
    Me.ctt_liqgruppo.OptionsFilter.AllowFilter = False
    Me.ctt_liqgruppo.Visible = True
    Me.ctt_liqgruppo.VisibleIndex = 4
    Me.ctt_liqgruppo.Width = 97
    '
    'ctt_codfisdich
    '
    Me.ctt_codfisdich.AppearanceCell.Options.UseBackColor = True
    Me.ctt_codfisdich.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_codfisdich.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_codfisdich.Caption = "Cod. fiscale dichiarante"
    Me.ctt_codfisdich.Enabled = True
    Me.ctt_codfisdich.FieldName = "ctt_codfisdich"
    Me.ctt_codfisdich.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_codfisdich.Name = "ctt_codfisdich"
    Me.ctt_codfisdich.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_codfisdich.OptionsFilter.AllowFilter = False
    Me.ctt_codfisdich.Visible = True
    Me.ctt_codfisdich.VisibleIndex = 5
    Me.ctt_codfisdich.Width = 133
    '
    'ctt_codcarica
    '
    Me.ctt_codcarica.AppearanceCell.Options.UseBackColor = True
    Me.ctt_codcarica.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_codcarica.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_codcarica.Caption = "Codice carica"
    Me.ctt_codcarica.Enabled = True
    Me.ctt_codcarica.FieldName = "ctt_codcarica"
    Me.ctt_codcarica.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_codcarica.Name = "ctt_codcarica"
    Me.ctt_codcarica.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_codcarica.OptionsFilter.AllowFilter = False
    Me.ctt_codcarica.Visible = True
    Me.ctt_codcarica.VisibleIndex = 6
    Me.ctt_codcarica.Width = 79
    '
    'ctt_codfissoc
    '
    Me.ctt_codfissoc.AppearanceCell.Options.UseBackColor = True
    Me.ctt_codfissoc.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_codfissoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_codfissoc.Caption = "Cod. fiscale società"
    Me.ctt_codfissoc.Enabled = True
    Me.ctt_codfissoc.FieldName = "ctt_codfissoc"
    Me.ctt_codfissoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_codfissoc.Name = "ctt_codfissoc"
    Me.ctt_codfissoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_codfissoc.OptionsFilter.AllowFilter = False
    Me.ctt_codfissoc.Visible = True
    Me.ctt_codfissoc.VisibleIndex = 7
    Me.ctt_codfissoc.Width = 121
    '
    'ctt_firmadich
    '
    Me.ctt_firmadich.AppearanceCell.Options.UseBackColor = True
    Me.ctt_firmadich.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_firmadich.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_firmadich.Caption = "Firma dichiarazione"
    Me.ctt_firmadich.Enabled = True
    Me.ctt_firmadich.FieldName = "ctt_firmadich"
    Me.ctt_firmadich.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_firmadich.Name = "ctt_firmadich"
    Me.ctt_firmadich.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_firmadich.OptionsFilter.AllowFilter = False
    Me.ctt_firmadich.Visible = True
    Me.ctt_firmadich.VisibleIndex = 8
    Me.ctt_firmadich.Width = 103
    '
    'ctt_codfisinter
    '
    Me.ctt_codfisinter.AppearanceCell.Options.UseBackColor = True
    Me.ctt_codfisinter.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_codfisinter.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_codfisinter.Caption = "Cod. fiscale incaricato"
    Me.ctt_codfisinter.Enabled = True
    Me.ctt_codfisinter.FieldName = "ctt_codfisinter"
    Me.ctt_codfisinter.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_codfisinter.Name = "ctt_codfisinter"
    Me.ctt_codfisinter.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_codfisinter.OptionsFilter.AllowFilter = False
    Me.ctt_codfisinter.Visible = True
    Me.ctt_codfisinter.VisibleIndex = 9
    Me.ctt_codfisinter.Width = 120
    '
    'ctt_imppres
    '
    Me.ctt_imppres.AppearanceCell.Options.UseBackColor = True
    Me.ctt_imppres.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_imppres.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_imppres.Caption = "Impegno alla present."
    Me.ctt_imppres.Enabled = True
    Me.ctt_imppres.FieldName = "ctt_imppres"
    Me.ctt_imppres.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_imppres.Name = "ctt_imppres"
    Me.ctt_imppres.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_imppres.OptionsFilter.AllowFilter = False
    Me.ctt_imppres.Visible = True
    Me.ctt_imppres.VisibleIndex = 10
    Me.ctt_imppres.Width = 121
    '
    'ctt_dataimp
    '
    Me.ctt_dataimp.AppearanceCell.Options.UseBackColor = True
    Me.ctt_dataimp.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_dataimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_dataimp.Caption = "Data impegno"
    Me.ctt_dataimp.Enabled = True
    Me.ctt_dataimp.FieldName = "ctt_dataimp"
    Me.ctt_dataimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_dataimp.Name = "ctt_dataimp"
    Me.ctt_dataimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_dataimp.OptionsFilter.AllowFilter = False
    Me.ctt_dataimp.Visible = True
    Me.ctt_dataimp.VisibleIndex = 11
    Me.ctt_dataimp.Width = 94
    '
    'ctt_firmainter
    '
    Me.ctt_firmainter.AppearanceCell.Options.UseBackColor = True
    Me.ctt_firmainter.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_firmainter.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_firmainter.Caption = "Firma incaricato"
    Me.ctt_firmainter.Enabled = True
    Me.ctt_firmainter.FieldName = "ctt_firmainter"
    Me.ctt_firmainter.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_firmainter.Name = "ctt_firmainter"
    Me.ctt_firmainter.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_firmainter.OptionsFilter.AllowFilter = False
    Me.ctt_firmainter.Visible = True
    Me.ctt_firmainter.VisibleIndex = 12
    Me.ctt_firmainter.Width = 92
    '
    'ctt_idsoftware
    '
    Me.ctt_idsoftware.AppearanceCell.Options.UseBackColor = True
    Me.ctt_idsoftware.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_idsoftware.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_idsoftware.Caption = "ID software"
    Me.ctt_idsoftware.Enabled = True
    Me.ctt_idsoftware.FieldName = "ctt_idsoftware"
    Me.ctt_idsoftware.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_idsoftware.Name = "ctt_idsoftware"
    Me.ctt_idsoftware.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_idsoftware.OptionsFilter.AllowFilter = False
    Me.ctt_idsoftware.Width = 140
    '
    'ctt_note
    '
    Me.ctt_note.AppearanceCell.Options.UseBackColor = True
    Me.ctt_note.AppearanceCell.Options.UseTextOptions = True
    Me.ctt_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ctt_note.Caption = "Note"
    Me.ctt_note.Enabled = True
    Me.ctt_note.FieldName = "ctt_note"
    Me.ctt_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ctt_note.Name = "ctt_note"
    Me.ctt_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ctt_note.OptionsFilter.AllowFilter = False
    Me.ctt_note.Visible = True
    Me.ctt_note.VisibleIndex = 13
    Me.ctt_note.Width = 292
    '
    'pnTop
    '
    Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnTop.Appearance.Options.UseBackColor = True
    Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnTop.Controls.Add(Me.edCtt_nomefile)
    Me.pnTop.Controls.Add(Me.ckCtt_prodef)
    Me.pnTop.Controls.Add(Me.lbNomeFile)
    Me.pnTop.Controls.Add(Me.edCtt_descr)
    Me.pnTop.Controls.Add(Me.lbCtt_descr)
    Me.pnTop.Controls.Add(Me.lbAnno)
    Me.pnTop.Controls.Add(Me.lbElaborazione)
    Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnTop.Location = New System.Drawing.Point(0, 0)
    Me.pnTop.Name = "pnTop"
    Me.pnTop.Size = New System.Drawing.Size(684, 56)
    '
    'edCtt_nomefile
    '
    Me.edCtt_nomefile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.edCtt_nomefile.Enabled = False
    Me.edCtt_nomefile.Location = New System.Drawing.Point(224, 28)
    Me.edCtt_nomefile.Name = "edCtt_nomefile"
    Me.edCtt_nomefile.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edCtt_nomefile.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edCtt_nomefile.Properties.AutoHeight = False
    Me.edCtt_nomefile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edCtt_nomefile.Properties.MaxLength = 65536
    Me.edCtt_nomefile.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edCtt_nomefile.Size = New System.Drawing.Size(308, 20)
    '
    'ckCtt_prodef
    '
    Me.ckCtt_prodef.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ckCtt_prodef.Location = New System.Drawing.Point(536, 28)
    Me.ckCtt_prodef.Name = "ckCtt_prodef"
    Me.ckCtt_prodef.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckCtt_prodef.Properties.Appearance.Options.UseBackColor = True
    Me.ckCtt_prodef.Properties.AutoHeight = False
    Me.ckCtt_prodef.Properties.Caption = "Versione trasmessa"
    Me.ckCtt_prodef.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
    Me.ckCtt_prodef.Properties.PictureChecked = CType(resources.GetObject("ckCtt_prodef.Properties.PictureChecked"), System.Drawing.Image)
    Me.ckCtt_prodef.Properties.PictureUnchecked = CType(resources.GetObject("ckCtt_prodef.Properties.PictureUnchecked"), System.Drawing.Image)
    Me.ckCtt_prodef.Size = New System.Drawing.Size(144, 20)
    '
    'lbNomeFile
    '
    Me.lbNomeFile.BackColor = System.Drawing.Color.Transparent
    Me.lbNomeFile.Location = New System.Drawing.Point(136, 28)
    Me.lbNomeFile.Name = "lbNomeFile"
    Me.lbNomeFile.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.RectangleStyleBorder
    Me.lbNomeFile.Size = New System.Drawing.Size(84, 20)
    Me.lbNomeFile.Text = "File generato:"
    '
    'edCtt_descr
    '
    Me.edCtt_descr.Location = New System.Drawing.Point(224, 4)
    Me.edCtt_descr.Name = "edCtt_descr"
    Me.edCtt_descr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edCtt_descr.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edCtt_descr.Properties.AutoHeight = False
    Me.edCtt_descr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edCtt_descr.Properties.MaxLength = 65536
    Me.edCtt_descr.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edCtt_descr.Size = New System.Drawing.Size(456, 20)
    '
    'lbCtt_descr
    '
    Me.lbCtt_descr.BackColor = System.Drawing.Color.Transparent
    Me.lbCtt_descr.Location = New System.Drawing.Point(136, 4)
    Me.lbCtt_descr.Name = "lbCtt_descr"
    Me.lbCtt_descr.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.RectangleStyleBorder
    Me.lbCtt_descr.Size = New System.Drawing.Size(84, 20)
    Me.lbCtt_descr.Text = "Descrizione"
    '
    'lbAnno
    '
    Me.lbAnno.BackColor = System.Drawing.Color.Transparent
    Me.lbAnno.Location = New System.Drawing.Point(4, 28)
    Me.lbAnno.Name = "lbAnno"
    Me.lbAnno.Size = New System.Drawing.Size(128, 20)
    Me.lbAnno.Text = "Anno"
    '
    'lbElaborazione
    '
    Me.lbElaborazione.BackColor = System.Drawing.Color.Transparent
    Me.lbElaborazione.Location = New System.Drawing.Point(4, 4)
    Me.lbElaborazione.Name = "lbElaborazione"
    Me.lbElaborazione.Size = New System.Drawing.Size(128, 20)
    Me.lbElaborazione.Text = "Elaborazione"
    '
    'pnLiveUpdate
    '
    Me.pnLiveUpdate.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnLiveUpdate.Controls.Add(Me.cmdUpdate)
    Me.pnLiveUpdate.Controls.Add(Me.cmdDoc)
    Me.pnLiveUpdate.Controls.Add(Me.lbAgg)
    Me.pnLiveUpdate.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnLiveUpdate.Location = New System.Drawing.Point(0, 218)
    Me.pnLiveUpdate.Name = "pnLiveUpdate"
    Me.pnLiveUpdate.Size = New System.Drawing.Size(684, 100)
    '
    'cmdUpdate
    '
    Me.cmdUpdate.Location = New System.Drawing.Point(552, 4)
    Me.cmdUpdate.Name = "cmdUpdate"
    Me.cmdUpdate.Size = New System.Drawing.Size(128, 26)
    Me.cmdUpdate.Text = "Scarica aggiornamento"
    Me.cmdUpdate.Visible = False
    '
    'cmdDoc
    '
    Me.cmdDoc.Location = New System.Drawing.Point(472, 4)
    Me.cmdDoc.Name = "cmdDoc"
    Me.cmdDoc.Size = New System.Drawing.Size(76, 26)
    Me.cmdDoc.Text = "Vedi note"
    Me.cmdDoc.Visible = False
    '
    'lbAgg
    '
    Me.lbAgg.BackColor = System.Drawing.Color.Transparent
    Me.lbAgg.Dock = System.Windows.Forms.DockStyle.Left
    Me.lbAgg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.lbAgg.Location = New System.Drawing.Point(0, 0)
    Me.lbAgg.Name = "lbAgg"
    Me.lbAgg.Size = New System.Drawing.Size(468, 100)
    Me.lbAgg.Text = "Sono presenti degli aggiornamenti"
    Me.lbAgg.TextAlign = System.Drawing.ContentAlignment.BottomLeft
    Me.lbAgg.Visible = False
    '
    'pnVersion
    '
    Me.pnVersion.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnVersion.Controls.Add(Me.lbVersion)
    Me.pnVersion.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnVersion.Location = New System.Drawing.Point(0, 318)
    Me.pnVersion.Name = "pnVersion"
    Me.pnVersion.Size = New System.Drawing.Size(684, 28)
    '
    'lbVersion
    '
    Me.lbVersion.BackColor = System.Drawing.Color.Transparent
    Me.lbVersion.Location = New System.Drawing.Point(4, 4)
    Me.lbVersion.Name = "lbVersion"
    Me.lbVersion.Size = New System.Drawing.Size(676, 20)
    Me.lbVersion.Text = "Versione programma"
    '
    'NtsBarManager1
    '
    Me.NtsBarManager1.AllowCustomization = False
    Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
    Me.NtsBarManager1.Form = Me
    Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbApri, Me.tlbCancella, Me.tlbSalva, Me.tlbEsci, Me.tlbGuida, Me.tlbZoom, Me.tlbRipristina, Me.tlbGeneraXml, Me.tlbGeneraPdf, Me.tlbRecordCancella, Me.tlbRecordRipristina, Me.tlbRecordNuovo, Me.tlbStrumenti, Me.tlbStampaControlloTotali, Me.tlbVisParam})
    Me.NtsBarManager1.MaxItemId = 18
    '
    'tlbMain
    '
    Me.tlbMain.BarName = "tlbMain"
    Me.tlbMain.DockCol = 0
    Me.tlbMain.DockRow = 0
    Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
    Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordNuovo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbZoom, False), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGeneraXml, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGeneraPdf), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
    Me.tlbMain.OptionsBar.AllowQuickCustomization = False
    Me.tlbMain.OptionsBar.DisableClose = True
    Me.tlbMain.OptionsBar.DrawDragBorder = False
    Me.tlbMain.OptionsBar.UseWholeRow = True
    Me.tlbMain.Text = "tlbMain"
    '
    'tlbNuovo
    '
    Me.tlbNuovo.Caption = "Nuovo"
    Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
    Me.tlbNuovo.Id = 0
    Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
    Me.tlbNuovo.Name = "tlbNuovo"
    Me.tlbNuovo.Visible = True
    '
    'tlbApri
    '
    Me.tlbApri.Caption = "Apri"
    Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
    Me.tlbApri.Id = 1
    Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
    Me.tlbApri.Name = "tlbApri"
    Me.tlbApri.Visible = True
    '
    'tlbSalva
    '
    Me.tlbSalva.Caption = "Salva"
    Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
    Me.tlbSalva.Id = 3
    Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
    Me.tlbSalva.Name = "tlbSalva"
    Me.tlbSalva.Visible = True
    '
    'tlbRipristina
    '
    Me.tlbRipristina.Caption = "Ripristina"
    Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
    Me.tlbRipristina.Id = 8
    Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
    Me.tlbRipristina.Name = "tlbRipristina"
    Me.tlbRipristina.Visible = True
    '
    'tlbCancella
    '
    Me.tlbCancella.Caption = "Cancella"
    Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
    Me.tlbCancella.Id = 2
    Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
    Me.tlbCancella.Name = "tlbCancella"
    Me.tlbCancella.Visible = True
    '
    'tlbRecordNuovo
    '
    Me.tlbRecordNuovo.Caption = "Nuova riga"
    Me.tlbRecordNuovo.Glyph = CType(resources.GetObject("tlbRecordNuovo.Glyph"), System.Drawing.Image)
    Me.tlbRecordNuovo.Id = 14
    Me.tlbRecordNuovo.Name = "tlbRecordNuovo"
    Me.tlbRecordNuovo.Visible = True
    '
    'tlbRecordRipristina
    '
    Me.tlbRecordRipristina.Caption = "Ripristina riga"
    Me.tlbRecordRipristina.Glyph = CType(resources.GetObject("tlbRecordRipristina.Glyph"), System.Drawing.Image)
    Me.tlbRecordRipristina.Id = 13
    Me.tlbRecordRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys))
    Me.tlbRecordRipristina.Name = "tlbRecordRipristina"
    Me.tlbRecordRipristina.Visible = True
    '
    'tlbRecordCancella
    '
    Me.tlbRecordCancella.Caption = "Cancella riga"
    Me.tlbRecordCancella.Glyph = CType(resources.GetObject("tlbRecordCancella.Glyph"), System.Drawing.Image)
    Me.tlbRecordCancella.Id = 12
    Me.tlbRecordCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
    Me.tlbRecordCancella.Name = "tlbRecordCancella"
    Me.tlbRecordCancella.Visible = True
    '
    'tlbStrumenti
    '
    Me.tlbStrumenti.Caption = "Strumenti"
    Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
    Me.tlbStrumenti.Id = 15
    Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaControlloTotali), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisParam)})
    Me.tlbStrumenti.Name = "tlbStrumenti"
    Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
    Me.tlbStrumenti.Visible = True
    '
    'tlbStampaControlloTotali
    '
    Me.tlbStampaControlloTotali.Caption = "Stampa controllo totali"
    Me.tlbStampaControlloTotali.Id = 16
    Me.tlbStampaControlloTotali.Name = "tlbStampaControlloTotali"
    Me.tlbStampaControlloTotali.NTSIsCheckBox = False
    Me.tlbStampaControlloTotali.Visible = True
    '
    'tlbVisParam
    '
    Me.tlbVisParam.Caption = "Visualizza parametri di estrazione"
    Me.tlbVisParam.Id = 17
    Me.tlbVisParam.Name = "tlbVisParam"
    Me.tlbVisParam.NTSIsCheckBox = False
    Me.tlbVisParam.Visible = True
    '
    'tlbZoom
    '
    Me.tlbZoom.Caption = "Zoom"
    Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
    Me.tlbZoom.Id = 7
    Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
    Me.tlbZoom.Name = "tlbZoom"
    Me.tlbZoom.Visible = False
    '
    'tlbGeneraXml
    '
    Me.tlbGeneraXml.Caption = "Genera XML"
    Me.tlbGeneraXml.Glyph = CType(resources.GetObject("tlbGeneraXml.Glyph"), System.Drawing.Image)
    Me.tlbGeneraXml.Id = 10
    Me.tlbGeneraXml.Name = "tlbGeneraXml"
    Me.tlbGeneraXml.Visible = True
    '
    'tlbGeneraPdf
    '
    Me.tlbGeneraPdf.Caption = "Genera PDF"
    Me.tlbGeneraPdf.Glyph = CType(resources.GetObject("tlbGeneraPdf.Glyph"), System.Drawing.Image)
    Me.tlbGeneraPdf.Id = 11
    Me.tlbGeneraPdf.Name = "tlbGeneraPdf"
    Me.tlbGeneraPdf.Visible = True
    '
    'tlbGuida
    '
    Me.tlbGuida.Caption = "Guida"
    Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
    Me.tlbGuida.Id = 5
    Me.tlbGuida.Name = "tlbGuida"
    Me.tlbGuida.Visible = True
    '
    'tlbEsci
    '
    Me.tlbEsci.Caption = "Esci"
    Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
    Me.tlbEsci.Id = 4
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
    Me.barDockControlBottom.Location = New System.Drawing.Point(0, 381)
    Me.barDockControlBottom.Size = New System.Drawing.Size(684, 0)
    '
    'barDockControlLeft
    '
    Me.barDockControlLeft.CausesValidation = False
    Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
    Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
    Me.barDockControlLeft.Size = New System.Drawing.Size(0, 346)
    '
    'barDockControlRight
    '
    Me.barDockControlRight.CausesValidation = False
    Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
    Me.barDockControlRight.Location = New System.Drawing.Point(684, 35)
    Me.barDockControlRight.Size = New System.Drawing.Size(0, 346)
    '
    'FRMCTGEST
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.ClientSize = New System.Drawing.Size(684, 381)
    Me.Controls.Add(Me.pnGest)
    Me.Controls.Add(Me.barDockControlLeft)
    Me.Controls.Add(Me.barDockControlRight)
    Me.Controls.Add(Me.barDockControlBottom)
    Me.Controls.Add(Me.barDockControlTop)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Name = "FRMCTGEST"
    Me.Text = "COMUNICAZIONE IVA TRIMESTRALE"
    CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnGest, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnGest.ResumeLayout(False)
    CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnFill.ResumeLayout(False)
    CType(Me.pnRighe, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnRighe.ResumeLayout(False)
    CType(Me.grRighe, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnTestate, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnTestate.ResumeLayout(False)
    CType(Me.grTestate, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grvTestate, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnTop.ResumeLayout(False)
    CType(Me.edCtt_nomefile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ckCtt_prodef.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edCtt_descr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnLiveUpdate, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnLiveUpdate.ResumeLayout(False)
    CType(Me.pnVersion, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnVersion.ResumeLayout(False)
    CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
End Class
