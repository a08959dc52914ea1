-- Stands in for a company database's data in the ERP: two companies for 2024.
-- DEMO: a monthly activity (1: registers A1, V1, C1 and V9, the last excluded from the
-- communication by tb_ftfig) and a quarterly one (2: registers A2, V2), so Q1 and Q4 have
-- monthly and quarterly settlements; July is flagged for reprocessing; Q2 and Q3 have none.
-- From 01/07/2024 DEMO heads a VAT group with GRUPPO: the group's settlements are DEMO's
-- tb_lipecodatti = -1 rows for October to December.
-- Settlement amounts are the totals of the VAT entries behind them.

INSERT INTO tabanaz (codditt, tb_azrags1, tb_azcodf, tb_azpiva, tb_azpersfg, tb_azmoduliext) VALUES
 ('DEMO',   'Demo S.r.l.',        '01234567897', '01234567897', 'G', 0),
 ('GRUPPO', 'Gruppo Beta S.p.A.', '09876543217', '09876543217', 'G', 0);

INSERT INTO anaziva (codditt, ai_aanno, ai_ivagrup, ai_codditcg, ai_dtinivgr, ai_dtfiivgr, ai_calcacc12) VALUES
 ('DEMO',   2024, 'S', 'DEMO', '2024-07-01', '2024-12-31', 'D'),
 ('GRUPPO', 2024, 'S', 'DEMO', '2024-07-01', '2024-12-31', 'D');

INSERT INTO tabatti (codditt, tb_anno, tb_codatti, tb_atmentri, tb_ventilcorr, tb_74ter, tb_beniusat, tb_regautotr) VALUES
 ('DEMO',   2024, 1, 'M', 'N', 'N', 'N', 'N'),
 ('DEMO',   2024, 2, 'T', 'N', 'N', 'N', 'N'),
 ('GRUPPO', 2024, 1, 'M', 'N', 'N', 'N', 'N');

INSERT INTO tabduri (codditt, tb_anno, tb_utipreg, tb_unumreg, tb_ucodatti, tb_ftfig, tb_ioss) VALUES
 ('DEMO',   2024, 'A', 1, 1, 'N', 'N'),
 ('DEMO',   2024, 'V', 1, 1, 'N', 'N'),
 ('DEMO',   2024, 'C', 1, 1, 'N', 'N'),
 ('DEMO',   2024, 'V', 9, 1, 'S', 'N'),
 ('DEMO',   2024, 'A', 2, 2, 'N', 'N'),
 ('DEMO',   2024, 'V', 2, 2, 'N', 'N'),
 ('GRUPPO', 2024, 'A', 1, 1, 'N', 'N'),
 ('GRUPPO', 2024, 'V', 1, 1, 'N', 'N');

-- tb_tipiva: up to 3 counts in VP2 and VP3, 4 only with tb_art15 '2' (or 'S' when Art. 15 is
-- included), 8 only in VP2.
INSERT INTO tabciva (tb_codciva, tb_desciva, tb_tipiva, tb_art15) VALUES
 (22,  'Imponibile 22%',              0, 'N'),
 (10,  'Imponibile 10%',              0, 'N'),
 (80,  'Non imponibile art. 8',       1, 'N'),
 (150, 'Escluso art. 15',             4, 'S'),
 (152, 'Escluso art. 15 (sempre)',    4, '2'),
 (400, 'Fuori campo IVA',             4, 'N'),
 (800, 'Operazioni tipo 8 (solo VP2)', 8, 'N');

INSERT INTO tabcauc (tb_codcauc, tb_descauc, tb_tipreg, tb_tipreg2, tb_tipmov) VALUES
 (1, 'Fattura emessa',   'V', ' ', ' '),
 (2, 'Fattura ricevuta', 'A', ' ', ' '),
 (3, 'Corrispettivi',    'C', ' ', ' '),
 (4, 'Autofattura',      'V', ' ', ' ');

-- 1003 has DEMO's own VAT number (self-invoices, logged); 2003 is excluded (an_ckfe E, logged).
INSERT INTO anagra (codditt, an_conto, an_descr1, an_pariva, an_ckfe) VALUES
 ('DEMO',   1001, 'Rossi S.p.A.',              '01111111116', 'N'),
 ('DEMO',   1002, 'Bianchi S.r.l.',            '02222222222', 'N'),
 ('DEMO',   1003, 'Demo S.r.l. (autofatture)', '01234567897', 'N'),
 ('DEMO',   1900, 'Clienti corrispettivi',     ' ',           'N'),
 ('DEMO',   2001, 'Fornitore Alfa S.r.l.',     '03333333338', 'N'),
 ('DEMO',   2002, 'Studio Beta',               '04444444444', 'N'),
 ('DEMO',   2003, 'Utenze Gamma S.p.A.',       '05555555555', 'E'),
 ('GRUPPO', 1001, 'Rossi S.p.A.',              '01111111116', 'N'),
 ('GRUPPO', 2001, 'Fornitore Alfa S.r.l.',     '03333333338', 'N');

-- Comments give what each entry adds to VP2 (sales) or VP3 (purchases) by default (Art. 15
-- not included, registration date).
INSERT INTO moviva (codditt, mi_numreg, mi_codiva, mi_datreg, mi_datreg3, mi_dtcomiva, mi_contocf, mi_causale, mi_tregiva, mi_nregiva, mi_aliqiva, mi_imponib, mi_importo, mi_annpar, mi_alfpar, mi_numpar) VALUES
 ('DEMO',  1,  22, '2024-01-10', '2024-01-10', '2024-01-10', 1001, 1, 'V', 1, 22, -10000.00, -2200.00, 2024, ' ', 1),  -- VP2 M1 10000
 ('DEMO',  2,  22, '2024-01-15', '2024-01-15', '2024-01-15', 2001, 2, 'A', 1, 22,   6000.00,  1320.00, 2024, 'A', 15), -- VP3 M1 6000
 ('DEMO',  3,  80, '2024-01-20', '2024-01-20', '2024-01-20', 1002, 1, 'V', 1,  0,  -3000.00,     0.00, 2024, ' ', 2),  -- VP2 M1 3000 (non imponibile)
 ('DEMO',  4,  22, '2024-01-20', '2024-01-20', '2024-01-20', 2001, 2, 'A', 2, 22,   8000.00,  1760.00, 2024, 'A', 16), -- VP3 T3 8000
 ('DEMO',  5, 150, '2024-01-25', '2024-01-25', '2024-01-25', 2002, 2, 'A', 1,  0,    500.00,     0.00, 2024, ' ', 7),  -- VP3 M1 only with Art. 15
 ('DEMO',  6,  22, '2024-01-26', '2024-01-26', '2024-01-26', 2003, 2, 'A', 1, 22,   1000.00,   220.00, 2024, ' ', 101),-- excluded account
 ('DEMO',  7,  10, '2024-01-31', '2024-01-31', '2024-01-31', 1900, 3, 'C', 1, 10,  -2000.00,  -200.00,    0, ' ', 0),  -- VP2 M1 2000 (receipts)
 ('DEMO',  8,  22, '2024-02-10', '2024-02-10', '2024-02-10', 2001, 2, 'A', 1, 22,  12000.00,  2640.00, 2024, 'A', 31), -- VP3 M2 12000
 ('DEMO',  9,  22, '2024-02-12', '2024-02-12', '2024-02-12', 1001, 1, 'V', 1, 22,  -8000.00, -1760.00, 2024, ' ', 3),  -- VP2 M2 8000
 ('DEMO', 10,  22, '2024-02-14', '2024-02-14', '2024-02-14', 1001, 1, 'V', 9, 22,   -500.00,  -110.00, 2024, 'F', 1),  -- excluded register V9
 ('DEMO', 11,  22, '2024-02-15', '2024-02-15', '2024-02-15', 1002, 1, 'V', 2, 22, -20000.00, -4400.00, 2024, 'B', 1),  -- VP2 T3 20000
 ('DEMO', 12,  22, '2024-02-20', '2024-02-20', '2024-02-20', 1003, 4, 'V', 1, 22,  -1000.00,  -220.00, 2024, ' ', 4),  -- VP2 M2 1000 (self-invoice)
 ('DEMO', 13,  22, '2024-02-28', '2024-02-28', '2024-01-31', 2001, 2, 'A', 1, 22,   1500.00,   330.00, 2024, 'A', 40), -- VP3 M2 1500 (M1 by VAT date)
 ('DEMO', 14,  22, '2024-03-05', '2024-03-05', '2024-03-05', 1001, 1, 'V', 1, 22, -15000.00, -3300.00, 2024, ' ', 5),  -- VP2 M3 15000
 ('DEMO', 15,  22, '2024-03-08', '2024-03-08', '2024-03-08', 2001, 2, 'A', 1, 22,   5000.00,  1100.00, 2024, 'A', 52), -- VP3 M3 5000
 ('DEMO', 16,  10, '2024-03-10', '2024-03-10', '2024-03-10', 1001, 1, 'V', 2, 10,  -5000.00,  -500.00, 2024, 'B', 2),  -- VP2 T3 5000
 ('DEMO', 17, 800, '2024-03-18', '2024-03-18', '2024-03-18', 1002, 1, 'V', 1,  0,  -2000.00,     0.00, 2024, ' ', 6),  -- VP2 M3 2000 (type 8)
 ('DEMO', 18, 152, '2024-03-20', '2024-03-20', '2024-03-20', 2002, 2, 'A', 1,  0,    300.00,     0.00, 2024, ' ', 12), -- VP3 M3 300 (Art. 15 '2')
 ('DEMO', 19, 400, '2024-03-22', '2024-03-22', '2024-03-22', 2001, 2, 'A', 1,  0,    200.00,     0.00, 2024, 'A', 60), -- never (fuori campo)
 ('DEMO', 20, 150, '2024-03-25', '2024-03-25', '2024-03-25', 2002, 2, 'A', 2,  0,   1000.00,     0.00, 2024, ' ', 14), -- VP3 T3 only with Art. 15
 ('DEMO', 21,  22, '2024-10-08', '2024-10-08', '2024-10-08', 1001, 1, 'V', 1, 22,  -9000.00, -1980.00, 2024, ' ', 20), -- VP2 M10 9000
 ('DEMO', 22,  22, '2024-10-12', '2024-10-12', '2024-10-12', 2001, 2, 'A', 1, 22,   4000.00,   880.00, 2024, 'A', 120),-- VP3 M10 4000
 ('DEMO', 23,  22, '2024-11-05', '2024-11-05', '2024-11-05', 1001, 1, 'V', 2, 22,  -7000.00, -1540.00, 2024, 'B', 10), -- VP2 T12 7000
 ('DEMO', 24,  22, '2024-11-14', '2024-11-14', '2024-11-14', 1002, 1, 'V', 1, 22,  -6000.00, -1320.00, 2024, ' ', 21), -- VP2 M11 6000
 ('DEMO', 25,  22, '2024-11-20', '2024-11-20', '2024-11-20', 2001, 2, 'A', 1, 22,   9000.00,  1980.00, 2024, 'A', 135),-- VP3 M11 9000
 ('DEMO', 26,  22, '2024-12-05', '2024-12-05', '2024-12-05', 1001, 1, 'V', 1, 22, -12000.00, -2640.00, 2024, ' ', 22), -- VP2 M12 12000
 ('DEMO', 27,  22, '2024-12-10', '2024-12-10', '2024-12-10', 2001, 2, 'A', 1, 22,   3000.00,   660.00, 2024, 'A', 150),-- VP3 M12 3000
 ('DEMO', 28,  22, '2024-12-15', '2024-12-15', '2024-12-15', 2001, 2, 'A', 2, 22,   2000.00,   440.00, 2024, 'A', 155),-- VP3 T12 2000
 ('DEMO', 29,  22, '2024-12-31', '2024-12-31', '2024-12-31', 1900, 3, 'C', 1, 22,  -1000.00,  -220.00,    0, ' ', 0),  -- VP2 M12 1000
 ('GRUPPO', 1, 22, '2024-10-09', '2024-10-09', '2024-10-09', 1001, 1, 'V', 1, 22,  -5000.00, -1100.00, 2024, ' ', 1),
 ('GRUPPO', 2, 22, '2024-10-16', '2024-10-16', '2024-10-16', 2001, 2, 'A', 1, 22,   2000.00,   440.00, 2024, 'A', 7),
 ('GRUPPO', 3, 22, '2024-11-11', '2024-11-11', '2024-11-11', 1001, 1, 'V', 1, 22,  -3000.00,  -660.00, 2024, ' ', 2),
 ('GRUPPO', 4, 22, '2024-11-18', '2024-11-18', '2024-11-18', 2001, 2, 'A', 1, 22,   4000.00,   880.00, 2024, 'A', 9),
 ('GRUPPO', 5, 22, '2024-12-09', '2024-12-09', '2024-12-09', 1001, 1, 'V', 1, 22,  -4000.00,  -880.00, 2024, ' ', 3),
 ('GRUPPO', 6, 22, '2024-12-19', '2024-12-19', '2024-12-19', 2001, 2, 'A', 1, 22,   1000.00,   220.00, 2024, 'A', 12);

-- tb_totivadov / tb_totivaded: VAT of the period's sales and receipts / purchases (the
-- excluded account and register still count for VAT). tb_ivadavers / tb_ivaacredi: the
-- resulting amount to pay / credit. February uses 300 of the 2023 credit (tb_crepreccomp, the
-- estromission below); March starts from February's credit of 1180 (tb_credebpre).
-- Members of the group (from October) hand their result to the group, and the group rows (-1)
-- sum them: October 1100 + 660 = 1760 to pay, November 660 + 220 = 880 credit, December
-- 2200 + 660 = 2860 less November's 880 credit and the 1000 December advance = 980.
INSERT INTO tablipe (codditt, tb_lipeanno, tb_lpmentri, tb_lipemese, tb_lipecodatti, tb_darielab, tb_totivadov, tb_totivaded, tb_credebpre, tb_crepreccomp, tb_acdicembre, tb_interessi, tb_ivadavers, tb_ivaacredi) VALUES
 ('DEMO',   2024, 'M',  1,  0, 'N', 2400.00, 1540.00,    0.00,   0.00,    0.00,  0.00, 860.00,    0.00),
 ('DEMO',   2024, 'M',  2,  0, 'N', 2090.00, 2970.00,    0.00, 300.00,    0.00,  0.00,   0.00, 1180.00),
 ('DEMO',   2024, 'M',  3,  0, 'N', 3300.00, 1100.00, 1180.00,   0.00,    0.00,  0.00, 1020.00,   0.00),
 ('DEMO',   2024, 'T',  3,  0, 'N', 4900.00, 1760.00,    0.00,   0.00,    0.00, 31.40, 3140.00,   0.00),
 ('DEMO',   2024, 'M',  7,  0, 'S',    0.00,    0.00,    0.00,   0.00,    0.00,  0.00,   0.00,    0.00),
 ('DEMO',   2024, 'M', 10,  0, 'N', 1980.00,  880.00,    0.00,   0.00,    0.00,  0.00, 1100.00,   0.00),
 ('DEMO',   2024, 'M', 11,  0, 'N', 1320.00, 1980.00,    0.00,   0.00,    0.00,  0.00,   0.00,  660.00),
 ('DEMO',   2024, 'M', 12,  0, 'N', 2860.00,  660.00,    0.00,   0.00,    0.00,  0.00, 2200.00,   0.00),
 ('DEMO',   2024, 'T', 12,  0, 'N', 1540.00,  440.00,    0.00,   0.00,    0.00,  0.00, 1100.00,   0.00),
 ('DEMO',   2024, 'M', 10, -1, 'N', 3080.00, 1320.00,    0.00,   0.00,    0.00,  0.00, 1760.00,   0.00),
 ('DEMO',   2024, 'M', 11, -1, 'N', 1980.00, 2860.00,    0.00,   0.00,    0.00,  0.00,   0.00,  880.00),
 ('DEMO',   2024, 'M', 12, -1, 'N', 3740.00,  880.00,  880.00,   0.00, 1000.00,  0.00, 980.00,    0.00),
 ('GRUPPO', 2024, 'M', 10,  0, 'N', 1100.00,  440.00,    0.00,   0.00,    0.00,  0.00, 660.00,    0.00),
 ('GRUPPO', 2024, 'M', 11,  0, 'N',  660.00,  880.00,    0.00,   0.00,    0.00,  0.00,   0.00,  220.00),
 ('GRUPPO', 2024, 'M', 12,  0, 'N',  880.00,  220.00,    0.00,   0.00,    0.00,  0.00, 660.00,    0.00);

-- 2023 annual VAT credit made compensable in February (origin V).
INSERT INTO estromis (codditt, es_lipeanno, es_lpmentri, es_lipemese, es_origestr, es_importo) VALUES
 ('DEMO', 2024, 'M', 2, 'V', 300.00);

INSERT INTO ordertbl (ot_order, ot_nometab, ot_descr, ot_instid, ot_sw, ot_perditta, ot_istmp, ot_aggiorna) VALUES
 ( 1, 'TABANAZ',  'Anagrafica ditte',           0, 'Business', 'S', 'N', 'N'),
 ( 2, 'ANAZIVA',  'Dati IVA annuali ditta',     0, 'Business', 'S', 'N', 'N'),
 ( 3, 'TABATTI',  'Attivita IVA',               0, 'Business', 'S', 'N', 'N'),
 ( 4, 'TABDURI',  'Registri IVA',               0, 'Business', 'S', 'N', 'N'),
 ( 5, 'TABCIVA',  'Codici IVA',                 0, 'Business', 'N', 'N', 'N'),
 ( 6, 'TABCAUC',  'Causali contabili',          0, 'Business', 'N', 'N', 'N'),
 ( 7, 'ANAGRA',   'Clienti e fornitori',        0, 'Business', 'S', 'N', 'N'),
 ( 8, 'MOVIVA',   'Movimenti IVA',              0, 'Business', 'S', 'N', 'N'),
 ( 9, 'TABLIPE',  'Liquidazioni IVA periodiche', 0, 'Business', 'S', 'N', 'N'),
 (10, 'ESTROMIS', 'Estromissioni IVA',          0, 'Business', 'S', 'N', 'N');
