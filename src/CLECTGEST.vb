' Business entity for the periodic IVA liquidation communication. Init creates the data-access
' object and a send entity, reads the BSCTGEST options and the major release, and fills the
' reserved-name list. Elabora is the extraction path. It opens an empty dataset, builds one header
' row from company data and the public fields the caller set, then gets liquidation rows from the
' data layer and checks them. It computes VP2/VP3 per row, logs notable registrations and inserts
' the rows either one by one or merged. The public fields act as shared parameters, and Init must
' run before the other methods because they all reach the database through oCldGest.
Partial Public Class CLECTGEST
   Inherits CLE__BASE

#Region "Dichiarazioni"

   ''' <summary>
   ''' Holds the base data-access object after Init, typed for this module; it is Nothing before
   ''' Init, and every database read in this class goes through it.
   ''' </summary>
   Public oCldGest As CLDCTGEST
   ''' <summary>
   ''' Options read by LeggiRegistro from the BSCTGEST/OPZIONI settings, with the defaults passed
   ''' there when nothing is stored.
   ''' </summary>
   Public bEstromisIvaF24 As Boolean = False
   Public bRecentDataImpegno As Boolean = False
   Public strPrimoIdInvio As String = ""
   Public strPercorsoFile As String = ""
   Public bProteggiPDF As Boolean = False

   ''' <summary>
   ''' Together with nAnno, identifies the declaration; Elabora briefly replaces both to open an
   ''' empty dataset and then uses the restored values as row defaults.
   ''' </summary>
   Public nProgr As Integer = 0
   Public strDescrElab As String = ""
   Public nAnno As Integer = 0
   ''' <summary>
   ''' Compared in Elabora against "M" and "E" (monthly-like) and "T" (quarterly).
   ''' </summary>
   Public strPeriodicita As String = ""
   Public bIvaDiGruppo As Boolean = False
   Public bAccorpaMeseTrim As Boolean = False
   Public bIncludiArt15 As Boolean = False
   Public bInEstrazioneDati As Boolean = False
   ''' <summary>
   ''' In the group-end branch the quarter flags are tested in If/ElseIf order, so the first true
   ''' one wins, while the merge month search uses separate Ifs, so the last true one wins; with b2
   ''' and b3 both set, ctt_ultmese becomes 3 but the searched month is "9".
   ''' </summary>
   Public b1Trimestre As Boolean = False
   Public b2Trimestre As Boolean = False
   Public b3Trimestre As Boolean = False
   Public b4Trimestre As Boolean = False
   Public b5Trimestre As Boolean = False
   ''' <summary>
   ''' Parsed with NTSCDate and compared with the group-IVA start and end dates read from ANAZIVA.
   ''' </summary>
   Public strInizioPeriodo As String = ""
   Public strFinePeriodo As String = ""
   ''' <summary>
   ''' Read by Elabora right after it calls IvaDiGruppo(nAnno) to decide whether to look at the
   ''' group dates.
   ''' </summary>
   Public bDittaIvaDiGruppo As Boolean = False
   Public bDittaCapogruppo As Boolean = False
   ''' <summary>
   ''' Only changes the wording written into ctt_param (competence date versus registration date).
   ''' </summary>
   Public bVp2DtComiva As Boolean = False
   Public bVp3DtComiva As Boolean = False
   Public strDescrVP10 As String = ""

   ''' <summary>
   ''' When False, the intermediary fields below are not copied into the header row.
   ''' </summary>
   Public bImpTrasmissione As Boolean = False
   Public strCodFisInter As String = ""
   Public strDataImpegno As String = ""
   Public nImpPresentazione As Integer = 0
   Public bFirmaInter As Boolean = False
   Public strCodFisDich As String = ""
   Public nCodCarica As Integer = 0
   Public strCodFisSoc As String = ""
   Public bFirmaDich As Boolean = False

   ''' <summary>
   ''' Elabora sets both flags to False whenever extraction stops on missing data, rows to reprocess
   ''' or an exception.
   ''' </summary>
   Public bTestataHasChanges As Boolean = False
   Public bRigheHasChanges As Boolean = False
   ''' <summary>
   ''' Reserved device names, filled in upper case by Init; stays Nothing until Init runs.
   ''' </summary>
   Public strNomiRiservati As List(Of String) = Nothing
   Public bCreazioneAnnullata As Boolean = False
   Public strNomeFile As String = ""

   Public strIndirEmail As String = ""
   Public strIndirEmail2 As String = ""
   Public bInvioOK1 As Boolean = True
   Public bInvioOK2 As Boolean = True
   Public bAllegaPDF As Boolean = False
   Public bPDFOK As Boolean = True
   Public bComprimiXml As Boolean = False
   Public oCleSend As CLE__SEND

   Public dMinImpIva As Decimal = 0
   ''' <summary>
   ''' Accumulated while VP2/VP3 are computed; Elabora empties them first and writes a log only if
   ''' at least one is non-empty afterwards.
   ''' </summary>
   Public strLogAutofatture As String = ""
   Public strLogArt15NoFuoriCampo As String = ""
   Public strLogContiEsclusi As String = ""

#End Region

   Public strBnFileVer As String = "0"
   Public strBeFileVer As String = "0"
   Public strBdFileVer As String = "0"

   ''' <summary>
   ''' Taken from rel_maior of the RELEASE lookup in ImpostaMajorRelease; it stays 0 when that
   ''' lookup returns no row.
   ''' </summary>
   Public nMajor As Integer = 0

#Region "Dichiarazione di property"

   Private Moduli_P As Integer = 0
   Public ReadOnly Property Moduli() As Integer
      Get
         Return Moduli_P
      End Get
   End Property
   Private ModuliExt_P As Integer = 0
   Public ReadOnly Property ModuliExt() As Integer
      Get
         Return ModuliExt_P
      End Get
   End Property

   Private ModuliSup_P As Integer = 0
   Public ReadOnly Property ModuliSup() As Integer
      Get
         Return ModuliSup_P
      End Get
   End Property

   ''' <summary>
   ''' Starts at 4096 while the other module values start at 0; none of these read-only properties
   ''' is changed in this class.
   ''' </summary>
   Private ModuliSupExt_P As Integer = 4096
   Public ReadOnly Property ModuliSupExt() As Integer
      Get
         Return ModuliSupExt_P
      End Get
   End Property

   Private ModuliPtn_P As Integer = 0
   Public ReadOnly Property ModuliPtn() As Integer
      Get
         Return ModuliPtn_P
      End Get
   End Property
   Private ModuliPtnExt_P As Integer = 0
   Public ReadOnly Property ModuliPtnExt() As Integer
      Get
         Return ModuliPtnExt_P
      End Get
   End Property

#End Region

   Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
      ' The base Init creates the data-access object from strNomeDal, so the default name must be
      ' swapped first; otherwise ocldBase would not be the CLDCTGEST that the next assignment
      ' expects.
      If strNomeDal = "BD__BASE" Then strNomeDal = "BDCTGEST"
      MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
      oCldGest = ocldBase
      oCldGest.Init(oApp)

      'CLE_SEND
      Dim oTmp As Object = Nothing
      Dim strErr As String = ""
      ' Loads BE__SEND from BNCTGEST; on failure an error event is raised only when a message came
      ' back, and Init returns False before reading options or the release.
      If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCTGEST", "BE__SEND", oTmp, strErr, False, "", "") Then
         If strErr <> "" Then
            ThrowRemoteEvent(New NTSEventArgs("", strErr))
         End If
         Return False
      End If
      oCleSend = oTmp
      ' The handler is attached before oCleSend.Init so that events raised during its
      ' initialisation are already relayed.
      AddHandler oCleSend.RemoteEvent, AddressOf GestisciEventiEntitySend
      oCleSend.Init(oApp, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

      ' Both calls need oCldGest, so they must stay after the assignment above.
      LeggiRegistro()

      Me.ImpostaMajorRelease()

      ' A new list is built on every Init, so calling Init again does not create duplicate names.
      strNomiRiservati = New List(Of String)
      strNomiRiservati.Add("CON")
      strNomiRiservati.Add("PRN")
      strNomiRiservati.Add("AUX")
      strNomiRiservati.Add("NUL")
      strNomiRiservati.Add("COM1")
      strNomiRiservati.Add("COM2")
      strNomiRiservati.Add("COM3")
      strNomiRiservati.Add("COM4")
      strNomiRiservati.Add("COM5")
      strNomiRiservati.Add("COM6")
      strNomiRiservati.Add("COM7")
      strNomiRiservati.Add("COM8")
      strNomiRiservati.Add("COM9")
      strNomiRiservati.Add("LPT1")
      strNomiRiservati.Add("LPT2")
      strNomiRiservati.Add("LPT3")
      strNomiRiservati.Add("LPT4")
      strNomiRiservati.Add("LPT5")
      strNomiRiservati.Add("LPT6")
      strNomiRiservati.Add("LPT7")
      strNomiRiservati.Add("LPT8")
      strNomiRiservati.Add("LPT9")

      Return True
   End Function

   ''' <summary>
   ''' Passes events from the send entity on unchanged as this entity's own, so callers listen in
   ''' one place.
   ''' </summary>
   Public Overridable Sub GestisciEventiEntitySend(ByVal sender As Object, ByRef e As NTSEventArgs)
      Try
         ThrowRemoteEvent(e)
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   Public Overridable Sub LeggiRegistro()
      Try
         ' With the default values passed, EstromisIvaF24 and ProteggiPDF are off and
         ' RecentDataImpegno is on when the setting is absent.
         bEstromisIvaF24 = oCldGest.GetSettingBus("BSCTGEST", "OPZIONI", ".", "EstromisIvaF24", "0", " ", "0")
         bRecentDataImpegno = oCldGest.GetSettingBus("BSCTGEST", "OPZIONI", ".", "RecentDataImpegno", "-1", " ", "-1")
         ' The string defaults are a single space, not an empty string.
         strPrimoIdInvio = oCldGest.GetSettingBus("BSCTGEST", "OPZIONI", ".", "PrimoIdInvio", " ", " ", " ")
         strPercorsoFile = oCldGest.GetSettingBus("BSCTGEST", "OPZIONI", ".", "PercorsoFile", " ", " ", " ")
         bProteggiPDF = oCldGest.GetSettingBus("BSCTGEST", "OPZIONI", ".", "ProteggiPDF", "0", " ", "0")
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   Public Overridable Sub ImpostaMajorRelease()
      Dim dttSettings As New DataTable

      Try
         ' Adds a RELEASE entry to the DAL configuration table only if it is missing, so the
         ' ValCodiceDb lookup below can resolve table release by rel_cod; AcceptChanges keeps the
         ' row from being seen as a pending insert.
         If oApp.DbAp.dttDalconf.Select("dl_nome = 'RELEASE'").Length = 0 Then
            oApp.DbAp.dttDalconf.Rows.Add(New Object() {"RELEASE", "release", "N", "rel_", "rel_cod", "N", "rel_maior", "D"})
            oApp.DbAp.dttDalconf.AcceptChanges()
         End If

         ' Reads release code "1" into dttSettings.
         oCldGest.ValCodiceDb("1", "", "RELEASE", "N", "", dttSettings, "", "", "")

         If dttSettings.Rows.Count > 0 Then
            nMajor = NTSCInt(dttSettings.Rows(0).Item("rel_maior"))
         End If
         dttSettings.Clear()

      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   Public Overridable Function GetTipoAttivita(ByVal nAnno As Integer) As String
      Try
         ' Always asks for the current company; only the year varies.
         Return oCldGest.GetTipoAttivita(strDittaCorrente, nAnno)
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Function

#Region "Funzioni di Estrazione dati"

   ''' <summary>
   ''' Fills ds with one header row in CTTESTATE and the extracted rows in CTRIGHE, and returns True
   ''' only if every step succeeds; any failure raises a message event or goes through GestErr.
   ''' </summary>
   Public Overridable Function Elabora(ByRef ds As DataSet) As Boolean
      Dim ncProgr As Integer = 0
      Dim ncAnno As Integer = 0

      Dim dttBase As New DataTable
      Dim dttTemp As New DataTable
      Dim dttSoc As New DataTable

      Dim strDittaCap As String = ""

      Try
         'svuoto il log autofatture
         strLogAutofatture = ""
         strLogArt15NoFuoriCampo = ""
         strLogContiEsclusi = ""

         'apro la dichiarazione "fittizia"
         ncProgr = nProgr
         ncAnno = nAnno
         nProgr = -1
         nAnno = 0

         If Not Apri(ds) Then
            nProgr = ncProgr
            nAnno = ncAnno
            Return False
         End If

         nProgr = ncProgr
         nAnno = ncAnno

         ' New CTRIGHE rows added later by InserisciRiga or InserisciRigheAccorpa take the year
         ' and progressive from these defaults.
         ds.Tables("CTRIGHE").Columns("ctr_annoimp").DefaultValue = nAnno
         ds.Tables("CTRIGHE").Columns("ctr_progr").DefaultValue = nProgr

         ds.Tables("CTTESTATE").Rows.Add(ds.Tables("CTTESTATE").NewRow)
         oCldGest.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "S", "", dttBase, "", "", "")

         ' The header is the row just added, so it is reached as the last row of CTTESTATE.
         With ds.Tables("CTTESTATE").Rows(ds.Tables("CTTESTATE").Rows.Count - 1)
            .Item("codditt") = strDittaCorrente
            .Item("ctt_progr") = nProgr
            .Item("ctt_descr") = strDescrElab
            .Item("ctt_annoimp") = nAnno
            .Item("ctt_codfis") = NTSCStr(dttBase.Rows(0).Item("tb_azcodf"))
            .Item("ctt_pariva") = NTSCStr(dttBase.Rows(0).Item("tb_azpiva"))
            ' Flags are stored as "S"/"N", and empty tax codes are stored as a single space.
            .Item("ctt_liqgruppo") = NTSCStr(IIf(bIvaDiGruppo, "S", "N"))
            .Item("ctt_codfisdich") = NTSCStr(IIf(strCodFisDich <> "", strCodFisDich, " "))
            .Item("ctt_codcarica") = nCodCarica
            .Item("ctt_codfissoc") = NTSCStr(IIf(strCodFisSoc <> "", strCodFisSoc, " "))
            .Item("ctt_firmadich") = NTSCStr(IIf(bFirmaDich, "S", "N"))

            If bImpTrasmissione = True Then
               .Item("ctt_imppres") = nImpPresentazione
               .Item("ctt_codfisinter") = strCodFisInter
               .Item("ctt_dataimp") = NTSCDate(strDataImpegno)
               .Item("ctt_firmainter") = NTSCStr(IIf(bFirmaInter = True, "S", "N"))
            End If

            ' The controlling company's VAT number and the last month are only worked out when the
            ' extraction is not a group liquidation.
            If Not bIvaDiGruppo Then
               Call IvaDiGruppo(nAnno)

               If bDittaIvaDiGruppo Then
                  'per le DITTE INSERITE CON IVA DI GRUPPO
                  oCldGest.ValCodiceDb(nAnno.ToString, strDittaCorrente, "ANAZIVA", "N", "", dttSoc, "", "", "")

                  ' First case: the group period covers the whole extraction period, so the
                  ' controlling company's partita IVA goes into ctt_parivacontroll.
                  If NTSCDate(dttSoc.Rows(0).Item("ai_dtinivgr")) <= NTSCDate(strInizioPeriodo) And NTSCDate(dttSoc.Rows(0).Item("ai_dtfiivgr")) >= NTSCDate(strFinePeriodo) Then
                     strDittaCap = NTSCStr(dttSoc.Rows(0).Item("ai_codditcg"))
                     If strDittaCap <> "" Then
                        oCldGest.ValCodiceDb(strDittaCap, strDittaCorrente, "TABANAZ", "S", "", dttBase, "", "", "")
                        If dttBase.Rows.Count > 0 Then
                           .Item("ctt_parivacontroll") = NTSCStr(dttBase.Rows(0).Item("tb_azpiva"))
                        End If
                     End If

                  ElseIf NTSCDate(dttSoc.Rows(0).Item("ai_dtinivgr")) <= NTSCDate(strInizioPeriodo) And NTSCDate(strInizioPeriodo) < NTSCDate(dttSoc.Rows(0).Item("ai_dtfiivgr")) And NTSCDate(dttSoc.Rows(0).Item("ai_dtfiivgr")) < NTSCDate(strFinePeriodo) Then
                     'IVA DI GRUPPO FINO A META' TRIMESTRE
                     Select Case strPeriodicita
                        ' The last month is the one before the group end date: an end in May gives
                        ' 4, and an end in January wraps to 12.
                        Case "M", "E" 'iva mensile o extra>> calcolo il mese finale dell'IVA di gruppo
                           If NTSCInt(NTSCDate(dttSoc.Rows(0).Item("ai_dtfiivgr")).Month) = 1 Then
                              .Item("ctt_ultmese") = 12
                           Else
                              .Item("ctt_ultmese") = NTSCInt(NTSCDate(dttSoc.Rows(0).Item("ai_dtfiivgr")).Month) - 1
                           End If
                        Case "T"
                           ' Quarterly: the last month of the previous quarter, so Q1 gives 12, Q2
                           ' gives 3, Q3 gives 6 and Q4 gives 9.
                           If b1Trimestre Then
                              .Item("ctt_ultmese") = 12
                           ElseIf b2Trimestre Then
                              .Item("ctt_ultmese") = 3
                           ElseIf b3Trimestre Then
                              .Item("ctt_ultmese") = 6
                           ElseIf b4Trimestre Then
                              .Item("ctt_ultmese") = 9
                           End If
                     End Select

                  ElseIf NTSCDate(dttSoc.Rows(0).Item("ai_dtinivgr")) > NTSCDate(strInizioPeriodo) And NTSCDate(dttSoc.Rows(0).Item("ai_dtfiivgr")) >= NTSCDate(strFinePeriodo) Then
                     'IVA DI GRUPPO DOPO META' TRIMESTRE

                  End If
               End If
            End If

            ' ctt_param becomes three lines recording the VP2 date basis, the VP3 date basis and
            ' whether article 15 exclusions were included.
            .Item("ctt_param") = oApp.Tr(Me, 132288398786341849, "VP2: estratto per data " & NTSCStr(IIf(bVp2DtComiva, "competenza IVA", "registrazione")))
            .Item("ctt_param") = NTSCStr(.Item("ctt_param")) & vbCrLf & oApp.Tr(Me, 132288400074420440, "VP3: estratto per data " & NTSCStr(IIf(bVp3DtComiva, "competenza IVA", "registrazione")))
            .Item("ctt_param") = NTSCStr(.Item("ctt_param")) & vbCrLf & _
                                    oApp.Tr(Me, 133778013921233133, "Includi operazioni escluso articolo 15: ") & _
                                    If(bIncludiArt15, oApp.Tr(Me, 133778014355204671, "Sì"), oApp.Tr(Me, 133778014418822339, "No"))
         End With
         'fine intestazione

         'apertura intera contabilità sul periodo indicato e sul calcolo VP2 e/o VP3 
         If Not oCldGest.Elabora(strDittaCorrente, nAnno, strPeriodicita, bIvaDiGruppo, b1Trimestre, b2Trimestre, b3Trimestre, b4Trimestre, dttTemp) Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131352529523403588, "Errore durante l'estrazione dei dati, impossibile proseguire.")))
            Return False
         End If

         If dttTemp.Rows.Count = 0 Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131352530018491588, "Non esistono dati da elaborare, impossibile proseguire.")))
            bTestataHasChanges = False
            bRigheHasChanges = False
            Return False
         End If

         ' Any row marked tb_darielab = 'S' blocks the extraction; the message names the first
         ' such row by its tb_lpmentri/tb_lipemese.
         If dttTemp.Select("tb_darielab = 'S'").Length > 0 Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366490094625504, "Tra le liquidazioni estratte, ce n'è almeno una da rielaborare (|" & NTSCStr(dttTemp.Select("tb_darielab = 'S'")(0).Item("tb_lpmentri")) & "/" & NTSCStr(dttTemp.Select("tb_darielab = 'S'")(0).Item("tb_lipemese")) & "|). Impossibile procedere.")))
            bTestataHasChanges = False
            bRigheHasChanges = False
            Return False
         End If

         'Ora vado a calcolare i valori vp2 e vp3, se è neccessario
         dttTemp.Columns.Add("xx_vp2", GetType(Decimal))
         dttTemp.Columns.Add("xx_vp3", GetType(Decimal))
         dttTemp.AcceptChanges()

         For Each dtrTemp As DataRow In dttTemp.Rows
            dtrTemp("xx_vp2") = 0
            dtrTemp("xx_vp3") = 0

            If Not bIvaDiGruppo Then
               If Not CompilaVp2Vp3(dtrTemp) Then
                  Return False
               End If
            End If
         Next
         dttTemp.AcceptChanges()

         ' The log file is opened only when there is something to report, with one section per
         ' non-empty accumulator.
         If strLogAutofatture <> "" Or strLogArt15NoFuoriCampo <> "" Or strLogContiEsclusi <> "" Then
            LogStart(oApp.Tr(Me, 131405166843764004, "Log_VP2/VP3_Comunicazione_" & NTSCStr(nProgr) & "_" & NTSCStr(nAnno)))
            If strLogAutofatture <> "" Then
               LogWrite(oApp.Tr(Me, 131405166843764005, "Nel ""Totale operazioni attive"" (rigo VP2 della comunicazione) é incluso il valore di AUTOFATTURE registrate sul registro IVA Vendite." & vbCrLf & _
                                                   "Verificare con il proprio consulente se tali valori debbano essere compresi." & vbCrLf & vbCrLf), True)
               LogWrite(oApp.Tr(Me, 131411328782005633, "DATA REGISTRAZIONE / NUMERO REGISTRAZIONE / ANNO PARTITA / SERIE PARTITA / NUMERO PARTITA / IMPONIBILE" & vbCrLf & _
                                                   strLogAutofatture & vbCrLf & vbCrLf), True)
            End If
            If strLogArt15NoFuoriCampo <> "" Then
               LogWrite(oApp.Tr(Me, 131411305662521245, "Nel calcolo del ""Totale operazioni attive"" e del ""Totale operazioni passive"" sono state comprese delle registrazioni" & vbCrLf & _
                                                   "con codici IVA del tipo 'Escluso articolo 15', ma non di tipo 'Fuori campo IVA'." & vbCrLf & vbCrLf), True)
               LogWrite(oApp.Tr(Me, 131411328782005634, "DATA REGISTRAZIONE / NUMERO REGISTRAZIONE / ANNO PARTITA / SERIE PARTITA / NUMERO PARTITA" & vbCrLf & _
                                                   strLogArt15NoFuoriCampo), True)
            End If
            If strLogContiEsclusi <> "" Then
               LogWrite(oApp.Tr(Me, 131437197222895497, "Nel calcolo del ""Totale operazioni attive"" e del ""Totale operazioni passive"" sono state escluse delle registrazioni" & vbCrLf & _
                                                   "perché nell'anagrafica del conto è indicato che deve essere escluso dalla Comunicazione Liquidazione IVA." & vbCrLf & vbCrLf), True)
               LogWrite(oApp.Tr(Me, 131437197296535497, "CODICE CONTO / DESCRIZIONE CONTO / DATA REGISTRAZIONE / NUMERO REGISTRAZIONE / ANNO PARTITA / SERIE PARTITA / NUMERO PARTITA" & vbCrLf & _
                                                   strLogContiEsclusi), True)
            End If
            LogStop()
         End If

         ' For extra periodicity with merging, the search looks for the monthly row of the
         ' quarter's last month and for any quarterly row; for Q3 the filter uses month 9.
         If strPeriodicita = "E" And bAccorpaMeseTrim Then
            'ATTENTO QUI A DOVER CERCARE IL MESE GIUSTO....!!!!
            Dim strMeseCercato As String = ""
            If b1Trimestre Then strMeseCercato = "3"
            If b2Trimestre Then strMeseCercato = "6"
            If b3Trimestre Then strMeseCercato = "9"
            If b4Trimestre Then strMeseCercato = "12"

            Dim dtrTmp() As DataRow = dttTemp.Select("(tb_lipemese = " & strMeseCercato & " and tb_lpmentri = 'M') or (tb_lpmentri = 'T')")
            ' When one or both rows are missing only an information message is raised, and the
            ' extraction goes on.
            Select Case dtrTmp.Length
               Case 0
                  ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 131352530018491589, "Attenzione!." & vbCrLf & "Non sono presenti nè i dati relaitivi al mese nè quelli relativi al trimestre da accorpare.")))
               Case 1
                  If NTSCStr(dtrTmp(0).Item("tb_lpmentri")) = "M" Then
                     ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 131352530018491587, "Attenzione!." & vbCrLf & "Non sono presenti i dati relativi alla liquidazione del trimestre da accorpare.")))
                  Else
                     ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 131352530018491586, "Attenzione!." & vbCrLf & "Non sono presenti i dati relativi alla liquidazione del mese da accorpare.")))
                  End If
               Case 2

            End Select
         End If

         ' Only for a Q4 quarterly group extraction: this warns that VP14 must be handled by hand
         ' when any group company has quarterly liquidations.
         If bIvaDiGruppo And b4Trimestre And strPeriodicita = "T" Then
            If oCldGest.EsisteDittaTrim(strDittaCorrente, nAnno) Then
               ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 131366490181745504, "Attenzione!." & vbCrLf & "Almeno una delle ditte facenti parte del gruppo, ha liquidazioni di tipo trimestrale." & vbCrLf & "Nell'elaborazione del 4° trimestre, gli importo al rigo VP14 ('Importo IVA da versare' e 'Importo IVA a credito') dovranno essere gestiti manualmente.")))
            End If
         End If

         ' Marks the row-insertion phase; the Finally block also clears it, so it never stays set
         ' after an exception.
         bInEstrazioneDati = True

         ' Rows are inserted one by one with their index, or handed to the merge routine as a
         ' whole table when bAccorpaMeseTrim is set.
         If Not bAccorpaMeseTrim Then
            For nRiga As Integer = 0 To dttTemp.Rows.Count - 1
               InserisciRiga(dttTemp.Rows(nRiga), nRiga, ds)
            Next
         Else
            InserisciRigheAccorpa(dttTemp, ds)
         End If

         bInEstrazioneDati = False

         Return True
      Catch ex As Exception
         ' After GestErr the function ends without Return, so the caller gets False and both
         ' change flags are cleared.
         GestErr(ex, Me, "")
         bTestataHasChanges = False
         bRigheHasChanges = False
      Finally
         ' Runs on every exit, including the early Returns above, releasing the lookup tables and
         ' closing any log still open.
         dttBase.Clear()
         dttBase.Dispose()
         dttSoc.Clear()
         dttSoc.Dispose()

         Me.LogStop()

         bInEstrazioneDati = False
      End Try
   End Function

#End Region

End Class
