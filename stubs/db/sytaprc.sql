-- Stands in for the ERP's system database (SQL Server): the host tables of it that the module
-- reads or writes through DBTIPO.DBPRC (MENUPOP, ACCMODULI, and RELEASE as read by ValCodiceDb
-- and by the sys.columns check on release.rel_pers). Only the columns the module uses.

CREATE TABLE menupop (
  MnLivello     varchar(1)  NOT NULL,
  MnLiv1        varchar(2)  NOT NULL,
  MnLiv2        varchar(2)  NOT NULL,
  MnLiv3        varchar(2)  NOT NULL,
  MnDescr       varchar(50) NOT NULL DEFAULT ' ',
  MnProgr       varchar(12) NOT NULL DEFAULT ' ',
  MnParam       varchar(50) NULL,
  MnCaption     varchar(50) NULL,
  MnNomtabella  varchar(20) NULL,
  MnLungcodice  smallint    NOT NULL DEFAULT 0,
  MnLungdescr   smallint    NOT NULL DEFAULT 0,
  MnCodstringa  varchar(1)  NOT NULL DEFAULT 'N',
  MnSw          varchar(20) NOT NULL DEFAULT ' ',
  MnChlocdit    varchar(1)  NOT NULL DEFAULT 'N',
  PRIMARY KEY (MnLivello, MnLiv1, MnLiv2, MnLiv3)
);

CREATE TABLE accmoduli (
  mnmd_nomprog varchar(12) NOT NULL,
  mnmd_modulo  int         NOT NULL,
  mnmd_abilit  varchar(1)  NOT NULL DEFAULT 'S',
  PRIMARY KEY (mnmd_nomprog, mnmd_modulo)
);

-- rel_pers is varchar(30): sys.columns.max_length gives 30, so the module creates its tables
-- with varchar (60 would mean nvarchar).
CREATE TABLE `release` (
  rel_cod   int         NOT NULL,
  rel_maior int         NOT NULL DEFAULT 0,
  rel_pers  varchar(30) NOT NULL DEFAULT ' ',
  PRIMARY KEY (rel_cod)
);

-- Menu level 3 under 02/02 (VAT): the module's own entry 3/02/02/20 is not here, the module
-- adds it (with its ACCMODULI row) when bit 256 of the company's extended modules is set.
INSERT INTO menupop (MnLivello, MnLiv1, MnLiv2, MnLiv3, MnDescr, MnProgr, MnLungcodice, MnLungdescr, MnCodstringa, MnSw, MnChlocdit) VALUES
 ('1', '02', '00', '00', 'Contabilita''',             ' ',        0, 0, 'N', 'Business', 'N'),
 ('2', '02', '02', '00', 'IVA',                       ' ',        0, 0, 'N', 'Business', 'N'),
 ('3', '02', '02', '01', 'Liquidazione IVA periodica', 'BSCGLIQI', 0, 0, 'N', 'Business', 'N'),
 ('3', '02', '02', '02', 'Prima nota',                'BSCGPRIN', 0, 0, 'N', 'Business', 'N');

INSERT INTO accmoduli (mnmd_nomprog, mnmd_modulo, mnmd_abilit) VALUES
 ('BSCGLIQI', 143, 'S'),
 ('BSCGPRIN', 143, 'S');

INSERT INTO `release` (rel_cod, rel_maior, rel_pers) VALUES (1, 20, ' ');
