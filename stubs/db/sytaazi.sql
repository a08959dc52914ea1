-- Stands in for the ERP's company database (SQL Server): the host tables that the module reads
-- or writes with no DBTIPO or with DBTIPO.DBAZI, with only the columns the module uses.
-- CTTESTATE and CTRIGHE are not here: the module's EsistonoTabelle creates them.
-- Sign convention of MOVIVA: sales and receipts (V, C) are stored negative, purchases (A)
-- positive; the module flips the sign of VP2.

-- Company master. tb_azmoduliext is the company's extended-module flags (licence data) that the
-- host reads for ModuliExtDittaDitt; the module only tests bit 256.
CREATE TABLE tabanaz (
  codditt        varchar(12) NOT NULL,
  tb_azrags1     varchar(50) NOT NULL DEFAULT ' ',
  tb_azcodf      varchar(16) NOT NULL DEFAULT ' ',
  tb_azpiva      varchar(11) NOT NULL DEFAULT ' ',
  tb_azpersfg    varchar(1)  NOT NULL DEFAULT 'G',
  tb_azmoduliext int         NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt)
);

-- Yearly VAT data of the company, with its VAT group membership.
CREATE TABLE anaziva (
  codditt      varchar(12) NOT NULL,
  ai_aanno     smallint    NOT NULL,
  ai_ivagrup   varchar(1)  NOT NULL DEFAULT 'N',
  ai_codditcg  varchar(12) NOT NULL DEFAULT ' ',
  ai_dtinivgr  datetime    NULL,
  ai_dtfiivgr  datetime    NULL,
  ai_calcacc12 varchar(1)  NOT NULL DEFAULT ' ',
  PRIMARY KEY (codditt, ai_aanno)
);

-- Activities of the year: tb_atmentri M monthly, T quarterly.
CREATE TABLE tabatti (
  codditt       varchar(12) NOT NULL,
  tb_anno       smallint    NOT NULL,
  tb_codatti    smallint    NOT NULL,
  tb_atmentri   varchar(1)  NOT NULL DEFAULT 'M',
  tb_ventilcorr varchar(1)  NOT NULL DEFAULT 'N',
  tb_74ter      varchar(1)  NOT NULL DEFAULT 'N',
  tb_beniusat   varchar(1)  NOT NULL DEFAULT 'N',
  tb_regautotr  varchar(1)  NOT NULL DEFAULT 'N',
  PRIMARY KEY (codditt, tb_anno, tb_codatti)
);

-- VAT registers of the year (type A/V/C and number) and their activity.
CREATE TABLE tabduri (
  codditt     varchar(12) NOT NULL,
  tb_anno     smallint    NOT NULL,
  tb_utipreg  varchar(1)  NOT NULL,
  tb_unumreg  smallint    NOT NULL,
  tb_ucodatti smallint    NOT NULL DEFAULT 0,
  tb_ftfig    varchar(1)  NOT NULL DEFAULT 'N',
  tb_ioss     varchar(1)  NOT NULL DEFAULT 'N',
  PRIMARY KEY (codditt, tb_anno, tb_utipreg, tb_unumreg)
);

-- VAT codes (shared by all companies).
CREATE TABLE tabciva (
  tb_codciva smallint    NOT NULL,
  tb_desciva varchar(40) NOT NULL DEFAULT ' ',
  tb_tipiva  smallint    NOT NULL DEFAULT 0,
  tb_art15   varchar(1)  NOT NULL DEFAULT 'N',
  PRIMARY KEY (tb_codciva)
);

-- Accounting causals (shared by all companies).
CREATE TABLE tabcauc (
  tb_codcauc smallint    NOT NULL,
  tb_descauc varchar(40) NOT NULL DEFAULT ' ',
  tb_tipreg  varchar(1)  NOT NULL DEFAULT ' ',
  tb_tipreg2 varchar(1)  NOT NULL DEFAULT ' ',
  tb_tipmov  varchar(1)  NOT NULL DEFAULT ' ',
  PRIMARY KEY (tb_codcauc)
);

-- Customers and suppliers. an_ckfe I or E: left out of the communication's totals.
CREATE TABLE anagra (
  codditt   varchar(12) NOT NULL,
  an_conto  int         NOT NULL,
  an_descr1 varchar(50) NOT NULL DEFAULT ' ',
  an_pariva varchar(11) NOT NULL DEFAULT ' ',
  an_ckfe   varchar(1)  NOT NULL DEFAULT 'N',
  PRIMARY KEY (codditt, an_conto)
);

-- VAT entries, one row per registration and VAT code.
CREATE TABLE moviva (
  codditt      varchar(12)   NOT NULL,
  mi_numreg    int           NOT NULL,
  mi_codiva    smallint      NOT NULL,
  mi_datreg    datetime      NOT NULL,
  mi_datreg3   datetime      NOT NULL,
  mi_dtcomiva  datetime      NOT NULL,
  mi_contocf   int           NOT NULL,
  mi_causale   smallint      NOT NULL,
  mi_tregiva   varchar(1)    NOT NULL,
  mi_nregiva   smallint      NOT NULL,
  mi_aliqiva   decimal(5,2)  NOT NULL DEFAULT 0,
  mi_imponib   decimal(18,2) NOT NULL DEFAULT 0,
  mi_importo   decimal(18,2) NOT NULL DEFAULT 0,
  mi_integr    varchar(1)    NOT NULL DEFAULT 'N',
  mi_tipoivaed varchar(1)    NOT NULL DEFAULT ' ',
  mi_annpar    smallint      NOT NULL DEFAULT 0,
  mi_alfpar    varchar(10)   NOT NULL DEFAULT ' ',
  mi_numpar    int           NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, mi_numreg, mi_codiva)
);

-- Periodic VAT settlements: tb_lpmentri M/T, tb_lipemese the month (the quarter's last month
-- for T), tb_lipecodatti 0 = the company's settlement, -1 = the VAT group's settlement (kept
-- by the group head), > 0 = one activity's.
CREATE TABLE tablipe (
  codditt         varchar(12)   NOT NULL,
  tb_lipeanno     smallint      NOT NULL,
  tb_lpmentri     varchar(1)    NOT NULL,
  tb_lipemese     smallint      NOT NULL,
  tb_lipecodatti  smallint      NOT NULL DEFAULT 0,
  tb_darielab     varchar(1)    NOT NULL DEFAULT 'N',
  tb_totivadov    decimal(18,2) NOT NULL DEFAULT 0,
  tb_ivaautoue    decimal(18,2) NOT NULL DEFAULT 0,
  tb_totivsosp    decimal(18,2) NOT NULL DEFAULT 0,
  tb_ivasplitacq  decimal(18,2) NOT NULL DEFAULT 0,
  tb_totivaded    decimal(18,2) NOT NULL DEFAULT 0,
  tb_totivaindes  decimal(18,2) NOT NULL DEFAULT 0,
  tb_totivsospacq decimal(18,2) NOT NULL DEFAULT 0,
  tb_credebpre    decimal(18,2) NOT NULL DEFAULT 0,
  tb_crepreccomp  decimal(18,2) NOT NULL DEFAULT 0,
  tb_acdicembre   decimal(18,2) NOT NULL DEFAULT 0,
  tb_creimpsp     decimal(18,2) NOT NULL DEFAULT 0,
  tb_interessi    decimal(18,2) NOT NULL DEFAULT 0,
  tb_credautoue   decimal(18,2) NOT NULL DEFAULT 0,
  tb_ivadavers    decimal(18,2) NOT NULL DEFAULT 0,
  tb_ivaacredi    decimal(18,2) NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, tb_lipeanno, tb_lpmentri, tb_lipemese, tb_lipecodatti)
);

-- VAT estromissions: es_origestr V (annual credit made compensable) or M.
CREATE TABLE estromis (
  codditt     varchar(12)   NOT NULL,
  es_lipeanno smallint      NOT NULL,
  es_lpmentri varchar(1)    NOT NULL,
  es_lipemese smallint      NOT NULL,
  es_origestr varchar(1)    NOT NULL,
  es_importo  decimal(18,2) NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, es_lipeanno, es_lpmentri, es_lipemese, es_origestr)
);

-- The host's list of the company database's tables.
CREATE TABLE ordertbl (
  ot_order    int          NOT NULL,
  ot_nometab  varchar(20)  NOT NULL,
  ot_descr    varchar(100) NOT NULL DEFAULT ' ',
  ot_instid   int          NOT NULL DEFAULT 0,
  ot_sw       varchar(20)  NOT NULL DEFAULT ' ',
  ot_perditta varchar(1)   NOT NULL DEFAULT 'S',
  ot_istmp    varchar(1)   NOT NULL DEFAULT 'N',
  ot_aggiorna varchar(1)   NOT NULL DEFAULT 'N',
  PRIMARY KEY (ot_order)
);
