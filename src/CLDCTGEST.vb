' Manages the header table CTTESTATE and the row table CTRIGHE, both keyed by company code,
' progressive and year, and computes totals from the VAT movement tables (moviva with tabduri,
' tabatti, tabciva, tabcauc) and the settlement table tablipe. The setup methods come first:
' ControllaEsistenzaVoceMenu adds the menu and module rows, and EsistonoTabelle creates or extends
' the two tables and registers them in ordertbl. After that, Apri loads one header and its rows
' into a DataSet, and Salva writes that DataSet's pending changes back inside one transaction. The
' remaining methods build SQL text, often by string replacement on a query built just before, and
' return DataTables, DataSets or Decimal totals. On an exception every method calls GestErr, and
' those without an explicit Return then yield the default value of their return type: False, 0 or
' Nothing.
Imports System.Data.Common

''' <summary>
''' Every public method is Overridable, so a derived class can replace any single step, such as a
''' query or the save, and leave the others unchanged.
''' </summary>
Public Class CLDCTGEST
    Inherits CLD__BASE

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Returns True when the menu entry exists or was just created. strError is not cleared on
    ''' entry. After a successful insert it carries an informational notice even though the result
    ''' is True, so the caller should display any non-empty strError whatever the result.
    ''' </summary>
    Public Overridable Function ControllaEsistenzaVoceMenu(ByRef strError As String) As Boolean
        Dim strSQL As String = ""
        Dim dtb As New DataTable
        Dim nExe As Integer = 0

        Try
            ' The entry is identified only by its level columns. Any existing row with these
            ' values counts as present, whatever its description or program name.
            strSQL = " SELECT * FROM MENUPOP where MnLivello = '3' and MnLiv1 = '02' and MnLiv2 = '02' and MnLiv3 = '20'"
            dtb = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC)
            If dtb.Rows.Count = 0 Then
                strSQL = " INSERT INTO MENUPOP (MnLivello, MnLiv1, MnLiv2, MnLiv3, MnDescr, MnProgr, MnParam, MnCaption, MnNomtabella, MnLungcodice,  MnLungdescr, MnCodstringa, MnSw, MnChlocdit) " &
                         "values ('3', '02', '02', '20', 'Comunicazioni Liquidazioni IVA', 'BNCTGEST', NULL, NULL, NULL, 0, 0, 'N', 'Business', 'N')"

                ' Execute's return value is compared with zero. A zero count is taken as a failed
                ' insert, and the method returns False with an error message.
                nExe = Execute(strSQL, CLE__APP.DBTIPO.DBPRC)
                If nExe = 0 Then
                    strError = oApp.Tr(Me, 131439131696092521,
                                "Attenzione! Si è verificato un errore durante la creazione della voce di menu" & vbCrLf &
                                "del programma 'Comunicazioni Liquidazioni IVA'." & vbCrLf &
                                "Voce di menu non creata.")
                    Return False
                Else
                    ' This is the success path, yet strError is still set. The user is told that
                    ' the entry appears only after a restart, and the method falls through to the
                    ' module check and then returns True.
                    strError = oApp.Tr(Me, 131439141890715300,
                                "Attenzione!" & vbCrLf &
                                "E' stata creata la voce di menu 'Comunicazioni Liquidazioni IVA' (2-2-J)." & vbCrLf &
                                "Sarà visibile dopo il riavvio di Business.")
                End If
            End If

            ' 20230613 - Aggiungo questa query
            strSQL = " select * from accmoduli where mnmd_nomprog = 'BNCTGEST' and mnmd_modulo = 143"
            ' This check runs on every call, including when the menu entry already existed. A
            ' database that has the menu row but no module row still gets the module row.
            dtb = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC)
            If dtb.Rows.Count = 0 Then
                strSQL = " insert into accmoduli (mnmd_nomprog, mnmd_modulo, mnmd_abilit) " &
                        " values ('BNCTGEST', 143, 'S')"
                nExe = Execute(strSQL, CLE__APP.DBTIPO.DBPRC)

            End If

            Return True

        Catch Exc As Exception
            ' On any exception the error is reported and the function falls out of the Try, so it
            ' returns False. The Finally block still runs and disposes whichever DataTable dtb
            ' holds last.
            GestErr(Exc, Me)
        Finally
            dtb.Clear()
            dtb.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Brings the schema up to date in a fixed order. It creates CTTESTATE or adds ctt_param to it,
    ''' registers it in ordertbl, creates CTRIGHE, adds its newer columns, and registers it too.
    ''' Each step can stop the method with False and a message in strError. Steps already done stay
    ''' done, because there is no transaction. True means every table, column and ordertbl row is
    ''' present.
    ''' </summary>
    Public Overridable Function EsistonoTabelle(ByRef strError As String) As Boolean

        Dim strSQL As String = ""
        Dim rec As New DataTable
        Dim nExe As Integer = 0
        Dim bNvarchar As Boolean = False
        Dim nMaxOrdine As Integer = 0

        Try
            strError = ""

            ' Probes the release table's rel_pers column to decide whether new character columns
            ' must be Unicode. If the column is not found, bNvarchar stays False and plain varchar
            ' is used.
            strSQL = "SELECT sys.columns.* FROM sys.objects INNER JOIN sys.columns ON sys.objects.object_id = sys.columns.object_id WHERE sys.objects.name = 'release' AND sys.columns.name = 'rel_pers'"
            rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC)
            If rec.Rows.Count > 0 Then
                ' sys.columns.max_length is measured in bytes, so a Unicode column stores two
                ' bytes per character. The code treats exactly 60 as the sign that the database
                ' uses nvarchar.
                If NTSCInt(rec.Rows(0).Item("max_length")) = 60 Then bNvarchar = True
            End If

            strSQL = " SELECT 1 FROM INFORMATION_SCHEMA.TABLES " &
                     " WHERE TABLE_TYPE='BASE TABLE' " &
                     " AND TABLE_NAME = 'CTTESTATE'"
            ' The existence test runs against the DBAZI database. The CREATE that follows uses
            ' Execute's default target, so both must refer to the same database for the check to
            ' be meaningful.
            rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)
            If rec.Rows.Count = 0 Then

                ' Rows(0) assumes sys.databases has a row named oApp.Db.Nome. If there is none,
                ' the indexer throws, and the method ends in the Catch and returns False.
                strSQL = "SELECT name, is_read_only FROM sys.databases WHERE name = '" & oApp.Db.Nome & "'"
                rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)
                If CType(rec.Rows(0).Item("is_read_only"), Boolean) = True Then
                    strError = oApp.Tr(Me, 131389678087383106,
                                "ATTENZIONE: nel database mancano le tabelle per la gestione di questo programma, ma non posso crearle perchè il DB è in sola lettura.")
                    Return False
                End If

                ' The clustered primary key is (codditt, ctt_progr, ctt_annoimp), so progressives
                ' restart per company and year. Every NOT NULL column has a default, which lets
                ' inserts that omit a column still succeed.
                strSQL = "CREATE TABLE [dbo].[cttestate] (" &
"[ts] [timestamp] NULL," &
"[ctt_progr] [int] NOT NULL CONSTRAINT [DF_CTTESTATE_instid]  DEFAULT ((0))," &
"[ctt_annoimp] [smallint] NOT NULL CONSTRAINT [DF_CTTESTATE_ctt_annoimp]  DEFAULT ((0))," &
"[ctt_ultmese] [smallint] NOT NULL CONSTRAINT [DF_CTTESTATE_ctt_ultmese]  DEFAULT ((0))," &
"[ctt_codcarica] [smallint] NOT NULL CONSTRAINT [DF_CTTESTATE_ctt_codcarica]  DEFAULT ((0))," &
"[ctt_imppres] [smallint] NOT NULL CONSTRAINT [DF_CTTESTATE_ctt_imppres]  DEFAULT ((0))," &
"[ctt_dataimp] [datetime] NULL," &
"[ctt_prodef] [varchar](1) NOT NULL CONSTRAINT [DF_cttestate_ctt_prodef]  DEFAULT ('N')," &
"[codditt] [varchar](12) NOT NULL CONSTRAINT [DF_cttestate_codditt]  DEFAULT ('PROVA')," &
"[ctt_codfis] [varchar](16) NOT NULL CONSTRAINT [DF_cttestate_ctt_codfis]  DEFAULT (' ')," &
"[ctt_codfisdich] [varchar](16) NOT NULL CONSTRAINT [DF_cttestate_ctt_codfisdich]  DEFAULT (' ')," &
"[ctt_codfisinter] [varchar](16) NOT NULL CONSTRAINT [DF_cttestate_ctt_codfisinter]  DEFAULT (' ')," &
"[ctt_codfissoc] [varchar](16) NOT NULL CONSTRAINT [DF_cttestate_ctt_codfissoc]  DEFAULT (' ')," &
"[ctt_descr] [varchar](255) NOT NULL CONSTRAINT [DF_cttestate_ctt_descr]  DEFAULT (' ')," &
"[ctt_firmadich] [varchar](1) NOT NULL CONSTRAINT [DF_cttestate_ctt_firmadich]  DEFAULT ('N')," &
"[ctt_firmainter] [varchar](1) NOT NULL CONSTRAINT [DF_cttestate_ctt_firmainter]  DEFAULT ('N')," &
"[ctt_flconferma] [varchar](1) NOT NULL CONSTRAINT [DF_cttestate_ctt_flconferma]  DEFAULT ('N')," &
"[ctt_idsoftware] [varchar](255) NULL," &
"[ctt_liqgruppo] [varchar](1) NOT NULL CONSTRAINT [DF_cttestate_ctt_liqgruppo]  DEFAULT ('N')," &
"[ctt_nomefile] [varchar](255) NULL," &
"[ctt_pariva] [varchar](11) NOT NULL CONSTRAINT [DF_cttestate_ctt_pariva]  DEFAULT (' ')," &
"[ctt_parivacontroll] [varchar](11) NOT NULL CONSTRAINT [DF_cttestate_ctt_parivacontroll]  DEFAULT (' ')," &
"[ctt_note] [text] NULL," &
"[ctt_idinvio] [varchar](10) NOT NULL CONSTRAINT [DF_cttestate_ctt_idinvio]  DEFAULT (' ')," &
"[ctt_param] [varchar](max) NULL," &
" CONSTRAINT [PK_cttestate] PRIMARY KEY CLUSTERED " &
"([codditt] ASC,[ctt_progr] ASC,[ctt_annoimp] Asc) ON [PRIMARY]" &
") ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]"
                ' String.Replace is case-sensitive and rewrites every lowercase occurrence. For
                ' example, [varchar](12) becomes [nvarchar](12) and [varchar](max) becomes
                ' [nvarchar](max), while the text column is left as it is.
                If bNvarchar = True Then strSQL = strSQL.Replace("varchar", "nvarchar")
                nExe = Execute(strSQL)
                If nExe = 0 Then
                    strError = oApp.Tr(Me, 131389713647502203, "Errore durante la creazione della tabella CTTESTATE.")
                    Return False
                End If
            Else
                ' Reached only when CTTESTATE already exists. It checks for ctt_param, a column
                ' that older copies of the table lack, using the compatibility views
                ' sys.syscolumns and sysobjects. The LEFT JOIN to syscomments does not filter any
                ' rows.
                strSQL = " SELECT sys.syscolumns.* " &
                         " FROM (sysobjects INNER JOIN sys.syscolumns ON sysobjects.id = sys.syscolumns.id) " &
                         " LEFT JOIN syscomments ON sys.syscolumns.cdefault = syscomments.id " &
                         " WHERE sysobjects.name = 'cttestate' AND sys.syscolumns.name = 'ctt_param'"
                rec = OpenRecordset(strSQL)
                If rec.Rows.Count = 0 Then

                    strSQL = "SELECT name, is_read_only FROM sys.databases WHERE name = '" & oApp.Db.Nome & "'"
                    rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)
                    If CType(rec.Rows(0).Item("is_read_only"), Boolean) = True Then
                        strError = oApp.Tr(Me, 132288396600029864,
                                "ATTENZIONE: nel database mancano alcuni campi nelle tabelle per la gestione di questo programma, ma non posso crearli perchè il DB è in sola lettura.")
                        Return False
                    End If

                    strSQL = " ALTER TABLE CTTESTATE ADD ctt_param varchar(MAX) NULL "
                    ' This branch decides Unicode from oApp.Db.SQLUnicode, not from the rel_pers
                    ' probe used when creating the table. The two sources are not guaranteed to
                    ' agree.
                    If oApp.Db.SQLUnicode = True Then strSQL = strSQL.Replace("varchar", "nvarchar")
                    nExe = Execute(strSQL)
                    If nExe = 0 Then
                        strError = oApp.Tr(Me, 132288397017912459, "Errore durante l'aggiornamento della tabella CTRIGHE.")
                        Return False
                    End If
                End If
            End If

            ' Registration runs whether CTTESTATE was just created or already existed. A table
            ' created earlier but never registered is therefore registered on the next call.
            strSQL = " select ot_order from ordertbl where ot_nometab = 'CTTESTATE'"
            rec = OpenRecordset(strSQL)
            If rec.Rows.Count = 0 Then
                ' An aggregate without GROUP BY returns one row even when ordertbl is empty. The
                ' new order is the current maximum plus one: with a maximum of 57, CTTESTATE gets
                ' 58.
                strSQL = " select max(ot_order) as max from ordertbl "
                rec = OpenRecordset(strSQL)
                If rec.Rows.Count > 0 Then
                    nMaxOrdine = NTSCInt(rec.Rows(0)("max"))
                Else
                    strError = strError & oApp.Tr(Me, 131498740720437434, "Errore durante la creazione della tabella CTTESTATE" & vbCrLf & "(tabella creata correttamente, ma non aggiunta alla ORDERTBL).")
                    Return False
                End If
                ' nMaxOrdine + 1 is an Integer joined into the SQL with &, so it appears as plain
                ' digits in the VALUES list.
                strSQL = " INSERT INTO ordertbl (ot_order, ot_nometab, ot_descr, ot_instid, ot_sw, ot_perditta, ot_istmp, ot_aggiorna) " &
                         " VALUES (" & nMaxOrdine + 1 & ", '" & "CTTESTATE'" & ", '" & "Comunicazioni trimestrali Liquidazioni IVA (testa)'" & ", 0, 'Business', 'S', 'N', 'N')"
                nExe = Execute(strSQL)
                If nExe = 0 Then
                    strError = strError & oApp.Tr(Me, 131498740720437433, "Errore durante la creazione della tabella CTTESTATE" & vbCrLf & "(tabella creata correttamente, ma non aggiunta alla ORDERTBL).")
                    Return False
                End If
            End If

            ' Same pattern as for CTTESTATE: check existence in DBAZI, refuse on a read-only
            ' database, create the table, and convert to nvarchar when bNvarchar is set.
            strSQL = " SELECT 1 FROM INFORMATION_SCHEMA.TABLES " &
                     " WHERE TABLE_TYPE='BASE TABLE' " &
                     " AND TABLE_NAME = 'CTRIGHE'"
            rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)
            If rec.Rows.Count = 0 Then

                strSQL = "SELECT name, is_read_only FROM sys.databases WHERE name = '" & oApp.Db.Nome & "'"
                rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)
                If CType(rec.Rows(0).Item("is_read_only"), Boolean) = True Then
                    strError = oApp.Tr(Me, 131389678087383107,
                                "ATTENZIONE: nel database mancano le tabelle per la gestione di questo programma, ma non posso crearle perchè il DB è in sola lettura.")
                    Return False
                End If

                ' The key adds ctr_modulo to the header key. One header (company, progressive,
                ' year) can therefore own several rows, one per ctr_modulo value, and Salva relies
                ' on this to address each row.
                strSQL = "CREATE TABLE [dbo].[ctrighe] (" &
"[ts] [timestamp] NULL," &
"[ctr_progr] [int] NOT NULL CONSTRAINT [DF_CTRIGHE_instid]  DEFAULT ((0))," &
"[ctr_mese] [smallint] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_mese]  DEFAULT ((0))," &
"[ctr_trimestre] [smallint] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_trimestre]  DEFAULT ((0))," &
"[ctr_eventiecc] [smallint] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_eventiecc]  DEFAULT ((0))," &
"[ctr_totoperatt] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_totoperatt]  DEFAULT ((0))," &
"[ctr_totoperpass] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_totoperpass]  DEFAULT ((0))," &
"[ctr_ivaesig] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_ivaesig]  DEFAULT ((0))," &
"[ctr_ivadetr] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_ivadetr]  DEFAULT ((0))," &
"[ctr_ivadovuta] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_ivadovuta]  DEFAULT ((0))," &
"[ctr_ivacred] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_ivacred]  DEFAULT ((0))," &
"[ctr_debprec] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_debprec]  DEFAULT ((0))," &
"[ctr_credprec] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_credprec]  DEFAULT ((0))," &
"[ctr_credannoprec] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_credannoprec]  DEFAULT ((0))," &
"[ctr_versautoue] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_versautoUE]  DEFAULT ((0))," &
"[ctr_credimposta] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_credimposta]  DEFAULT ((0))," &
"[ctr_interdov] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_interdov]  DEFAULT ((0))," &
"[ctr_accdov] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_accdov]  DEFAULT ((0))," &
"[ctr_impvers] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_impvers]  DEFAULT ((0))," &
"[ctr_impcred] [money] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_impcred]  DEFAULT ((0))," &
"[ctr_annoimp] [smallint] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_annoimp]  DEFAULT ((0))," &
"[ctr_modulo] [smallint] NOT NULL CONSTRAINT [DF_CTRIGHE_ctr_modello]  DEFAULT ((0))," &
"[codditt] [varchar](12) NOT NULL CONSTRAINT [DF_ctrighe_codditt]  DEFAULT ('PROVA')," &
"[ctr_subforn] [varchar](1) NOT NULL CONSTRAINT [DF_ctrighe_ctr_subforn]  DEFAULT ('N')," &
"CONSTRAINT [PK_ctrighe] PRIMARY KEY CLUSTERED ([codditt] ASC,[ctr_progr] ASC,[ctr_annoimp] ASC,[ctr_modulo] Asc) ON [PRIMARY]" &
") ON [PRIMARY]"
                ' The same lowercase varchar-to-nvarchar rewrite as for the header, driven by the
                ' same rel_pers probe.
                If bNvarchar = True Then strSQL = strSQL.Replace("varchar", "nvarchar")
                nExe = Execute(strSQL)
                If nExe = 0 Then
                    strError = oApp.Tr(Me, 131389713647502202, "Errore durante la creazione della tabella CTRIGHE.")
                    Return False
                End If
            End If
            ' These columns are checked and added also when CTRIGHE has just been created.
                For Each strCampo As String In {"ctr_opstraor", "ctr_metodo"}
                    ' Each column name is quoted through CStrSQL before it goes into the filter.
                    ' The loop checks one name per iteration.
                    strSQL = " SELECT sys.columns.* " &
                             " FROM sys.objects INNER JOIN sys.columns ON sys.objects.object_id = sys.columns.object_id " &
                             " WHERE sys.objects.name = 'ctrighe' AND sys.columns.name = " & CStrSQL(strCampo)
                    rec = OpenRecordset(strSQL)
                    ' A missing column triggers the same read-only check as table creation. If the
                    ' check passes, the Select Case below chooses that column's DDL by name.
                    If rec.Rows.Count = 0 Then
                        strSQL = "SELECT name, is_read_only FROM sys.databases WHERE name = '" & oApp.Db.Nome & "'"
                        rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)
                        If CType(rec.Rows(0).Item("is_read_only"), Boolean) = True Then
                            strError = oApp.Tr(Me, 131389678087383108,
                                        "ATTENZIONE: nel database mancano alcuni campi nelle tabelle per la gestione di questo programma, ma non posso crearli perchè il DB è in sola lettura.")
                            Return False
                        End If

                        ' Each column is added as NOT NULL with a default. SQL Server fills
                        ' existing rows with the default in that case, so the ALTER succeeds on a
                        ' populated table. For example, old rows get 'N' in ctr_opstraor and 0 in
                        ' ctr_metodo.
                        strSQL = " ALTER TABLE CTRIGHE ADD "
                        Select Case strCampo
                            Case "ctr_opstraor" : strSQL = strSQL & "ctr_opstraor varchar(1) NOT NULL default ('N')"
                            Case "ctr_metodo" : strSQL = strSQL & "ctr_metodo smallint NOT NULL default ((0))"
                        End Select
                        If bNvarchar = True Then strSQL = strSQL.Replace("varchar", "nvarchar")
                        nExe = Execute(strSQL)
                        If nExe = 0 Then
                            strError = oApp.Tr(Me, 131389713647502205, "Errore durante l'aggiornamento della tabella CTRIGHE.")
                            Return False
                        End If
                    End If
                Next

            ' Registers CTRIGHE after the max(ot_order) of the moment. If CTTESTATE was registered
            ' earlier in this call, CTRIGHE comes immediately after it.
            strSQL = " select ot_order from ordertbl where ot_nometab = 'CTRIGHE'"
            rec = OpenRecordset(strSQL)
            If rec.Rows.Count = 0 Then
                strSQL = " select max(ot_order) as max from ordertbl "
                rec = OpenRecordset(strSQL)
                If rec.Rows.Count > 0 Then
                    nMaxOrdine = NTSCInt(rec.Rows(0)("max"))
                Else
                    strError = strError & oApp.Tr(Me, 131498740720437435, "Errore durante la creazione della tabella CTRIGHE" & vbCrLf & "(tabella creata correttamente, ma non aggiunta alla ORDERTBL).")
                    Return False
                End If
                strSQL = " INSERT INTO ordertbl (ot_order, ot_nometab, ot_descr, ot_instid, ot_sw, ot_perditta, ot_istmp, ot_aggiorna) " &
                         " VALUES (" & nMaxOrdine + 1 & ", '" & "CTRIGHE'" & ", '" & "Comunicazioni trimestrali Liquidazioni IVA (corpo)'" & ", 0, 'Business', 'S', 'N', 'N')"
                nExe = Execute(strSQL)
                If nExe = 0 Then
                    strError = strError & oApp.Tr(Me, 131498740720437436, "Errore durante la creazione della tabella CTRIGHE" & vbCrLf & "(tabella creata correttamente, ma non aggiunta alla ORDERTBL).")
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            ' On an exception, strError keeps whatever it held and the function returns False.
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Computes the next progressive for one company and year as MAX(ctt_progr) + 1. For example,
    ''' existing progressives 1 and 4 give 5. The number is only read here, not reserved. With no
    ''' headers, MAX returns a single NULL row, and the result then depends on how NTSCInt converts
    ''' DBNull.
    ''' </summary>
    Public Overridable Function GetProgressivo(strDitta As String, nAnno As Integer, ByRef nProgressivo As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dtb As New DataTable
        Try
            strSQL = " SELECT max(ctt_progr) as progr FROM CTTESTATE where codditt = " & CStrSQL(strDitta) & " AND ctt_annoimp = " & nAnno
            dtb = OpenRecordset(strSQL)
            If dtb.Rows.Count > 0 Then
                ' The Else branch is reached only when the query returns no row at all. Otherwise
                ' the NULL-or-number row decides the result through NTSCInt.
                nProgressivo = NTSCInt(dtb.Rows(0)("progr")) + 1
            Else
                nProgressivo = 1
            End If
            Return True
        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function

    ''' <summary>
    ''' Classifies a company's year from the tb_atmentri value of each of its activities. It returns
    ''' "M" when every row is M and "T" when every row is T. Otherwise it returns "E", and this
    ''' includes the case with no rows. These are the same three codes Elabora takes as
    ''' strPeriodicita.
    ''' </summary>
    Public Overridable Function GetTipoAttivita(strDitta As String, nAnno As Integer) As String
        Dim strSQL As String = ""
        Dim dtb As New DataTable

        Try
            strSQL = " select tb_atmentri" &
                     " from tabatti " &
                     " where codditt = " & CStrSQL(strDitta) &
                     " and tb_anno = " & nAnno

            dtb = OpenRecordset(strSQL)
            If dtb.Rows.Count = 0 Then
                Return "E"
            Else
                ' Each branch compares the number of matching rows with the total. Rows M, M, T
                ' give 2 for M and 1 for T, neither equals 3, and the result is "E".
                If dtb.Select("tb_atmentri = 'M'").Length = dtb.Rows.Count Then
                    Return "M"
                ElseIf dtb.Select("tb_atmentri = 'T'").Length = dtb.Rows.Count Then
                    Return "T"
                Else
                    Return "E"
                End If
            End If
        Catch Exc As Exception
            GestErr(Exc, Me)
        Finally
            dtb.Clear()
            dtb.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads one header into a table named CTTESTATE, then its rows into a table named CTRIGHE in
    ''' the same DataSet. ds is replaced by the first OpenRecordset result, and the second call adds
    ''' its table to that DataSet.
    ''' </summary>
    Public Overridable Function Apri(strDitta As String, nNumProgr As Integer, nAnno As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = " SELECT cttestate.*" &
                     " from CTTESTATE where codditt = " & CStrSQL(strDitta) & " And ctt_progr = " & nNumProgr & " and ctt_annoimp = " & nAnno
            ds = OpenRecordset(strSQL, , "CTTESTATE")
            ' A missing header is a failure only for a real key. With nNumProgr = -1 or nAnno = 0,
            ' the method still returns True with empty tables, which gives a caller the schema for
            ' a new record.
            If ds.Tables("CTTESTATE").Rows.Count = 0 And nNumProgr <> -1 And nAnno <> 0 Then
                Return False
            End If

            strSQL = " SELECT ctrighe.*" &
                     " from CTRIGHE " &
                     " WHERE CODDITT = " & CStrSQL(strDitta) & " and ctr_progr = " & nNumProgr & " and ctr_annoimp = " & nAnno
            ds = OpenRecordset(strSQL,, "CTRIGHE", ds)

            Return True

        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function

    ''' <summary>
    ''' Selects the tablipe settlement rows for one company, year and quarter. tb_lipecodatti is -1
    ''' for group VAT and 0 otherwise. The quarter flags are tested in order, so the first True one
    ''' wins, and if none is set the fourth quarter is used.
    ''' </summary>
    Public Overridable Function Elabora(strDitta As String, nAnno As Integer, strPeriodicita As String, bIvaDiGruppo As Boolean, b1Trim As Boolean, b2trim As Boolean, b3trim As Boolean, b4trim As Boolean, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String
        Dim strMesiTrimestre As String = ""
        Dim strMeseTrim As String = ""

        Try
            strSQL = " SELECT TABLIPE.*" &
                     " from tablipe " &
                     " WHERE CODDITT = " & CStrSQL(strDitta) & " And tb_lipeanno = " & nAnno & " And tb_lipecodatti = " & NTSCInt(IIf(bIvaDiGruppo, -1, 0))
            If b1Trim = True Then
                ' strMesiTrimestre lists the quarter's months for monthly rows. strMeseTrim is the
                ' last month, the one under which a quarterly row is stored. For example, b2trim
                ' gives months 4,5,6 and month 6.
                strMesiTrimestre = "1,2,3" : strMeseTrim = "3"
            ElseIf b2trim = True Then
                strMesiTrimestre = "4,5,6" : strMeseTrim = "6"
            ElseIf b3trim = True Then
                strMesiTrimestre = "7,8,9" : strMeseTrim = "9"
            Else
                strMesiTrimestre = "10,11,12" : strMeseTrim = "12"
            End If

            ' "M" keeps the three monthly rows, "T" keeps the single quarterly row, and "E" keeps
            ' either kind. For the second quarter, "E" matches monthly rows 4–6 or a quarterly row
            ' with month 6. Any other code adds no periodicity filter.
            Select Case strPeriodicita
                Case "M"
                    strSQL = strSQL & " And tb_lpmentri = 'M'" &
                                      " AND tb_lipemese in (" & strMesiTrimestre & ")"
                Case "T"
                    strSQL = strSQL & " AND tb_lpmentri = 'T' AND tb_lipemese = " & strMeseTrim
                Case "E"
                    strSQL = strSQL & " and ((tb_lpmentri = 'M' and tb_lipemese in (" & strMesiTrimestre & "))" &
                                      " or (tb_lpmentri = 'T' and tb_lipemese = " & strMeseTrim & "))"
            End Select
            strSQL = strSQL & "ORDER BY tb_lipemese, tb_lpmentri"

            ' The rows come back ordered by month and then by periodicity code. dttOut is replaced
            ' by the new table.
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function

    ''' <summary>
    ''' Returns only the header row for the given company, progressive and year. Unlike Apri, it
    ''' does not check the row count, so a missing header gives an empty table and True.
    ''' </summary>
    Public Overridable Function GetElaborazione(strDitta As String, nProgr As Integer, nAnno As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strsql As String = ""

        Try
            strsql = " SELECT CTTESTATE.*" &
                     " FROM CTTESTATE " &
                     " where codditt = " & CStrSQL(strDitta) & " and ctt_progr = " & nProgr & " and ctt_annoimp = " & nAnno
            dttOut = OpenRecordset(strsql)
            Return True

        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function

    ''' <summary>
    ''' Given the group leader's settlement row, returns the matching tablipe rows (same year,
    ''' periodicity and month, activity 0) of the companies that anaziva marks as group members
    ''' ('S') with strDitta as leader. The conditions on anaziva sit in the WHERE clause, so only
    ''' rows with a matching anaziva row are returned despite the LEFT JOIN.
    ''' </summary>
    Public Overridable Function GetLiquidazioneDitteGruppo(strDitta As String, dtrCapogruppo As DataRow, ByRef dttOut As DataTable) As Boolean
        Dim strsql As String = ""

        Try
            strsql = " SELECT TABLIPE.*" &
                     " from tablipe " &
                     " left join anaziva on anaziva.codditt = tablipe.codditt and ai_aanno = tb_lipeanno " &
                     " WHERE tb_lipeanno = " & NTSCInt(dtrCapogruppo("tb_lipeanno")) & " and tb_lpmentri = " & CStrSQL(dtrCapogruppo("tb_lpmentri")) & " and tb_lipemese = " & NTSCInt(dtrCapogruppo("tb_lipemese")) & " and tb_lipecodatti = 0" &
                     " and ai_ivagrup = 'S' and ai_codditcg = " & CStrSQL(strDitta)

            dttOut = OpenRecordset(strsql)
            Return True

        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function

    ''' <summary>
    ''' Writes the DataSet's pending changes in one transaction on a dedicated connection. The order
    ''' is header deletes, inserts and updates, then row deletes, inserts and updates. AcceptChanges
    ''' after each statement marks the row as saved in the DataSet. Any exception rolls back the
    ''' transaction, closes the connection and returns False.
    ''' </summary>
    Public Overridable Function Salva(strDitta As String, nNumProgr As Integer, nAnno As Integer, ByRef ds As DataSet) As Boolean

        Dim strsql As String = ""
        Dim dtr As DataRow() = Nothing
        Dim nRow As Integer = 0
        Dim cn As DbConnection = Nothing

        Try
            cn = ApriDB()
            ApriTrans(cn)

            ' Header statements take their key from the arguments, not from the row. Each changed
            ' header row is therefore written to the single header identified by strDitta,
            ' nNumProgr and nAnno.
            dtr = ds.Tables("CTTESTATE").Select("", "", DataViewRowState.Deleted)
            For nRow = dtr.Length - 1 To 0 Step -1
                strsql = " DELETE FROM CTTESTATE " &
                         " WHERE CODDITT = " & CStrSQL(strDitta) & " AND CTT_PROGR = " & nNumProgr &
                         " AND ctt_annoimp = " & nAnno
                Execute(strsql, , cn)
                ' AcceptChanges on a Deleted row removes it from the table. The array returned by
                ' Select is a snapshot, so the loop still reaches every element.
                dtr(nRow).AcceptChanges()
            Next

            dtr = ds.Tables("CTTESTATE").Select("", "", DataViewRowState.Added)
            For nRow = 0 To dtr.Length - 1
                strsql = " INSERT INTO CTTESTATE " & GetQueryInsertField(ds.Tables("CTTESTATE"), "ctt_", "") &
                         " VALUES " & GetQueryInsertValue(ds.Tables("CTTESTATE"), dtr(nRow), "ctt_", "")
                Execute(strsql, , cn)
                dtr(nRow).AcceptChanges()
            Next

            ' Only ModifiedCurrent rows are updated, and the key columns are not part of the SET
            ' list. The header's company, progressive and year cannot be changed through this
            ' path.
            dtr = ds.Tables("CTTESTATE").Select("", "", DataViewRowState.ModifiedCurrent)
            For nRow = 0 To dtr.Length - 1
                With dtr(nRow)
                    strsql = " UPDATE CTTESTATE " &
                             " set ctt_descr = " & CStrSQL(.Item("ctt_descr")) &
                             ", ctt_codfis = " & CStrSQL(.Item("ctt_codfis")) &
                             ", ctt_pariva = " & CStrSQL(.Item("ctt_pariva")) &
                             ", ctt_parivacontroll = " & CStrSQL(.Item("ctt_parivacontroll")) &
                             ", ctT_ultmese = " & NTSCInt(.Item("ctt_ultmese")) &
                             ", ctt_liqgruppo = " & CStrSQL(.Item("ctt_liqgruppo")) &
                             ", ctt_codfisdich = " & CStrSQL(.Item("ctt_codfisdich")) &
                             ", ctt_codcarica = " & NTSCInt(.Item("ctt_codcarica")) &
                             ", ctt_codfissoc = " & CStrSQL(.Item("ctt_codfissoc")) &
                             ", ctt_firmadich = " & CStrSQL(.Item("ctt_firmadich")) &
                             ", ctt_codfisinter = " & CStrSQL(.Item("ctt_codfisinter")) &
                             ", ctt_imppres = " & NTSCInt(.Item("ctt_imppres")) &
                             ", ctt_dataimp = " & CDataSQL(.Item("ctt_dataimp").ToString) &
                             ", ctt_firmainter = " & CStrSQL(.Item("ctt_firmainter")) &
                             ", ctt_flconferma = " & CStrSQL(.Item("ctt_flconferma")) &
                             ", ctt_idsoftware = " & CStrSQL(.Item("ctt_idsoftware")) &
                             ", ctt_nomefile = " & CStrSQL(.Item("ctt_nomefile")) &
                             ", ctt_note = " & CStrSQL(.Item("ctt_note")) &
                             ", ctt_prodef = " & CStrSQL(.Item("ctt_prodef")) &
                             ", ctt_idinvio = " & CStrSQL(.Item("ctt_idinvio")) &
                             " where codditt = " & CStrSQL(strDitta) & " and ctt_progr = " & nNumProgr & " and ctt_annoimp = " & nAnno
                    Execute(strsql, , cn)
                    dtr(nRow).AcceptChanges()
                End With
            Next

            ' Row deletes go before row inserts. A row deleted and re-added with the same
            ' ctr_modulo is therefore removed first and does not collide with the new one on the
            ' primary key.
            dtr = ds.Tables("CTRIGHE").Select("", "", DataViewRowState.Deleted)
            For nRow = dtr.Length - 1 To 0 Step -1
                strsql = " DELETE FROM CTRIGHE" &
                         " WHERE codditt = " & CStrSQL(strDitta) & " and ctr_progr = " & nNumProgr & " and ctr_annoimp = " & nAnno & " and ctr_modulo = " & NTSCInt(dtr(nRow).Item("ctr_modulo", DataRowVersion.Original))
                Execute(strsql, , cn)
                dtr(nRow).AcceptChanges()
            Next

            dtr = ds.Tables("CTRIGHE").Select("", "", DataViewRowState.Added)
            For nRow = 0 To dtr.Length - 1
                strsql = " INSERT INTO CTRIGHE " & GetQueryInsertField(ds.Tables("CTRIGHE"), "ctr_", "") &
                         " VALUES " & GetQueryInsertValue(ds.Tables("CTRIGHE"), dtr(nRow), "ctr_", "")
                Execute(strsql, , cn)
                dtr(nRow).AcceptChanges()
            Next

            dtr = ds.Tables("CTRIGHE").Select("", "", DataViewRowState.ModifiedCurrent)
            For nRow = 0 To dtr.Length - 1
                ' SET takes the current ctr_modulo, and WHERE matches the original one, so a
                ' changed module number moves the row. If module 1 is edited to 2, the statement
                ' targets ctr_modulo = 1 and stores 2.
                strsql = " UPDATE CTRIGHE " &
                         " SET ctr_mese = " & NTSCInt(dtr(nRow).Item("ctr_mese")) &
                         ", ctr_trimestre = " & NTSCInt(dtr(nRow).Item("ctr_trimestre")) &
                         ", ctr_subforn = " & CStrSQL(dtr(nRow).Item("ctr_subforn")) &
                         ", ctr_eventiecc = " & NTSCInt(dtr(nRow).Item("ctr_eventiecc")) &
                         ", ctr_totoperatt = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_totoperatt"))) &
                         ", ctr_totoperpass = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_totoperpass"))) &
                         ", ctr_ivaesig = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_ivaesig"))) &
                         ", ctr_ivadetr = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_ivadetr"))) &
                         ", ctr_ivadovuta = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_ivadovuta"))) &
                         ", ctr_ivacred = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_ivacred"))) &
                         ", ctr_debprec = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_debprec"))) &
                         ", ctr_credprec = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_credprec"))) &
                         ", ctr_credannoprec = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_credannoprec"))) &
                         ", ctr_versautoue = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_versautoue"))) &
                         ", ctr_credimposta = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_credimposta"))) &
                         ", ctr_interdov = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_interdov"))) &
                         ", ctr_accdov = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_accdov"))) &
                         ", ctr_impvers = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_impvers"))) &
                         ", ctr_impcred = " & CDblSQL(NTSCDec(dtr(nRow).Item("ctr_impcred"))) &
                         ", ctr_modulo = " & NTSCInt(dtr(nRow).Item("ctr_modulo")) &
                         ", ctr_metodo = " & NTSCInt(dtr(nRow).Item("ctr_metodo")) &
                         ", ctr_opstraor = " & CStrSQL(NTSCStr(dtr(nRow).Item("ctr_opstraor"))) &
                         " WHERE codditt = " & CStrSQL(strDitta) & " AND ctr_progr = " & nNumProgr &
                         " AND ctr_annoimp = " & nAnno &
                         " AND ctr_modulo = " & NTSCInt(dtr(nRow).Item("ctr_modulo", DataRowVersion.Original))
                Execute(strsql, , cn)
                dtr(nRow).AcceptChanges()
            Next

            ' ChiudiTrans ends the transaction opened by ApriTrans on cn. It must run before the
            ' connection is closed.
            ChiudiTrans()
            cn.Close()
            Return True

        Catch Exc As Exception
            ' IsInTrans guards the rollback, so a failure in ApriDB or ApriTrans does not try to
            ' roll back a transaction that never started.
            If IsInTrans = True Then AnnullaTrans()
            If cn IsNot Nothing Then
                If cn.State = ConnectionState.Open Then cn.Close()
            End If
            GestErr(Exc, Me)
        End Try
    End Function

    ''' <summary>
    ''' Builds the selection list: one record per row record, joined to its header. Headers without
    ''' rows do not appear because of the INNER JOIN. The DataSet returned by OpenRecordset replaces
    ''' ds and contains a table named ZOOM.
    ''' </summary>
    Public Overridable Function ApriZoom(strDitta As String, ByRef ds As DataSet) As Boolean
        Dim strsql As String = ""

        Try
            ' xx_periodicita labels the quarter. When ctr_mese is 0 it uses ctr_trimestre, with
            ' any value other than 1–3 giving the fourth quarter. Otherwise it maps the month:
            ' ctr_mese 5 gives the second quarter, and ctr_mese 0 with ctr_trimestre 3 gives the
            ' third.
            strsql = " SELECT ctt_progr, ctt_descr, ctt_annoimp, ctr_mese, ctr_trimestre, " &
                     " case when ctr_mese = 0 then (case when ctr_trimestre = 1 then '1° trimestre' when ctr_trimestre = 2 then '2° trimestre' when ctr_trimestre = 3 then '3° trimestre' else '4° trimestre' end) " &
                     " else " &
                     " (case when ctr_mese between 1 And 3 then '1° trimestre' when ctr_mese between 4 and 6 then '2° trimestre' when ctr_mese between 7 and 9 then '3° trimestre' else '4° trimestre' end) " &
                     " end as xx_periodicita " &
                     " FROM CTTESTATE " &
                     " INNER JOIN CTRIGHE ON ctrighe.codditt = cttestate.codditt and ctt_progr = ctr_progr and ctt_annoimp = ctR_annoimp " &
                     " WHERE cttestate.codditt = " & CStrSQL(strDitta)

            ds = OpenRecordset(strsql,, "ZOOM")
            Return True

        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function

    ''' <summary>
    ''' True when at least one other company, which anaziva places in strDitta's VAT group for the
    ''' year with a group period covering 1 October to 31 December of that year, has a quarterly
    ''' activity in tabatti for the same year. The leader itself is excluded by codditt &lt;&gt;
    ''' strDitta.
    ''' </summary>
    Public Overridable Function EsisteDittaTrim(strDitta As String, nAnno As Integer) As Boolean
        Dim strsql As String = ""
        Dim dtb As New DataTable

        Try
            strsql = " SELECT distinct codditt, tb_anno, tb_atmentri FROM tabatti" &
                     " where tb_anno = " & nAnno & " and tb_atmentri = 't' " &
                     " and codditt <> " & CStrSQL(strDitta) &
                     " and codditt in " &
                     " (select codditt from anaziva " &
                     " where ai_codditcg = " & CStrSQL(strDitta) &
                     " and ai_aanno = " & nAnno &
                     " and ai_dtinivgr <= " & CDataSQL(NTSCDate("01/10/" & nAnno)) &
                     " and ai_dtfiivgr >= " & CDataSQL(NTSCDate("31/12/" & nAnno)) & ")"

            dtb = OpenRecordset(strsql)
            If dtb.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function

    ''' <summary>
    ''' Returns the highest ctt_idinvio stored for the company, not the next one. MAX on this
    ''' varchar column compares text. "00009" and "00010" give "00010" because they have the same
    ''' length, while ids of different lengths would compare character by character.
    ''' </summary>
    Public Overridable Function GetIdInvio(strDitta As String, ByRef strIdInvio As String) As Boolean
        Dim strsql As String = ""
        Dim dtb As New DataTable

        Try
            strsql = " Select max(ctt_idinvio) As ID " &
                     " FROM cttestate" &
                     " WHERE codditt = " & CStrSQL(strDitta)

            dtb = OpenRecordset(strsql)
            ' The column default is a single space, so a blank maximum is treated like no value,
            ' and "00000" is returned.
            If dtb.Rows.Count > 0 AndAlso NTSCStr(dtb.Rows(0)("ID")).Trim <> "" Then
                strIdInvio = NTSCStr(dtb.Rows(0)("ID"))
            Else
                strIdInvio = "00000"
            End If

            Return True

        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function

    ''' <summary>
    ''' Returns every activity row of the company that is quarterly ('T') in the given year. The
    ''' result replaces dttOut.
    ''' </summary>
    Public Overridable Function ImpostaQuartoTrim(strDitta As String, nAnno As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strsql As String = ""

        Try
            strsql = " SELECT * FROM TABATTI " &
                     " WHERE codditt = " & CStrSQL(strDitta) &
                     " and tb_atmentri = 'T' AND tb_anno = " & nAnno

            dttOut = OpenRecordset(strsql)

            Return True
        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function

    ''' <summary>
    ''' Sums es_importo from estromis rows with origin 'V' for one company, year, month and
    ''' periodicity. An aggregate without GROUP BY returns one row, NULL when nothing matches, so
    ''' the result then depends on NTSCDec's handling of DBNull, and the zero branch is reached only
    ''' with no row at all.
    ''' </summary>
    Public Overridable Function GetEstromiss(strDitta As String, nAnno As Integer, nMese As Integer, strLpmentri As String) As Decimal
        Dim strsql As String = ""
        Dim dtb As New DataTable

        Try
            strsql = " SELECT sum(es_importo) as xx_importo" &
                     " FROM ESTROMIS " &
                     " where codditt = " & CStrSQL(strDitta) &
                     " and es_lipeanno = " & nAnno &
                     " and es_lipemese = " & nMese &
                     " and es_lpmentri = " & CStrSQL(strLpmentri) &
                     " and es_origestr = 'V' "

            dtb = OpenRecordset(strsql)

            If dtb.Rows.Count = 0 Then
                Return 0
            Else
                Return NTSCDec(dtb.Rows(0)("xx_importo"))
            End If

        Catch Exc As Exception
            GestErr(Exc, Me)
        Finally
            dtb.Clear()
            dtb.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same sum as GetEstromiss but fixed to monthly rows ('M') with origin 'M'. The month is the
    ''' only period filter.
    ''' </summary>
    Public Overridable Function EstromisDaMensATrim(strDitta As String, nAnno As Integer, nMese As Integer) As Decimal
        Dim strsql As String = ""
        Dim dtb As New DataTable
        Try
            strsql = " select sum(es_importo) as xx_importo" &
                     " from estromis " &
                     " where codditt = " & CStrSQL(strDitta) &
                     " and es_lipeanno = " & nAnno &
                     " and es_lpmentri = 'M' " &
                     " and es_lipemese = " & nMese &
                     " and es_origestr = 'M'"

            dtb = OpenRecordset(strsql)
            If dtb.Rows.Count > 0 Then
                Return NTSCDec(dtb.Rows(0)("xx_importo"))
            Else
                Return 0
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            dtb.Clear()
            dtb.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Fills the VP3 and VP2 tables of ds with detail rows for a printed check. VP3 is built from
    ''' purchase register ('A') movements. VP2 is derived from the same SQL text by string
    ''' replacement. Excluded registers are not filtered out: instead they are flagged in
    ''' xx3_regesclusa or xx2_regesclusa, which a report can show or skip.
    ''' </summary>
    Public Overridable Function StampaControlloVp2Vp3(strDitta As String, nAnnoIva As Integer, strDatini As String, strDatfin As String, strMentri As String, bIncludiArt15 As Boolean, bVp2DtComiva As Boolean, bVp3DtComiva As Boolean, ByRef ds As DataSet) As Boolean
        Dim strSQLvp2 As String = ""
        Dim strSQLvp2Where As String = ""
        Dim strSQLvp3Where As String = ""
        Dim strNumAcq As String = ""
        Dim strNumVend As String = ""
        Dim strNumCorr As String = ""

        Try
            ' Existing VP2 and VP3 tables are removed first, so the OpenRecordset calls below can
            ' add fresh tables with those names to the same DataSet.
            If ds IsNot Nothing Then
                If ds.Tables.Contains("VP2") = True Then
                    ds.Tables.Remove("VP2")
                End If
                If ds.Tables.Contains("VP3") = True Then
                    ds.Tables.Remove("VP3")
                End If
            End If

            ' Each setting is a semicolon-separated list of register numbers. A value of "2;5"
            ' becomes "in (2,5)" in the CASE. Blank settings add no WHEN clause.
            strNumVend = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegVendNum", " ", " ", " ")
            strNumAcq = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegAcqNum", " ", " ", " ")
            strNumCorr = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegCorrNum", " ", " ", " ")

            strSQLvp2 = " SELECT moviva.mi_datreg as mi3_datreg, month(moviva.mi_datreg) as xx3_mesereg, moviva.mi_numreg as mi3_numreg, moviva.mi_contocf as mi3_contocf, anagra.an_descr1 as xx3_contocf, " &
                        " moviva.mi_causale as mi3_causale, moviva.mi_tregiva as mi3_tregiva, moviva.mi_nregiva as mi3_nregiva, moviva.mi_codiva as mi3_codiva, " &
                        " moviva.mi_imponib as mi3_imponib, moviva.mi_dtcomiva as mi3_dtcomiva, month(moviva.mi_dtcomiva) as xx3_mesecomiva, moviva.mi_importo as mi3_importo," &
                        " tabcauc.tb_descauc as xx3_causale, tabciva.tb_desciva as xx3_codiva, " &
                        " case when moviva.mi_integr <> 'N' then 'S' " &
                        " when moviva.mi_tipoivaed = 'P' then 'S' " &
                        " when tabduri.tb_ftfig <> 'N' then 'S' " &
                        " when anagra.an_ckfe = 'I' then 'S' when anagra.an_ckfe = 'E' then 'S' " &
                        If(strNumAcq.Trim <> "", " when moviva.mi_tregiva = 'A' and moviva.mi_nregiva in (" & strNumAcq.Replace(";", ",") & ") then 'S' ", "") &
                        If(strNumVend.Trim <> "", " when moviva.mi_tregiva = 'V' and moviva.mi_nregiva in (" & strNumVend.Replace(";", ",") & ") then 'S' ", "") &
                        If(strNumCorr.Trim <> "", " when moviva.mi_tregiva = 'C' and moviva.mi_nregiva in (" & strNumCorr.Replace(";", ",") & ") then 'S' ", "") &
                        " else 'N' end as xx3_regesclusa " &
                        " FROM MOVIVA " &
                        " INNER JOIN ANAGRA ON moviva.codditt = anagra.codditt And moviva.mi_contocf = anagra.an_conto " &
                        " INNER JOIN TABDURI ON moviva.codditt = tabduri.codditt And moviva.mi_tregiva = tabduri.tb_utipreg And moviva.mi_nregiva = tabduri.tb_unumreg " &
                        " INNER JOIN TABATTI ON tabduri.codditt = tabatti.codditt And tabduri.tb_ucodatti = tabatti.tb_codatti And tabduri.tb_anno = tabatti.tb_anno " &
                        " INNER JOIN TABCIVA ON moviva.mi_codiva = tabciva.tb_codciva INNER JOIN TABCAUC ON moviva.mi_causale = tabcauc.tb_codcauc " &
                        " WHERE moviva.codditt = " & CStrSQL(strDitta)
            strSQLvp2 = strSQLvp2 & " AND mi_tregiva = 'A' AND tabduri.tb_anno = " & nAnnoIva.ToString & " AND tabatti.tb_atmentri = " & CStrSQL(strMentri)
            ' VP2 and VP3 take the same start and end dates. Each flag chooses separately whether
            ' they apply to mi_dtcomiva or mi_datreg3.
            strSQLvp2Where = " AND " & IIf(bVp2DtComiva = True, "mi_dtcomiva", "mi_datreg3").ToString & " >= " & CDataSQL(strDatini) & " AND " & IIf(bVp2DtComiva = True, "mi_dtcomiva", "mi_datreg3").ToString & " <= " & CDataSQL(strDatfin)
            strSQLvp3Where = " AND " & IIf(bVp3DtComiva = True, "mi_dtcomiva", "mi_datreg3").ToString & " >= " & CDataSQL(strDatini) & " AND " & IIf(bVp3DtComiva = True, "mi_dtcomiva", "mi_datreg3").ToString & " <= " & CDataSQL(strDatfin)

            If bIncludiArt15 = True Then
                strSQLvp2 = strSQLvp2 & " AND (tabciva.tb_tipiva <= 3 OR (tabciva.tb_tipiva = 4 AND tabciva.tb_art15 = '2') OR (tabciva.tb_tipiva = 4 AND tabciva.tb_art15 = 'S'))"
            Else
                strSQLvp2 = strSQLvp2 & " AND (tabciva.tb_tipiva <= 3 OR (tabciva.tb_tipiva = 4 AND tabciva.tb_art15 = '2'))"
            End If

            ' VP3 must run before the replacements that follow, because they rewrite strSQLvp2 in
            ' place.
            ds = OpenRecordset(strSQLvp2 & strSQLvp3Where,, "VP3", ds)

            ' The replacements depend on the exact text written above. Only rows whose causale has
            ' tb_tipreg2 blank keep their taxable amount, negated; the others get 0. The alias
            ' prefixes change from mi3_/xx3_ to mi2_/xx2_, and the amounts are negated. If the
            ' spacing or wording of the original text changes, a Replace silently does nothing.
            strSQLvp2 = strSQLvp2.Replace("moviva.mi_imponib", "CASE WHEN tabcauc.tb_tipreg2 = ' ' THEN moviva.mi_imponib * -1 ELSE 0 END").Replace("as mi3_", "as mi2_").Replace("as xx3_", "as xx2_")
            strSQLvp2 = strSQLvp2.Replace("moviva.mi_importo", "moviva.mi_importo * -1")
            ' The match needs the exact text "AND mi_tregiva = 'A'" that starts the purchase
            ' filter. VP2 reads the sales and receipts registers instead.
            strSQLvp2 = strSQLvp2.Replace("AND mi_tregiva = 'A'", "AND mi_tregiva IN ('V', 'C') ")
            ' Both Art15 variants begin with this same text, so VAT type 8 is admitted in VP2
            ' whatever bIncludiArt15 is.
            strSQLvp2 = strSQLvp2.Replace(" AND (tabciva.tb_tipiva <= 3 OR ", " AND (tabciva.tb_tipiva <= 3 OR tabciva.tb_tipiva = 8 OR ")

            ds = OpenRecordset(strSQLvp2 & strSQLvp2Where,, "VP2", ds)

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Main implementation of the VP2/VP3 totals and detail queries. A custom class may take over
    ''' the whole call. Otherwise one SQL text is built for purchase movements (VP3), run, then
    ''' rewritten for sales and receipts (VP2). The three bDaControllo flags switch from sums into
    ''' dVp2/dVp3 to detail tables in ds, and the first flag set decides the columns.
    ''' </summary>
    Public Overridable Function GetVp2Vp3(strDitta As String, nAnnoIva As Integer, strDatini As String, strDatfin As String,
                                          strMentri As String, ByRef dVp2 As Decimal, ByRef dVp3 As Decimal,
                                          bIncludiArt15 As Boolean, bDaControlloAutofatture As Boolean, bDaControlloArt15 As Boolean,
                                          ByRef ds As DataSet, bDaControlloContiEsclusi As Boolean, bVp2DtComiva As Boolean,
                                          bVp3DtComiva As Boolean) As Boolean
        Dim strsql As String = ""
        Dim strSQLWhere As String = ""
        Dim strSQLexpl As String = ""
        Dim dtb As New DataTable
        Dim strNumAcq As String = ""
        Dim strNumVend As String = ""
        Dim strNumCorr As String = ""
        Dim bIoss As Boolean = False
        Try
            Dim oRetVal As Object = Nothing
            ' The positions in args mirror the parameter order. The ByRef results are read back
            ' from indexes 5, 6 and 10, so adding a parameter means updating both the array and
            ' those indexes.
            Dim args As New ArrayList({strDitta, nAnnoIva, strDatini, strDatfin, strMentri, dVp2, dVp3, bIncludiArt15, bDaControlloAutofatture, bDaControlloArt15, ds, bDaControlloContiEsclusi, bVp2DtComiva, bVp3DtComiva})
            If CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod, args, oRetVal) = True Then
                dVp2 = NTSCDec(args(5))
                dVp3 = NTSCDec(args(6))
                ds = args(10)

                Return CBool(oRetVal)
            End If
            'Tabduri ha i campi tb_ioss, tb_azesteva, tb_valestest. Se non c'è il campo TB_IOSS significa che il database non è aggiornato alla release che aggiunge questa modifica.
            'La variabile bIoss serve per indicare se la tabella tabduri ha il campo tb_ioss
            strsql = " SELECT table_name FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'tabduri' AND COLUMN_NAME = 'tb_ioss'"
            If OpenRecordset(strsql).Rows.Count > 0 Then bIoss = True

            ' Both totals are reset before any query, so a query that returns no row leaves 0
            ' rather than the caller's value.
            dVp2 = 0
            dVp3 = 0

            strNumVend = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegVendNum", " ", " ", " ")
            strNumAcq = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegAcqNum", " ", " ", " ")
            strNumCorr = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegCorrNum", " ", " ", " ")

            ' Autofatture takes priority over Art15, and Art15 over conti esclusi. The plain sum
            ' is used only when no flag is set.
            If bDaControlloAutofatture = True Then
                strsql = " SELECT MI_DATREG, MI_NUMREG, MI_ANNPAR, MI_ALFPAR, MI_NUMPAR, MI_IMPONIB "
            ElseIf bDaControlloArt15 = True Then
                strsql = " select mi_codiva, tabciva.tb_desciva, TABCIVA.TB_TIPIVA, mi_datreg, mi_numreg, mi_annpar, mi_alfpar, mi_numpar, tabciva.tb_art15 "
            ElseIf bDaControlloContiEsclusi = True Then
                strsql = " SELECT MI_DATREG, MI_NUMREG, MI_ANNPAR, MI_ALFPAR, MI_NUMPAR, MI_IMPONIB, AN_CKFE, AN_CONTO, AN_DESCR1 "
            Else
                strsql = "SELECT sum(mi_imponib) as xx_imponib "
            End If

            strsql = strsql & " FROM moviva" &
                     " INNER JOIN anagra ON moviva.codditt = anagra.codditt AND moviva.mi_contocf = anagra.an_conto " &
                     " INNER JOIN tabduri ON moviva.codditt = tabduri.codditt AND moviva.mi_tregiva = tabduri.tb_utipreg AND moviva.mi_nregiva = tabduri.tb_unumreg " &
                     " INNER JOIN tabatti ON tabduri.codditt = tabatti.codditt AND tabduri.tb_ucodatti = tabatti.tb_codatti AND tabduri.tb_anno = tabatti.tb_anno " &
                     " INNER JOIN tabciva ON moviva.mi_codiva = tabciva.tb_codciva INNER JOIN tabcauc ON moviva.mi_causale = tabcauc.tb_codcauc"
            ' tabanaz is joined only in the autofatture mode. Its filter below keeps movements
            ' whose counterpart has the same partita IVA as the company itself.
            If bDaControlloAutofatture = True Then strsql = strsql & " inner join tabanaz on tabanaz.codditt = moviva.codditt "


            ' Counterparts with an_ckfe 'I' or 'E' are left out, except in the conti esclusi mode.
            ' That mode lists them, since those rows are what it exists to show.
            strsql = strsql & " WHERE moviva.codditt = " & CStrSQL(strDitta) & " AND mi_integr = 'N' AND mi_tipoivaed <> 'P' AND tabduri.tb_ftfig = 'N' AND mi_tregiva = 'A'" &
                              " AND tabduri.tb_anno = " & nAnnoIva.ToString & " AND tabatti.tb_atmentri = " & CStrSQL(strMentri) &
                              NTSCStr(IIf(bDaControlloContiEsclusi = False, " and anagra.an_ckfe <> 'I' and anagra.an_ckfe <> 'E'", ""))

            strSQLWhere = " AND " & IIf(bVp2DtComiva = True, "mi_dtcomiva", "mi_datreg3").ToString & " >= " & CDataSQL(strDatini) & " AND " & IIf(bVp2DtComiva = True, "mi_dtcomiva", "mi_datreg3").ToString & " <= " & CDataSQL(strDatfin)
            strSQLexpl = " AND " & IIf(bVp3DtComiva = True, "mi_dtcomiva", "mi_datreg3").ToString & " >= " & CDataSQL(strDatini) & " AND " & IIf(bVp3DtComiva = True, "mi_dtcomiva", "mi_datreg3").ToString & " <= " & CDataSQL(strDatfin)

            ' Purchase registers from IgnoraRegAcqNum are excluded with NOT IN. A setting of "1;4"
            ' becomes "not in (1,4)".
            If strNumAcq.Trim <> "" Then
                strsql = strsql & " and mi_nregiva not in (" & strNumAcq.Replace(";", ",") & ") "
            End If
            If bIncludiArt15 = True Then
                strsql = strsql & " AND (tabciva.tb_tipiva <= 3 OR (tabciva.tb_tipiva = 4 AND tabciva.tb_art15 = '2') OR (tabciva.tb_tipiva = 4 AND tabciva.tb_art15 = 'S'))"
            Else
                strsql = strsql & " AND (tabciva.tb_tipiva <= 3 OR (tabciva.tb_tipiva = 4 AND tabciva.tb_art15 = '2'))"
            End If

            If bDaControlloAutofatture = True Then strsql = strsql & " and tabanaz.tb_azpiva = anagra.an_pariva "

            ' The autofatture mode skips VP3 entirely. In the Art15 and conti esclusi modes, ds is
            ' replaced by a new DataSet whose first table is VP3.
            If bDaControlloAutofatture = False Then
                If bDaControlloArt15 = True Or bDaControlloContiEsclusi = True Then
                    ds = OpenRecordset(strsql & strSQLexpl,, "VP3")
                Else
                    dtb = OpenRecordset(strsql & strSQLexpl)
                    If dtb.Rows.Count > 0 Then
                        dVp3 = NTSCDec(dtb.Rows(0)("xx_imponib"))
                    End If
                    dtb.Clear()
                End If
            End If

            'VP2
            strsql = strsql.Replace("AND mi_tregiva = 'A'", "AND mi_tregiva IN ('V', 'C') AND tabcauc.tb_tipreg2 = ' '")
            ' For VP2 the purchase exclusion is removed again by matching its exact text. It is
            ' replaced by per-register conditions for sales and receipts.
            If strNumAcq.Trim <> "" Then
                strsql = strsql.Replace("and mi_nregiva not in (" & strNumAcq.Replace(";", ",") & ")", "")
            End If
            If strNumVend.Trim <> "" Then
                For Each strItem As String In strNumVend.Split(";")
                    If strItem.Trim <> "" Then
                        ' The CASE turns the condition into a no-op for other register types. With
                        ' "3" in the setting, sales register 3 is excluded, and receipts register
                        ' 3 is compared with -1 and stays in.
                        strsql = strsql & " AND mi_nregiva <> (CASE WHEN mi_tregiva = 'V' THEN " & strItem & " ELSE -1 END) "
                    End If
                Next
            End If
            If strNumCorr.Trim <> "" Then
                For Each strItem As String In strNumCorr.Split(";")
                    If strItem.Trim <> "" Then
                        strsql = strsql & " AND mi_nregiva <> (CASE WHEN mi_tregiva = 'C' THEN " & strItem & " ELSE -1 END) "
                    End If
                Next
            End If
            ' VAT type 8 is admitted only in VP2, by extending the opening of the type filter.
            ' This works whether or not Art15 is included.
            strsql = strsql.Replace(" AND (tabciva.tb_tipiva <= 3 OR ", " AND (tabciva.tb_tipiva <= 3 OR tabciva.tb_tipiva = 8 OR ")

            ' In a detail mode, VP2 is added to ds when it already holds tables, such as VP3 from
            ' above, and otherwise becomes a new DataSet. In the sum mode, ds is left as passed
            ' in.
            If bDaControlloAutofatture = True Or bDaControlloArt15 = True Or bDaControlloContiEsclusi = True Then
                If ds.Tables.Count > 0 Then
                    ds = OpenRecordset(strsql & strSQLWhere,, "VP2", ds)
                Else
                    ds = OpenRecordset(strsql & strSQLWhere,, "VP2")
                End If
            Else
                dtb = OpenRecordset(strsql & strSQLWhere)
                If dtb.Rows.Count > 0 Then
                    dVp2 = NTSCDec(dtb.Rows(0)("xx_imponib"))
                End If
                dtb.Clear()
            End If

            Return True
        Catch Exc As Exception
            GestErr(Exc, Me)
            ' On an exception the result is an explicit False. The Finally block still clears dtb
            ' after either Return.
            Return False
        Finally
            dtb.Clear()
            dtb.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Starts from the VAT due in tablipe, summed over the company's activities that use
    ''' ventilation, 74ter or used goods for the month and periodicity. It then adjusts that total
    ''' by the matching VAT amounts read from moviva. The result is the adjusted total, or 0 when
    ''' tablipe holds no such amount.
    ''' </summary>
    Public Overridable Function GetVp2AttivitScorporo(strDitta As String, nAnno As Integer, nMese As Integer, strMentri As String, strDtini As String, strDtfin As String) As Decimal
        Dim strsql As String = ""
        Dim dtb As New DataTable
        Dim dTotIvaDov As Decimal = 0
        Dim strNumVend As String = ""
        Dim strNumAcq As String = ""
        Dim strNumCorr As String = ""
        Dim bIOSS As Boolean = False
        Try
            'Tabduri ha i campi tb_ioss, tb_azesteva, tb_valestest. Se non c'è il campo TB_IOSS significa che il database non è aggiornato alla release che aggiunge questa modifica.
            'La variabile bIoss serve per indicare se la tabella tabduri ha il campo tb_ioss
            strsql = " SELECT table_name FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'tabduri' AND COLUMN_NAME = 'tb_ioss'"
            If OpenRecordset(strsql).Rows.Count > 0 Then bIOSS = True

            strsql = "SELECT SUM(tb_totivadov) as xx_totivadov" &
                     " FROM tablipe" &
                     " INNER JOIN tabatti ON tablipe.codditt = tabatti.codditt AND tablipe.tb_lipeanno = tabatti.tb_anno " &
                             " AND tablipe.tb_lipecodatti = tabatti.tb_codatti " &
                     " WHERE tablipe.codditt = " & CStrSQL(strDitta) &
                         " AND tablipe.tb_lipeanno = " & nAnno &
                         " AND tablipe.tb_lipemese = " & nMese &
                         " AND tablipe.tb_lpmentri = " & CStrSQL(strMentri) &
                         " AND (tabatti.tb_ventilcorr <> 'N' OR tabatti.tb_74ter <> 'N' OR tabatti.tb_beniusat <> 'N')" &
                         " AND tablipe.tb_lipecodatti > 0"
            dtb = OpenRecordset(strsql)
            ' A NULL SUM (no matching rows) is converted by NTSCDec, and an early exit follows
            ' when the total is 0.
            If dtb.Rows.Count > 0 Then dTotIvaDov = NTSCDec(dtb.Rows(0)("xx_totivadov"))

            If dTotIvaDov = 0 Then
                ' Exit Try jumps past the queries and the Return. The Finally block runs, and the
                ' function then ends without a Return value, so it yields Decimal 0.
                Exit Try
            End If

            strNumVend = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegVendNum", " ", " ", " ")
            strNumCorr = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegCorrNum", " ", " ", " ")

            strsql = "SELECT sum(mi_importo) as xx_ivadamoviva " &
                     " FROM moviva" &
                     " INNER JOIN tabduri ON moviva.codditt = tabduri.codditt " &
                     " AND moviva.mi_tregiva = tabduri.tb_utipreg " &
                     " AND moviva.mi_nregiva = tabduri.tb_unumreg" &
                     " INNER JOIN tabatti ON tabduri.codditt = tabatti.codditt " &
                     " AND tabduri.tb_ucodatti = tabatti.tb_codatti AND tabduri.tb_anno = tabatti.tb_anno" &
                     " INNER JOIN tabcauc ON moviva.mi_causale = tabcauc.tb_codcauc" &
                     " WHERE moviva.codditt = " & CStrSQL(strDitta) &
                         " AND mi_aliqiva <> 0 " &
                         " AND mi_importo <> 0 " &
                         " AND tb_tipreg in ('V', 'C') " &
                         " AND mi_tregiva in ('V', 'C')" &
                         " And mi_datreg3 BETWEEN " & CDataSQL(strDtini) & " And " & CDataSQL(strDtfin) &
                         " And tabduri.tb_anno = " & nAnno &
                         " And tabatti.tb_atmentri = " & CStrSQL(strMentri) &
                         " And (tabatti.tb_ventilcorr <> 'N' OR tabatti.tb_74ter <> 'N' OR tabatti.tb_beniusat <> 'N')"
            If strNumVend.Trim <> "" Then
                For Each strItem As String In strNumVend.Split(";")
                    If strItem.Trim <> "" Then
                        strsql = strsql & " AND mi_nregiva <> (CASE WHEN mi_tregiva = 'V' THEN " & strItem & " ELSE -1 END) "
                    End If
                Next
            End If
            If strNumCorr.Trim <> "" Then
                For Each strItem As String In strNumCorr.Split(";")
                    If strItem.Trim <> "" Then
                        strsql = strsql & " AND mi_nregiva <> (CASE WHEN mi_tregiva = 'C' THEN " & strItem & " ELSE -1 END) "
                    End If
                Next
            End If
            dtb = OpenRecordset(strsql)
            If dtb.Rows.Count > 0 Then
                ' Subtracting x * -1 is the same as adding x. With 1000 due and a sales VAT sum of
                ' -200, the total becomes 800.
                dTotIvaDov -= NTSCDec(dtb.Rows(0)("xx_ivadamoviva")) * -1
            End If

            'Condizione tb_tipmov <> 'P' per non prendere in considerazione le fatture periodiche
            strNumAcq = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegAcqNum", " ", " ", " ")
            ' This query filters on the causale's tb_tipreg2 instead of tb_tipreg, and excludes
            ' tb_tipmov 'P'. Purchase registers listed in IgnoraRegAcqNum are removed with NOT IN.
            ' The result adjusts dTotIvaDov the same way as the first query.
            strsql = "SELECT sum(mi_importo) as xx_ivadamoviva " &
                     " FROM moviva" &
                     " INNER JOIN tabduri ON moviva.codditt = tabduri.codditt " &
                     " AND moviva.mi_tregiva = tabduri.tb_utipreg " &
                     " AND moviva.mi_nregiva = tabduri.tb_unumreg" &
                     " INNER JOIN tabatti ON tabduri.codditt = tabatti.codditt " &
                     " AND tabduri.tb_ucodatti = tabatti.tb_codatti AND tabduri.tb_anno = tabatti.tb_anno" &
                     " INNER JOIN tabcauc ON moviva.mi_causale = tabcauc.tb_codcauc" &
                     " WHERE moviva.codditt = " & CStrSQL(strDitta) &
                         " AND mi_aliqiva <> 0 " &
                         " AND mi_importo <> 0 " &
                         " AND tb_tipreg2 in ('V', 'C') " &
                         " AND mi_tregiva in ('V', 'C') and tb_tipmov <> 'P' " &
                         " And mi_datreg3 BETWEEN " & CDataSQL(strDtini) & " And " & CDataSQL(strDtfin) &
                         " And tabduri.tb_anno = " & nAnno &
                         " And tabatti.tb_atmentri = " & CStrSQL(strMentri) &
                         " And (tabatti.tb_ventilcorr <> 'N' OR tabatti.tb_74ter <> 'N' OR tabatti.tb_beniusat <> 'N')"
            If strNumAcq.Trim <> "" Then
                strsql = strsql & " AND mi_nregiva not in (" & strNumAcq.Replace(";", ",") & ")"
            End If
            dtb = OpenRecordset(strsql)
            If dtb.Rows.Count > 0 Then
                dTotIvaDov -= NTSCDec(dtb.Rows(0)("xx_ivadamoviva")) * -1
            End If

            Return dTotIvaDov

        Catch Exc As Exception
            GestErr(Exc, Me)
        Finally
            ' Unlike the other methods here, only Clear is called on dtb, not Dispose.
            dtb.Clear()
        End Try
    End Function

    ''' <summary>
    ''' For each company in strDitta's VAT group whose group period covers the processing period,
    ''' returns one value per matching tablipe row: the VAT to pay plus interest minus VAT credit.
    ''' The quarter is recognised only from the exact start string.
    ''' </summary>
    Public Overridable Function ImpostaIvaEsigDetrGruppo(strDitta As String, nAnno As Integer,
                                                         strInizioElaborazione As String, strFineElaborazione As String,
                                                         strTipoElab As String, ByRef dttOut As DataTable) As Boolean
        Dim strsql As String = ""
        Dim strWhereDataPeriod As String = ""

        Try

            ' Only the four strings "01/01/", "01/04/", "01/07/" and "01/10/" followed by nAnno
            ' are recognised. Any other start leaves strWhereDataPeriod empty, so the SQL ends up
            ' with two adjacent ANDs, fails, and the method returns False through the Catch.
            Select Case strInizioElaborazione
                Case "01/01/" & nAnno
                    ' "M" picks the three monthly rows, "T" picks the quarterly row stored under
                    ' the quarter's last month, and any other code picks either kind. For example,
                    ' "01/04/" with "E" matches months 4–6 monthly or month 6 quarterly.
                    If strTipoElab = "M" Then
                        strWhereDataPeriod = " tb_lpmentri = 'M' and tb_lipemese between 1 and 3 "
                    ElseIf strTipoElab = "T" Then
                        strWhereDataPeriod = " TB_LPMENTRI = 't' AND TB_LIPEMESE = 3 "
                    Else
                        strWhereDataPeriod = " ((tb_lpmentri = 'm' and tb_lipemese between 1 and 3) OR (tb_lpmentri = 't' and tb_lipemese = 3))"
                    End If
                Case "01/04/" & nAnno
                    If strTipoElab = "M" Then
                        strWhereDataPeriod = " tb_lpmentri = 'M' and tb_lipemese between 4 and 6 "
                    ElseIf strTipoElab = "T" Then
                        strWhereDataPeriod = " TB_LPMENTRI = 't' AND TB_LIPEMESE = 6 "
                    Else
                        strWhereDataPeriod = " ((tb_lpmentri = 'm' and tb_lipemese between 4 and 6) OR (tb_lpmentri = 't' and tb_lipemese = 6))"
                    End If
                Case "01/07/" & nAnno
                    If strTipoElab = "M" Then
                        strWhereDataPeriod = " tb_lpmentri = 'M' and tb_lipemese between 7 and 9 "
                    ElseIf strTipoElab = "T" Then
                        strWhereDataPeriod = " TB_LPMENTRI = 't' AND TB_LIPEMESE = 9 "
                    Else
                        strWhereDataPeriod = " ((tb_lpmentri = 'm' and tb_lipemese between 7 and 9) OR (tb_lpmentri = 't' and tb_lipemese = 9))"
                    End If
                Case "01/10/" & nAnno
                    If strTipoElab = "M" Then
                        strWhereDataPeriod = " tb_lpmentri = 'M' and tb_lipemese between 10 and 12 "
                    ElseIf strTipoElab = "T" Then
                        strWhereDataPeriod = " TB_LPMENTRI = 't' AND TB_LIPEMESE = 12 "
                    Else
                        strWhereDataPeriod = " ((tb_lpmentri = 'm' and tb_lipemese between 10 and 12) OR (tb_lpmentri = 't' and tb_lipemese = 12))"
                    End If
            End Select

            ' SOMMA is computed per row. A row with 500 to pay, 5 interest and 100 credit gives
            ' 405, and rows are not added together here. Only activity 0 rows are read.
            strsql = " select tb_ivadavers + tb_interessi - tb_ivaacredi as SOMMA " &
                     " FROM TABLIPE " &
                     " where tb_lipeanno = " & nAnno & " and tb_lipecodatti = 0 " &
                     " and " & strWhereDataPeriod &
                     " and codditt IN (SELECT codditt from ANAZIVA " &
                     "                 where ai_aanno = " & nAnno &
                     "                 and ai_codditcg = " & CStrSQL(strDitta) &
                     "                 and ai_dtinivgr <= " & CDataSQL(strInizioElaborazione) &
                     "                 and ai_dtfiivgr >= " & CDataSQL(strFineElaborazione) & ")"

            dttOut = OpenRecordset(strsql)
            Return True

        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function

    ''' <summary>
    ''' Delegates to the eight-parameter overload with bIncludiArt15 True. The date column is always
    ''' mi_datreg3 on this path.
    ''' </summary>
    <Obsolete>
    Public Overridable Function GetVp2Vp3(strDitta As String, nAnnoIva As Integer, strDatini As String, strDatfin As String, strMentri As String, ByRef dVp2 As Decimal, ByRef dVp3 As Decimal) As Boolean
        Try
            Return GetVp2Vp3(strDitta, nAnnoIva, strDatini, strDatfin, strMentri, dVp2, dVp3, True)

        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function
    ''' <summary>
    ''' Standalone implementation of the VP2 and VP3 sums, with a custom-class hook. It uses
    ''' mi_datreg3 for both periods and always excludes an_ckfe-flagged counterparts through the
    ''' join only. VP2 is returned negated: a sales sum of -1500 gives dVp2 = 1500.
    ''' </summary>
    Public Overridable Function GetVp2Vp3(strDitta As String, nAnnoIva As Integer, strDatini As String, strDatfin As String, strMentri As String, ByRef dVp2 As Decimal, ByRef dVp3 As Decimal, bIncludiArt15 As Boolean) As Boolean
        Dim strsql As String = ""
        Dim dtb As New DataTable
        Dim bArt15 As Boolean = False
        Dim strNumAcq As String = ""
        Dim strNumVend As String = ""
        Dim strNumCorr As String = ""
        Try
            Dim oRetVal As Object = Nothing
            Dim args As New ArrayList({strDitta, nAnnoIva, strDatini, strDatfin, strMentri, dVp2, dVp3, bIncludiArt15})
            If CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod, args, oRetVal) = True Then
                dVp2 = NTSCDec(args(5))
                dVp3 = NTSCDec(args(6))

                Return CBool(oRetVal)
            End If

            dVp2 = 0
            dVp3 = 0

            ' Checks whether tabciva has the tb_art15 column. If it does not, Art15 codes are
            ' recognised by '15' in their description.
            If bIncludiArt15 = True Then
                strsql = " select sys.columns.* from sys.objects inner join sys.columns ON sys.objects.object_id = sys.columns.object_id " &
                         " WHERE sys.objects.name = 'tabciva' and sys.columns.name = 'tb_art15'"
                dtb = OpenRecordset(strsql)
                If dtb.Rows.Count > 0 Then
                    bArt15 = True
                End If
            End If

            strNumVend = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegVendNum", " ", " ", " ")
            strNumAcq = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegAcqNum", " ", " ", " ")
            strNumCorr = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegCorrNum", " ", " ", " ")

            strsql = "SELECT sum(mi_imponib) as xx_imponib " &
                     " FROM moviva" &
                     " INNER JOIN anagra ON moviva.codditt = anagra.codditt AND moviva.mi_contocf = anagra.an_conto " &
                     " INNER JOIN tabduri ON moviva.codditt = tabduri.codditt AND moviva.mi_tregiva = tabduri.tb_utipreg AND moviva.mi_nregiva = tabduri.tb_unumreg " &
                     " INNER JOIN tabatti ON tabduri.codditt = tabatti.codditt AND tabduri.tb_ucodatti = tabatti.tb_codatti AND tabduri.tb_anno = tabatti.tb_anno " &
                     " INNER JOIN tabciva ON moviva.mi_codiva = tabciva.tb_codciva INNER JOIN tabcauc ON moviva.mi_causale = tabcauc.tb_codcauc" &
                     " WHERE moviva.codditt = " & CStrSQL(strDitta) & " AND mi_integr = 'N' AND mi_tipoivaed <> 'P' AND tabduri.tb_ftfig = 'N' AND mi_tregiva = 'A'" &
                           " AND tabduri.tb_anno = " & nAnnoIva.ToString & " AND tabatti.tb_atmentri = " & CStrSQL(strMentri) & " AND mi_datreg3 >= " & CDataSQL(strDatini) & " AND mi_datreg3 <= " & CDataSQL(strDatfin)
            If strNumAcq.Trim <> "" Then
                strsql = strsql & " and mi_nregiva not in (" & strNumAcq.Replace(";", ",") & ") "
            End If
            If bIncludiArt15 = True Then
                ' The IIf text also closes the two parentheses opened before it. Both variants
                ' leave a balanced expression that starts with "AND (tabciva.tb_tipiva <= 3 OR ".
                strsql = strsql & " AND (tabciva.tb_tipiva <= 3 OR (tabciva.tb_tipiva = 4 AND " & NTSCStr(IIf(bArt15 = True, "tabciva.tb_art15 = 'S'))", "tabciva.tb_desciva like '%15%'))"))
            Else
                strsql = strsql & " AND tabciva.tb_tipiva <= 3 " 'No Art15
            End If
            dtb = OpenRecordset(strsql)
            If dtb.Rows.Count > 0 Then
                dVp3 = NTSCDec(dtb.Rows(0)("xx_imponib"))
            End If
            dtb.Clear()

            'VP2
            strsql = strsql.Replace("AND mi_tregiva = 'A'", "AND mi_tregiva IN ('V', 'C') AND tabcauc.tb_tipreg2 = ' '")
            If strNumAcq.Trim <> "" Then
                strsql = strsql.Replace("and mi_nregiva not in (" & strNumAcq.Replace(";", ",") & ")", "")
            End If
            If strNumVend.Trim <> "" Then
                For Each strItem As String In strNumVend.Split(";")
                    If strItem.Trim <> "" Then
                        strsql = strsql & " AND mi_nregiva <> (CASE WHEN mi_tregiva = 'V' THEN " & strItem & " ELSE -1 END) "
                    End If
                Next
            End If
            If strNumCorr.Trim <> "" Then
                For Each strItem As String In strNumCorr.Split(";")
                    If strItem.Trim <> "" Then
                        strsql = strsql & " AND mi_nregiva <> (CASE WHEN mi_tregiva = 'C' THEN " & strItem & " ELSE -1 END) "
                    End If
                Next
            End If
            ' Which Replace applies depends on which type filter was appended above. The Art15
            ' form is extended in place, and the plain form is wrapped in parentheses. Either way,
            ' type 8 is admitted for VP2 only.
            If bIncludiArt15 = True Then
                strsql = strsql.Replace(" AND (tabciva.tb_tipiva <= 3 OR ", " AND (tabciva.tb_tipiva <= 3 OR tabciva.tb_tipiva = 8 OR ")
            Else
                strsql = strsql.Replace("AND tabciva.tb_tipiva <= 3 ", "AND (tabciva.tb_tipiva <= 3 OR tabciva.tb_tipiva = 8)")
            End If
            dtb = OpenRecordset(strsql)
            If dtb.Rows.Count > 0 Then
                dVp2 = NTSCDec(dtb.Rows(0)("xx_imponib")) * -1
            End If
            dtb.Clear()

            Return True
        Catch Exc As Exception
            GestErr(Exc, Me)
        Finally
            dtb.Clear()
        End Try
    End Function
    ''' <summary>
    ''' Delegates with bDaControlloContiEsclusi False. Overload resolution picks the
    ''' twelve-parameter overload, which in turn calls the main one with both date flags False.
    ''' </summary>
    <Obsolete>
    Public Overridable Function GetVp2Vp3(strDitta As String, nAnnoIva As Integer, strDatini As String, strDatfin As String, strMentri As String, ByRef dVp2 As Decimal, ByRef dVp3 As Decimal, bIncludiArt15 As Boolean, bDaControlloAutofatture As Boolean, bDaControlloArt15 As Boolean, ByRef ds As DataSet) As Boolean
        Try
            Return GetVp2Vp3(strDitta, nAnnoIva, strDatini, strDatfin, strMentri, dVp2, dVp3, bIncludiArt15, bDaControlloAutofatture, bDaControlloArt15, ds, False)

        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function
    ''' <summary>
    ''' Returns full movement rows from the sales and receipts registers (causale tb_tipreg2 blank)
    ''' where the counterpart's partita IVA equals the company's own. Excluded sales and receipts
    ''' registers are filtered out, and VAT type 8 is always admitted. dttOut first holds the column
    ''' probe and is then overwritten by the result.
    ''' </summary>
    Public Overridable Function GetAutofatture(strDitta As String, nAnnoIva As Integer, strDatini As String, strDatfin As String, strMentri As String, bIncludiArt15 As Boolean, ByRef dttOut As DataTable) As Boolean
        Dim strsql As String = ""
        Dim bArt15 As Boolean = False
        Dim strNumVend As String = ""
        Dim strNumCorr As String = ""
        Try
            If bIncludiArt15 = True Then
                strsql = " select sys.columns.* from sys.objects inner join sys.columns ON sys.objects.object_id = sys.columns.object_id " &
                         " WHERE sys.objects.name = 'tabciva' and sys.columns.name = 'tb_art15'"
                dttOut = OpenRecordset(strsql)
                If dttOut.Rows.Count > 0 Then
                    bArt15 = True
                End If
            End If

            strNumVend = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegVendNum", " ", " ", " ")
            strNumCorr = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegCorrNum", " ", " ", " ")

            strsql = " SELECT * " &
                     " FROM moviva" &
                     " INNER JOIN anagra ON moviva.codditt = anagra.codditt AND moviva.mi_contocf = anagra.an_conto " &
                     " INNER JOIN tabduri ON moviva.codditt = tabduri.codditt AND moviva.mi_tregiva = tabduri.tb_utipreg AND moviva.mi_nregiva = tabduri.tb_unumreg " &
                     " INNER JOIN tabatti ON tabduri.codditt = tabatti.codditt AND tabduri.tb_ucodatti = tabatti.tb_codatti AND tabduri.tb_anno = tabatti.tb_anno " &
                     " INNER JOIN tabciva ON moviva.mi_codiva = tabciva.tb_codciva INNER JOIN tabcauc ON moviva.mi_causale = tabcauc.tb_codcauc" &
                     " INNER JOIN tabanaz  on TABANAZ.CODDITT = moviva.codditt " &
                     " WHERE moviva.codditt = " & CStrSQL(strDitta) & " AND mi_integr = 'N' AND mi_tipoivaed <> 'P' AND tabduri.tb_ftfig = 'N' AND mi_tregiva IN ('V', 'C') AND tabcauc.tb_tipreg2 = ' '" &
                           " AND tabduri.tb_anno = " & nAnnoIva.ToString & " AND tabatti.tb_atmentri = " & CStrSQL(strMentri) & " AND mi_datreg3 >= " & CDataSQL(strDatini) & " AND mi_datreg3 <= " & CDataSQL(strDatfin) &
                           " and anagra.an_pariva = tabanaz.tb_azpiva "

            If strNumVend.Trim <> "" Then
                For Each strItem As String In strNumVend.Split(";")
                    If strItem.Trim <> "" Then
                        strsql = strsql & " AND mi_nregiva <> (CASE WHEN mi_tregiva = 'V' THEN " & strItem & " ELSE -1 END) "
                    End If
                Next
            End If
            If strNumCorr.Trim <> "" Then
                For Each strItem As String In strNumCorr.Split(";")
                    If strItem.Trim <> "" Then
                        strsql = strsql & " AND mi_nregiva <> (CASE WHEN mi_tregiva = 'C' THEN " & strItem & " ELSE -1 END) "
                    End If
                Next
            End If
            If bIncludiArt15 = True Then
                ' Without the tb_art15 column, Art15 codes are recognised by '15' in their
                ' description, as in the eight-parameter GetVp2Vp3.
                strsql = strsql & " AND (tabciva.tb_tipiva <= 3 OR tabciva.tb_tipiva = 8 OR (tabciva.tb_tipiva = 4 AND " & NTSCStr(IIf(bArt15 = True, "tabciva.tb_art15 ='S'))", "tabciva.tb_desciva like '%15%'))"))
            Else
                strsql = strsql & "AND (tabciva.tb_tipiva <= 3 OR tabciva.tb_tipiva = 8)"
            End If

            dttOut = OpenRecordset(strsql)

            Return True
        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function
    ''' <summary>
    ''' Offers the call to a custom class first, copying its ByRef results back from args. Otherwise
    ''' it delegates with both date flags False, so VP2 and VP3 are both filtered on mi_datreg3.
    ''' </summary>
    <Obsolete>
    Public Overridable Function GetVp2Vp3(strDitta As String, nAnnoIva As Integer, strDatini As String, strDatfin As String, strMentri As String, ByRef dVp2 As Decimal, ByRef dVp3 As Decimal, bIncludiArt15 As Boolean, bDaControlloAutofatture As Boolean, bDaControlloArt15 As Boolean, ByRef ds As DataSet, bDaControlloContiEsclusi As Boolean) As Boolean
        Try
            Dim oRetVal As Object = Nothing
            Dim args As New ArrayList({strDitta, nAnnoIva, strDatini, strDatfin, strMentri, dVp2, dVp3, bIncludiArt15, bDaControlloAutofatture, bDaControlloArt15, ds, bDaControlloContiEsclusi})
            If CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod, args, oRetVal) = True Then
                dVp2 = NTSCDec(args(5))
                dVp3 = NTSCDec(args(6))
                ds = args(10)

                Return CBool(oRetVal)
            End If

            Return GetVp2Vp3(strDitta, nAnnoIva, strDatini, strDatfin, strMentri, dVp2, dVp3, bIncludiArt15, bDaControlloAutofatture, bDaControlloArt15, ds, bDaControlloContiEsclusi, False, False)

        Catch Exc As Exception
            GestErr(Exc, Me)
        End Try
    End Function

End Class
