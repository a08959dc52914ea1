' Sets up a child form for editing header and row records and ties it to a business entity loaded
' at run time. Init stores the menu, application and company, builds the UI, creates the entity
' from a library, subscribes to its remote events and initializes it; Init must therefore run
' before Load, which uses that entity. Load configures controls, puts the form in the empty state,
' closes it if required tables are missing, and then applies rules and default values. Later the
' first activation checks for updates, and closing is blocked whenever saving fails.
Option Strict Off
Option Explicit On


Imports System.Math
Imports System.Data.OleDb
Imports System.Windows

Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils

Partial Public Class FRMCTGEST
  Inherits SytaVan.FRM__CHIL

  ''' <summary>
  ''' Declared WithEvents so that Handles clauses in this class can bind to the events of these
  ''' controls.
  ''' </summary>
  Public WithEvents spSplitter As NTSSplitter
  Public WithEvents lbNomeFile As NTSLabel
  Public WithEvents ctt_note As NTSGridColumn
  Public WithEvents edCtt_nomefile As NTSTextBoxStr
  Public WithEvents tlbRecordNuovo As NTSBarButtonItem
  Public WithEvents pnLiveUpdate As NTSPanel
  Public WithEvents lbAgg As NTSLabel
  Public WithEvents pnVersion As NTSPanel
  Public WithEvents lbVersion As NTSLabel
  Public WithEvents cmdUpdate As NTSButton
  Public WithEvents cmdDoc As NTSButton
  Public WithEvents ctr_opstraor As NTSGridColumn
  Public WithEvents ctr_metodo As NTSGridColumn
  Public WithEvents ckCtt_prodef As NTSCheckBox

  ''' <summary>
  ''' Returns True only when the entity was created and its own Init succeeded; every early Exit
  ''' Function leaves the Boolean result at its default of False. An empty Ditta falls back to the
  ''' application's current company.
  ''' </summary>
  Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    If Ditta <> "" Then
      Me.DittaCorrente = Ditta
    Else
      Me.DittaCorrente = oApp.Ditta
    End If

    Me.InitializeComponent()

    ' Uses the designed size as the lower bound, so the form can grow but never shrink below its
    ' layout.
    Me.MinimumSize = Me.Size

    Dim sErr As String = ""
    Dim RetE As Object = Nothing
    ' On failure RetE stays unusable, so the error text is shown between bars and Init returns
    ' False before any cast is attempted.
    If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCTGEST", "BECTGEST", RetE, sErr) Then
      oApp.MsgBoxErr(oApp.Tr(Me, 127791222149375000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sErr & "|"))
      Exit Function
    End If

    oCleGest = CType(RetE, CLECTGEST)
    ' The handler is attached before the entity's Init runs, so any event raised during
    ' initialization already reaches GestisciEventiEntity.
    AddHandler oCleGest.RemoteEvent, AddressOf GestisciEventiEntity

    If Not oCleGest.Init(oApp, NTSScript, oMenu.oCleComm) Then Exit Function

    Return True

  End Function

  ''' <summary>
  ''' Control setup is bracketed by InitControlsBeginEndInit False/True; because the outer Catch
  ''' reports and swallows errors, the closing True call still runs after a failure.
  ''' </summary>
  Public Overridable Sub InitControls()

    Me.InitControlsBeginEndInit(Me, False)

    Dim dttEventiEcc As New DataTable
    Dim dttMetodi As New DataTable

    Try
      ' Any exception while assigning toolbar images is ignored, so a missing image cannot stop
      ' the rest of the control setup.
      Try
        tlbNuovo.GlyphPath = oApp.ChildImageDir & "\" & "new.png"
        tlbApri.GlyphPath = oApp.ChildImageDir & "\" & "open.png"
        tlbSalva.GlyphPath = oApp.ChildImageDir & "\" & "save.png"
        tlbRipristina.GlyphPath = oApp.ChildImageDir & "\" & "restore.png"
        tlbCancella.GlyphPath = oApp.ChildImageDir & "\" & "delete.png"
        tlbRecordNuovo.GlyphPath = oApp.ChildImageDir & "\" & "recnew.png"
        tlbRecordRipristina.GlyphPath = oApp.ChildImageDir & "\" & "recrestore.png"
        tlbRecordCancella.GlyphPath = oApp.ChildImageDir & "\" & "recdelete.png"
        tlbZoom.GlyphPath = oApp.ChildImageDir & "\" & "zoom.png"
        tlbGeneraXml.GlyphPath = oApp.ChildImageDir & "\" & "elabora.png"
        tlbGeneraPdf.GlyphPath = oApp.ChildImageDir & "\" & "pdf.png"
        tlbGuida.GlyphPath = oApp.ChildImageDir & "\" & "help.png"
        tlbEsci.GlyphPath = oApp.ChildImageDir & "\" & "exit.png"
      Catch ex As Exception
      End Try

      Me.tlbMain.NTSSetToolTip()

      Me.edCtt_descr.NTSSetParam(oMenu, oApp.Tr(Me, 131352754606138236, "Descrizione elaborazione"), 50, True)
      Me.edCtt_nomefile.NTSSetParam(oMenu, oApp.Tr(Me, 131363916286843933, "Nome file generato"), 255, True)
      ' The checkbox stores "S" when checked and "N" when unchecked; the grid CHK columns below
      ' use the same pair.
      Me.ckCtt_prodef.NTSSetParam(oMenu, oApp.Tr(Me, 131363909888636613, "Versione trasmessa"), "S", "N")

      Me.grvTestate.NTSSetParam(oMenu, oApp.Tr(Me, 131351805967875146, "Griglia testate"))
      Me.ctt_codfis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131352577653605893, "Codice fiscale"), 16, True)
      ' Numeric columns take a format string, a digit count and a range; here that is format "0",
      ' 4 digits and 0 to 9999, so a year such as 2017 fits.
      Me.ctt_annoimp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577653761893, "Anno imposta"), "0", 4, 0, 9999)
      Me.ctt_pariva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131352577653917893, "Partita IVA"), 11, True)
      Me.ctt_parivacontroll.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131352577654073893, "Partita IVA controllante"), 11, True)
      Me.ctt_ultmese.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577654229893, "Ultimo mese"), "0", 2, 0, 99)
      Me.ctt_liqgruppo.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131352577654385893, "Liquiduidazione di gruppo"), "S", "N")
      Me.ctt_codfisdich.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131352577654541893, "Codice fiscale dichiarante"), 16, True)
      Me.ctt_codcarica.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577654697893, "Codice carica"), "0", 2, 0, 99)
      Me.ctt_codfissoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131352577654853893, "Codice fiscale società"), 16, True)
      Me.ctt_firmadich.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131352577655009893, "Firma dichiarazione"), "S", "N")
      Me.ctt_codfisinter.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131352577655165893, "Codice fiscale incaricato"), 16, True)
      Me.ctt_imppres.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577655321893, "Impegno alla present."), "0", 4, 0, 9999)
      Me.ctt_dataimp.NTSSetParamDATA(oMenu, oApp.Tr(Me, 131352577655477893, "Data impegno"), True)
      Me.ctt_firmainter.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131352577655633893, "Firma incaricato"), "S", "N")
      Me.ctt_idsoftware.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131352577655789893, "ID software"), 50, True)
      ' Unlike the other string columns, Note is given a length of 0 plus an extra True argument.
      Me.ctt_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131354440116236967, "Note"), 0, True, True)

      ' Header rows cannot be added from the grid.
      Me.grvTestate.NTSAllowInsert = False

      Me.grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 131351805967875147, "Griglia righe"))

      ' Lookup table for the combo column: the grid stores the Short code and shows the text. The
      ' codes are 0, 1, 2 and 9, with nothing from 3 to 8.
      dttEventiEcc.Columns.Add("cod", GetType(Short))
      dttEventiEcc.Columns.Add("val", GetType(String))

      dttEventiEcc.Rows.Add(New Object() {0, "No eventi ecc."})
      dttEventiEcc.Rows.Add(New Object() {1, "Eventi ecc. 1"})
      dttEventiEcc.Rows.Add(New Object() {2, "Eventi ecc. 2"})
      dttEventiEcc.Rows.Add(New Object() {9, "Eventi ecc. 9"})

      ' Commits the added rows so the table holds only unchanged rows before it is bound.
      dttEventiEcc.AcceptChanges()

      dttMetodi.Columns.Add("cod", GetType(Short))
      dttMetodi.Columns.Add("val", GetType(String))

      dttMetodi.Rows.Add(New Object() {0, "Non impostato"})
      dttMetodi.Rows.Add(New Object() {1, "Storico"})
      dttMetodi.Rows.Add(New Object() {2, "Previsionale"})
      dttMetodi.Rows.Add(New Object() {3, "Analitico"})
      dttMetodi.Rows.Add(New Object() {4, "Telecom, acqua, energia elettrica, raccolta e smaltimento rifiuti, ecc."})

      dttMetodi.AcceptChanges()

      Me.ctr_modulo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577646273893, "Modello"), "0", 2, 0, 99)
      Me.ctr_mese.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577646429893, "Mese"), "0", 2, 0, 99)
      Me.ctr_trimestre.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577646585893, "Trimestre"), "0", 1, 0, 9)
      Me.ctr_subforn.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131352577646741893, "Subfornitura"), "S", "N")
      Me.ctr_eventiecc.NTSSetParamCMB(oMenu, oApp.Tr(Me, 131352577646897893, "Eventi eccezionali"), dttEventiEcc, "val", "cod")
      Me.ctr_opstraor.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131666166359943393, "Operazioni straordinarie"), "S", "N")
      ' Amount columns share the application's amount format and a width of 15.
      Me.ctr_totoperatt.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577647053893, "Totale operazioni attive"), oApp.FormatImporti, 15)
      Me.ctr_totoperpass.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577647209893, "Totale operazioni passive"), oApp.FormatImporti, 15)
      Me.ctr_ivaesig.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577647365893, "IVA esigibile"), oApp.FormatImporti, 15)
      Me.ctr_ivadetr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577647521893, "IVA detraibile"), oApp.FormatImporti, 15)
      Me.ctr_ivadovuta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577647677893, "IVA dovuta"), oApp.FormatImporti, 15)
      Me.ctr_ivacred.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577647833893, "IVA a credito"), oApp.FormatImporti, 15)
      Me.ctr_debprec.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577647989893, "Debito precedente"), oApp.FormatImporti, 15)
      Me.ctr_credprec.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577648145893, "Credito precedente"), oApp.FormatImporti, 15)
      Me.ctr_credannoprec.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577648301893, "Credito anno precedente"), oApp.FormatImporti, 15)
      Me.ctr_versautoue.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577648457893, "Versamenti auto UE"), oApp.FormatImporti, 15)
      Me.ctr_credimposta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577648613893, "Crediti d'imposta"), oApp.FormatImporti, 15)
      Me.ctr_interdov.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577648769893, "Interessi dovuti"), oApp.FormatImporti, 15)
      Me.ctr_metodo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 131666166678595255, "Meotodo acconto"), dttMetodi, "val", "cod")
      Me.ctr_accdov.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577648925893, "Acconto dovuto"), oApp.FormatImporti, 15)
      Me.ctr_impvers.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577649081893, "Importo da versare"), oApp.FormatImporti, 15)
      Me.ctr_impcred.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131352577649237893, "Importo a credito"), oApp.FormatImporti, 15)

      ' The script hook runs after the built-in setup, so a script can change any parameter set
      ' above.
      Me.NTSScriptExec("InitControls", Me)
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me)
    End Try

    Me.InitControlsBeginEndInit(Me, True)

  End Sub


  ''' <summary>
  ''' Events not thrown by this instance are dropped before the base class sees them. For
  ''' "NomeFile", the first CTTESTATE row decides the result: with a non-empty ctt_nomefile the
  ''' checkbox goes through GctlSetVisEnab, while with "" it is unchecked and disabled. An empty
  ''' table makes Rows(0) throw, and GestErr reports that error.
  ''' </summary>
  Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs)
    If Not Me.IsMyThrowRemoteEvent() Then Exit Sub
    MyBase.GestisciEventiEntity(sender, e)

    Try
      If e.TipoEvento = "NomeFile" Then
        If CLN__STD.NTSCStr(dsGest.Tables("CTTESTATE").Rows(0).Item("ctt_nomefile")) <> "" Then
          GctlSetVisEnab(Me.ckCtt_prodef, False)
        Else
          Me.ckCtt_prodef.Checked = False
          Me.ckCtt_prodef.Enabled = False
        End If
      End If
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me)
    End Try

  End Sub
  ''' <summary>
  ''' The order matters: controls must exist before SetStato, and the table check must pass before
  ''' rules and defaults touch the data.
  ''' </summary>
  Public Overridable Sub FRMCTGEST_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Dim sErr As String = ""
    Try
      'Inizializzazione componenti
      InitControls()
      SetStato(enumStato.VUOTO)


      ' The message appears only when sErr carries text, but the form closes whenever the tables
      ' check fails.
      If Not oCleGest.EsistonoTabelle(sErr) Then
        'Errore tabelle DB inesistenti
        If sErr <> "" Then
          oApp.MsgBoxErr(sErr & vbCrLf & oApp.Tr(Me, 131389729514503130, "Impossibile proseguire."))
        End If

        Me.Close()
        Exit Sub
      End If

      ' Masks bit 256 of the company's module flags; for example 260 (256+4) gives 256 and runs
      ' the check, while 4 gives 0 and skips it.
      If (oCleGest.ModuliExtDittaDitt(Me.DittaCorrente) And 256) <> 0 Then
        ' A False result shows sErr as an error, while a True result with text shows it as
        ' information; empty text shows nothing.
        If Not oCleGest.ControllaEsistenzaVoceMenu(sErr) Then
          If sErr <> "" Then oApp.MsgBoxErr(sErr)
        Else
          If sErr <> "" Then oApp.MsgBoxInfo(sErr)
        End If
      End If


      'Abilitazione dei campi che si aderisce alla ditta
      GctlSetRoules()
      ' Defaults are applied after GctlSetRoules, so they act on controls already enabled or
      ' disabled by the rules.
      GctlApplicaDefaultValue(False)
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me)
    End Try
  End Sub

  Public Overridable Sub FRMCTGEST_ActivatedFirst(sender As Object, e As EventArgs) Handles Me.ActivatedFirst
    Try
      ' Runs only on the first activation, which comes after Load has finished.
      CheckUpdate()
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' The close is cancelled only when Salva(True) returns False; if saving throws, the error is
  ''' reported and the form still closes.
  ''' </summary>
  Public Overridable Sub FRMCTGEST_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    Try
      'Se il salvataggio non é ok non faccio uscire
      If Not Salva(True) Then e.Cancel = True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me)
    End Try
  End Sub
End Class
