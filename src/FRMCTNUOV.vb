' Collects the parameters of a new processing run (progressive number, description, year,
' periodicity, one quarter, group and intermediary options, declarant data), checks them and
' passes them to the CLECTGEST object given to InitEntity. A caller runs Init, then InitEntity,
' before the form loads, because Load already queries oCleGest for the periodicity and the next
' progressive. Load sets up the controls, combos and defaults. ActivatedFirst then restores the
' values last used from the "BSCTGEST"/"RECENT" settings. Confirm runs DatiOK, clears bAnnullato
' and closes. FormClosing copies the fields into oCleGest only when bAnnullato is False, and
' always writes the recent settings back.
Imports System.Drawing.Printing
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports DevExpress.XtraEditors
Public Class FRMCTNUOV
    Inherits FRM__CHIL

    ''' <summary>
    ''' Holds the parameter object passed to Init; it is stored here and not read elsewhere in this
    ''' class.
    ''' </summary>
    Public oPar As CLE__CLDP

    'EntityForm
    Public oCleGest As CLECTGEST
    ''' <summary>
    ''' Filled by GetProgressivo in Load and edAnno_ValidatedAndChanged, then shown in edProgr.
    ''' </summary>
    Public nProgressivo As Integer = 0
    ''' <summary>
    ''' Starts True, so closing the form any way other than a successful Confirm counts as a cancel
    ''' and leaves oCleGest's fields untouched.
    ''' </summary>
    Public bAnnullato As Boolean = True

    ''' <summary>
    ''' Returns True only when every step completes; after an exception GestErr reports it and the
    ''' function returns the Boolean default False.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            ' DittaCorrente così com'è potrebbe non essere valorizzata
            ' quindi ci mettiamo una logica:
            ' se stringa vuota uso il ritorno della funzione Init altrimenti
            ' quello in input (normalmente dalle 3 classi esterne)
            If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
            InitializeComponent()
            ' The designer size becomes the minimum; ActivatedFirst later reduces this floor by
            ' the declarant panel's height when that panel is hidden.
            MinimumSize = Size
            oPar = Param
            Init = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Must run before the form loads, since Load and the validation code dereference oCleGest
    ''' without a check; on exception it returns False.
    ''' </summary>
    Public Overridable Function InitEntity(ByRef cleGest As CLECTGEST) As Boolean
        Try
            oCleGest = cleGest
            ' Events raised by the entity are routed to GestisciEventiEntity for as long as this
            ' form holds the subscription.
            AddHandler oCleGest.RemoteEvent, AddressOf GestisciEventiEntity
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Overridable, so a derived form can add or change control setup; the
    ''' InitControlsBeginEndInit(Me, True) at the end sits outside the Try, so it still runs when a
    ''' setup call throws.
    ''' </summary>
    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            ' Nine digits in the range 0 to 999999999; zero is allowed here but rejected by
            ' DatiOK.
            edProgr.NTSSetParam(oMenu, oApp.Tr(Me, 131351805967875149, "Progressivo elaborazione"), "0", 9, 0, 999999999)
            edDescr.NTSSetParam(oMenu, oApp.Tr(Me, 131351805967875147, "Descrizione elaborazione"), 50, True)
            ' The editor accepts 0 to 9999, while edAnno_ValidatedAndChanged and DatiOK narrow the
            ' year to 2017 to 2025.
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 131351805967875148, "Anno"), "0", 4, 0, 9999)
            cbPeriodicita.NTSSetParam(oApp.Tr(Me, 131366384841973909, "Periodicità"))
            edCodFisDich.NTSSetParam(oMenu, oApp.Tr(Me, 131354452078090992, "Codice fiscale del dichiarante"), 16, True)
            cbCodCarica.NTSSetParam(oApp.Tr(Me, 131387888766144180, "Codice carica del dichiarante"))
            edCodFisSoc.NTSSetParam(oMenu, oApp.Tr(Me, 131354452078090994, "Codice fiscale della società"), 16, True)
            ' Each check box stores "S" when checked and "N" when not; the code in this class
            ' reads only the Checked property.
            ckFirmaDich.NTSSetParam(oMenu, oApp.Tr(Me, 131366392796616428, "Dichiarazione firmata"), "S", "N")
            ckImpTrasmissione.NTSSetParam(oMenu, oApp.Tr(Me, 131393356618528496, "Impegno alla trasmissione telematica"), "S", "N")
            edCodFisInter.NTSSetParam(oMenu, oApp.Tr(Me, 131356862562097146, "Codice fiscale dell'intermediario"), 16, True)
            edDataImpegno.NTSSetParam(oMenu, oApp.Tr(Me, 131359597116976148, "Data dell'impegno"), True)
            cbImpPres.NTSSetParam(oApp.Tr(Me, 131395873328247707, "Impegno alla presentazione"))
            ckFirmaInter.NTSSetParam(oMenu, oApp.Tr(Me, 131366393372566151, "Firma dell'intermediario"), "S", "N")
            ckAccorpaMeseTrim.NTSSetParam(oMenu, oApp.Tr(Me, 131366393715837919, "Accorpa mese con trimestre"), "S", "N")
            ck1Trim.NTSSetParam(oMenu, oApp.Tr(Me, 131366394789168075, "Primo trimestre"), "S", "N")
            ck2Trim.NTSSetParam(oMenu, oApp.Tr(Me, 131366395008037026, "Secondo trimestre"), "S", "N")
            ck3Trim.NTSSetParam(oMenu, oApp.Tr(Me, 131366395356691692, "Terzo trimestre"), "S", "N")
            ck4Trim.NTSSetParam(oMenu, oApp.Tr(Me, 131366395381728364, "Quarto trimestre"), "S", "N")
            ckLiqGruppo.NTSSetParam(oMenu, oApp.Tr(Me, 131366395906808270, "Liquidazione di gruppo"), "S", "N")
            ckIncludiArt15.NTSSetParam(oMenu, oApp.Tr(Me, 131396712295277650, "Includi operazioni escluso articolo 15"), "S", "N")
            ckVp2DtComiva.NTSSetParam(oMenu, oApp.Tr(Me, 132041160704508058, "VP2: estrai dati in base alla data competenza IVA"), "S", "N")
            ckVp3DtComiva.NTSSetParam(oMenu, oApp.Tr(Me, 132041160897444712, "VP3: estrai dati in base alla data competenza IVA"), "S", "N")
            ' Gives a configured script the chance to adjust the controls after the standard
            ' setup.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

'============================== EVENTI FORM ==============================

    Public Overridable Sub FRMCTNUOV_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            ' Controls are set up before the combos are bound, and both happen before the default
            ' values are applied.
            InitControls()
            CaricaCombo()
            GctlSetRoules()

            GctlApplicaDefaultValue(False)

            edAnno.Text = "2025"
            ' The periodicity combo starts on the value oCleGest suggests for the preset year; it
            ' must match one of the codes bound in CaricaCombo ("M", "T" or "E").
            cbPeriodicita.SelectedValue = oCleGest.GetTipoAttivita(NTSCInt(edAnno.Text))

            ' When GetProgressivo returns True, nProgressivo holds the number to propose, and
            ' focus moves to edProgr so the user can accept or change it.
            If oCleGest.GetProgressivo(NTSCInt(edAnno.Text), nProgressivo) Then
                edProgr.Text = NTSCStr(nProgressivo)
                edProgr.Focus()
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMCTNUOV_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Dim dttAnazIva As New Data.DataTable
        Try
            ' Reads the company's registry row for DittaCorrente into dttAnazIva; the tb_azpersfg
            ' column later decides whether the declarant panel is shown.
            oMenu.ValCodiceDb(DittaCorrente, DittaCorrente, "TABANAZ", "S", "", dttAnazIva, "", "", "")

            edCodFisInter.Text = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", "CodFisInter", "", " ", "")
            ' The stored text converts to Boolean by Visual Basic rules, so "-1" gives True and
            ' "0" gives False, the same format FormClosing writes.
            ckFirmaInter.Checked = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", "FirmaInter", "0", " ", "0")
            If oCleGest.bRecentDataImpegno Then
                ' The last commitment date is restored only when oCleGest asks for it; otherwise
                ' the field starts empty and must be typed again.
                edDataImpegno.Text = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", "DataImpegno", "01/01/2017", " ", "01/01/2017")
            Else
                edDataImpegno.Text = ""
            End If
            ckImpTrasmissione.Checked = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", "ImpTrasmissione", "-1", " ", "-1")
            ' Called directly so the intermediary controls' enabled state matches the restored
            ' value even when assigning Checked raised no change event.
            ckImpTrasmissione_CheckedChanged(Nothing, Nothing)
            ckIncludiArt15.Checked = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", "IncludiArt15", "-1", " ", "-1")
            ckVp2DtComiva.Checked = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", "Vp2DtComiva", "0", " ", "0")
            ckVp3DtComiva.Checked = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", "Vp3DtComiva", "0", " ", "0")
            If dttAnazIva.Rows.Count > 0 Then
                ' When the flag is "F", the declarant block is hidden and the form shrinks by its
                ' height. DatiOK then skips the declarant checks and FormClosing skips saving
                ' those settings.
                If NTSCStr(dttAnazIva.Rows(0)("tb_azpersfg")) = "F" Then
                    pnDichiarante.Visible = False
                    MinimumSize = New Size(MinimumSize.Width, MinimumSize.Height - pnDichiarante.Height)
                    Height = MinimumSize.Height
                Else
                    pnDichiarante.Visible = True
                    Dim strRecente As String
                    ' The declarant's tax code is stored per database name. An empty per-database
                    ' value falls back to the shared "CodFisDich" key, for example when this
                    ' database has never been used.
                    strRecente = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", oApp.Db.Nome & "_CodFisDich", "", " ", "")
                    If strRecente.Trim = "" Then strRecente = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", "CodFisDich", "", " ", "")
                    edCodFisDich.Text = strRecente
                    strRecente = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", oApp.Db.Nome & "_CodCarica", "0", " ", "0")
                    ' "0" (no role) counts as unset, so the shared "CodCarica" key is tried next;
                    ' a stored value must match a combo code to be selected.
                    If strRecente = "0" Then strRecente = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", "CodCarica", "0", " ", "0")
                    cbCodCarica.SelectedValue = strRecente
                    edCodFisSoc.Text = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", "CodFisSoc", "", " ", "")
                    ckFirmaDich.Checked = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", "FirmaDich", "0", " ", "0")
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' Runs on success and on error, so the lookup table is released either way.
            dttAnazIva.Clear()
            dttAnazIva.Dispose()
        End Try
    End Sub

    Public Overridable Sub FRMCTNUOV_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A cancel skips the copy to oCleGest, but the recent settings below are still saved.
            If Not bAnnullato Then
                oCleGest.nProgr = NTSCInt(edProgr.Text)
                oCleGest.strDescrElab = NTSCStr(edDescr.Text)
                oCleGest.nAnno = NTSCInt(edAnno.Text)
                oCleGest.strPeriodicita = NTSCStr(cbPeriodicita.SelectedValue)
                oCleGest.b1Trimestre = ck1Trim.Checked
                oCleGest.b2Trimestre = ck2Trim.Checked
                oCleGest.b3Trimestre = ck3Trim.Checked
                oCleGest.b4Trimestre = ck4Trim.Checked
                oCleGest.bIvaDiGruppo = ckLiqGruppo.Checked
                oCleGest.bImpTrasmissione = ckImpTrasmissione.Checked
                oCleGest.strCodFisInter = edCodFisInter.Text
                oCleGest.bFirmaInter = ckFirmaInter.Checked
                oCleGest.strDataImpegno = edDataImpegno.Text
                oCleGest.nImpPresentazione = NTSCInt(cbImpPres.SelectedValue)
                oCleGest.strCodFisDich = edCodFisDich.Text
                oCleGest.nCodCarica = NTSCInt(cbCodCarica.SelectedValue)
                oCleGest.strCodFisSoc = edCodFisSoc.Text
                oCleGest.bFirmaDich = ckFirmaDich.Checked
                oCleGest.bAccorpaMeseTrim = ckAccorpaMeseTrim.Checked
                oCleGest.bIncludiArt15 = ckIncludiArt15.Checked

                ' DatiOK has already required exactly one quarter, so one branch always applies.
                ' The period runs from the first day of the quarter's first month to the last day
                ' of its third month, in day/month/year text.
                If oCleGest.b1Trimestre Then
                    oCleGest.strInizioPeriodo = "01/01/" & oCleGest.nAnno
                    oCleGest.strFinePeriodo = "31/03/" & oCleGest.nAnno
                ElseIf oCleGest.b2Trimestre Then
                    oCleGest.strInizioPeriodo = "01/04/" & oCleGest.nAnno
                    oCleGest.strFinePeriodo = "30/06/" & oCleGest.nAnno
                ElseIf oCleGest.b3Trimestre Then
                    oCleGest.strInizioPeriodo = "01/07/" & oCleGest.nAnno
                    oCleGest.strFinePeriodo = "30/09/" & oCleGest.nAnno
                ElseIf oCleGest.b4Trimestre Then
                    oCleGest.strInizioPeriodo = "01/10/" & oCleGest.nAnno
                    oCleGest.strFinePeriodo = "31/12/" & oCleGest.nAnno
                End If

                oCleGest.bVp2DtComiva = ckVp2DtComiva.Checked
                oCleGest.bVp3DtComiva = ckVp3DtComiva.Checked
            End If

            ' Saved on every close, confirmed or cancelled. Check boxes are written as "-1" or "0"
            ' so ActivatedFirst can turn them back into Boolean values.
            oMenu.SaveSettingBus("BSCTGEST", "RECENT", ".", "CodFisInter", edCodFisInter.Text, " ", True, True, False)
            oMenu.SaveSettingBus("BSCTGEST", "RECENT", ".", "FirmaInter", NTSCStr(IIf(ckFirmaInter.Checked, "-1", "0")), " ", True, True, False)
            oMenu.SaveSettingBus("BSCTGEST", "RECENT", ".", "DataImpegno", NTSCStr(edDataImpegno.Text), " ", True, True, False)
            oMenu.SaveSettingBus("BSCTGEST", "RECENT", ".", "IncludiArt15", NTSCStr(IIf(ckIncludiArt15.Checked, "-1", "0")), " ", True, True, False)
            oMenu.SaveSettingBus("BSCTGEST", "RECENT", ".", "ImpTrasmissione", NTSCStr(IIf(ckImpTrasmissione.Checked, "-1", "0")), " ", True, True, False)
            oMenu.SaveSettingBus("BSCTGEST", "RECENT", ".", "Vp2DtComiva", NTSCStr(IIf(ckVp2DtComiva.Checked, "-1", "0")), " ", True, True, False)
            oMenu.SaveSettingBus("BSCTGEST", "RECENT", ".", "Vp3DtComiva", NTSCStr(IIf(ckVp3DtComiva.Checked, "-1", "0")), " ", True, True, False)
            ' Declarant settings are saved only while the panel is visible. The tax code and role
            ' go to per-database keys, while CodFisSoc and FirmaDich use shared keys.
            If pnDichiarante.Visible Then
                oMenu.SaveSettingBus("BSCTGEST", "RECENT", ".", oApp.Db.Nome & "_CodFisDich", edCodFisDich.Text, " ", True, True, False)
                oMenu.SaveSettingBus("BSCTGEST", "RECENT", ".", oApp.Db.Nome & "_CodCarica", cbCodCarica.SelectedValue, " ", True, True, False)
                oMenu.SaveSettingBus("BSCTGEST", "RECENT", ".", "CodFisSoc", edCodFisSoc.Text, " ", True, True, False)
                oMenu.SaveSettingBus("BSCTGEST", "RECENT", ".", "FirmaDich", NTSCStr(IIf(ckFirmaDich.Checked, "-1", "0")), " ", True, True, False)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Only marks the run as cancelled and closes; FormClosing does the rest.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            bAnnullato = True
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The form stays open when DatiOK fails, because DatiOK has already shown the message
    ''' explaining why.
    ''' </summary>
    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            If DatiOK() Then
                bAnnullato = False
                Me.Close()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Binds three fixed lists. Each DataTable has a "cod" value column and a "val" display column,
    ''' and the codes are strings, so callers convert them with NTSCInt when they need a number.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim dttPeriodicita As New Data.DataTable
        Dim dttCodCarica As New Data.DataTable
        Dim dttImpPres As New Data.DataTable
        Try
            'cbPeriodicita
            dttPeriodicita.Columns.Add("cod", GetType(String))
            dttPeriodicita.Columns.Add("val", GetType(String))
            dttPeriodicita.Rows.Add("M", "Mensile")
            dttPeriodicita.Rows.Add("T", "Trimestrale")
            dttPeriodicita.Rows.Add("E", "Mensile & Trimestrale")
            ' The rows are marked unchanged before binding.
            dttPeriodicita.AcceptChanges()
            cbPeriodicita.DataSource = dttPeriodicita
            cbPeriodicita.ValueMember = "cod"
            cbPeriodicita.DisplayMember = "val"

            'cbCodiceCarica
            dttCodCarica.Columns.Add("cod", GetType(String))
            dttCodCarica.Columns.Add("val", GetType(String))
            ' Code "0" is a blank placeholder that DatiOK rejects. No row has code 10, which
            ' matches the range check in DatiOK.
            dttCodCarica.Rows.Add("0", "0 - ")
            dttCodCarica.Rows.Add("1", "1 - Rappresentante legale, negoziale o, di fatto, socio ammnistratore")
            dttCodCarica.Rows.Add("2", "2 - Rappresentante di minore, inabilitato o interdetto, ovvero curatore eredità giacente, amministratore dell'eredità")
            dttCodCarica.Rows.Add("3", "3 - Curatore fallimentare")
            dttCodCarica.Rows.Add("4", "4 - Commissario liquidatore")
            dttCodCarica.Rows.Add("5", "5 - Commissario giudiziale")
            dttCodCarica.Rows.Add("6", "6 - Rappresentante fiscale di soggetto non residente")
            dttCodCarica.Rows.Add("7", "7 - Erede")
            dttCodCarica.Rows.Add("8", "8 - Liquidatore - liquidazione volontaria")
            dttCodCarica.Rows.Add("9", "9 - Soggetto tenuto a presentare dichiarazione in caso di operazioni straordinarie")
            dttCodCarica.Rows.Add("11", "11 - Soggetto esercente l'attività tutoria del miniore o interdetto in relazione alla funzione istituzionale rivestita")
            dttCodCarica.Rows.Add("12", "12 - Liquidatore - liquidazione volontaria di ditta individuale periodo ante messa in liquidazione")
            dttCodCarica.Rows.Add("13", "13 - Amministratore di condominio")
            dttCodCarica.Rows.Add("14", "14 - Soggetto che sottoscrive la dichiarazione per conto di una pubblica amministrazione")
            dttCodCarica.Rows.Add("15", "15 - Commissario liquidatore di una pubblica amministrazione")
            dttCodCarica.AcceptChanges()
            cbCodCarica.DataSource = dttCodCarica
            cbCodCarica.ValueMember = "cod"
            cbCodCarica.DisplayMember = "val"

            'cbImpPres
            dttImpPres.Columns.Add("cod", GetType(String))
            dttImpPres.Columns.Add("val", GetType(String))
            ' "0" again means no choice made; DatiOK refuses it when the transmission commitment
            ' is checked.
            dttImpPres.Rows.Add("0", "0 - ")
            dttImpPres.Rows.Add("1", "1 - La dichiarazione è stata predisposta dal contribuente")
            dttImpPres.Rows.Add("2", "2 - La dichiarazione è stata predisposta da chi effettua l'invio")
            dttImpPres.AcceptChanges()
            cbImpPres.DataSource = dttImpPres
            cbImpPres.ValueMember = "cod"
            cbImpPres.DisplayMember = "val"
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows its message and returns False. Some
    ''' checks apply only when a section is active: group settlement, transmission commitment or the
    ''' visible declarant panel. An exception is reported by GestErr and also yields False.
    ''' </summary>
    Public Overridable Function DatiOK() As Boolean
        Dim dttAnaz As New Data.DataTable
        Dim NumTrim As Integer = 0
        Dim InizioPeriodo As String = ""
        Dim FinePeriodo As String = ""
        Try
            ' The same bounds as edAnno_ValidatedAndChanged, checked again because the user can
            ' confirm without leaving the year field.
            If NTSCInt(edAnno.Text) < 2017 OrElse NTSCInt(edAnno.Text) > 2025 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131593763239900359, "L'anno di elaborazione deve essere compreso tra 2017 e 2025." & vbCrLf & "Impossibile proseguire."))
                Return False
            ElseIf NTSCInt(edProgr.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131351843472080918, "Indicare un numero di elaborazione."))
                Return False
            ElseIf Not oCleGest.GetElaborazione(NTSCInt(edProgr.Text), NTSCInt(edAnno.Text), dttAnaz) Then
                Return False
            ElseIf dttAnaz.Rows.Count > 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131351844631855702, "Numero elaborazione già utilizzato per l'anno indicato, impossibile procedere."))
                Return False
            ElseIf NTSCStr(edDescr.Text) = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131351844631855703, "Indicare una descrizione."))
                Return False
            End If

            ' Counts the checked quarters; exactly one must be checked, so two or more are refused
            ' as well as none.
            If ck1Trim.Checked Then NumTrim = NumTrim + 1
            If ck2Trim.Checked Then NumTrim = NumTrim + 1
            If ck3Trim.Checked Then NumTrim = NumTrim + 1
            If ck4Trim.Checked Then NumTrim = NumTrim + 1

            If NumTrim = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131354422052348236, "Indicare un trimestre da elaborare."))
                Return False
            ElseIf NumTrim > 1 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131354422052348235, "Impossibile elaborare più di un trimestre."))
                Return False
            End If

            If ckLiqGruppo.Checked Then
                ' dttAnaz is reused: to get this far it held no rows from GetElaborazione, and
                ' here it receives the company's group data for the year typed in edAnno.
                oMenu.ValCodiceDb(edAnno.Text, DittaCorrente, "ANAZIVA", "N", "", dttAnaz, "", "", "")
                If dttAnaz.Rows.Count > 0 Then
                    If ck1Trim.Checked Then
                        InizioPeriodo = "01/01/" & edAnno.Text
                        FinePeriodo = "31/03/" & edAnno.Text
                    ElseIf ck2Trim.Checked Then
                        InizioPeriodo = "01/04/" & edAnno.Text
                        FinePeriodo = "30/06/" & edAnno.Text
                    ElseIf ck3Trim.Checked Then
                        InizioPeriodo = "01/07/" & edAnno.Text
                        FinePeriodo = "30/09/" & edAnno.Text
                    ElseIf ck4Trim.Checked Then
                        InizioPeriodo = "01/10/" & edAnno.Text
                        FinePeriodo = "31/12/" & edAnno.Text
                    End If
                End If
                ' The group check passes only if the group interval overlaps the chosen quarter.
                ' It fails if the group start is on or after the quarter end, or the group end is
                ' on or before the quarter start. Example, second quarter 2020
                ' (01/04/2020–30/06/2020): a group start of 30/06/2020 is rejected, and so is a
                ' group end of 01/04/2020. A company with no group record for the year fails too.
                If dttAnaz.Rows.Count = 0 OrElse NTSCDate(dttAnaz.Rows(0)("ai_dtinivgr")) >= (NTSCDate(FinePeriodo)) _
                    OrElse NTSCDate(dttAnaz.Rows(0)("ai_dtfiivgr")) <= (NTSCDate(InizioPeriodo)) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131363684774535004, "Impossibile elaborare l'IVA di gruppo: la ditta non faceva parte di un gruppo nel periodo selezionato."))
                    Return False
                End If
            End If

            If ckImpTrasmissione.Checked Then
                If NTSCStr(edCodFisInter.Text).Trim = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131366483818535061, "Indicare il codice fiscale dell'incaricato."))
                    Return False
                ElseIf Not oApp.CheckCfpi(3, NTSCStr(edCodFisInter.Text).ToUpper) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131393152512091559, "Attenzione! Il codice fiscale dell'incaricato non è corretto."))
                    Return False
                ElseIf NTSCStr(edDataImpegno.Text).Trim = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131354422052348237, "Indicare la data dell'impegno."))
                    Return False
                ElseIf NTSCDate(edDataImpegno.Text) < NTSCDate("01/01/2017") Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131354422052348238, "La data dell'impegno non può essere anteriore al 01/01/2017."))
                    Return False
                ElseIf NTSCInt(cbImpPres.SelectedValue) = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131395877625727707, "Indicare l'impegno alla presentazione."))
                    Return False
                ElseIf Not ckFirmaInter.Checked Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131393146066687121, "La firma dell'incaricato è obbligatoria."))
                    Return False
                End If
            End If

            If pnDichiarante.Visible Then
                If edCodFisDich.Text.Trim = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131354456348017520, "Il codice fiscale del dichiarante è obbligatorio per contribuenti diversi dalle persone fisiche. Indicarlo prima di proseguire."))
                    Return False
                ElseIf NTSCStr(edCodFisDich.Text).Length >= 5 AndAlso StrReverse(edCodFisDich.Text).Substring(4, 1).ToUpper = "Z" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 132382353352850381, "Attenzione! Il dichiarante è un soggetto nato all'estero," & vbCrLf & "quindi il codice fiscale potrebbe non essere corretto."))
                ElseIf Not oApp.CheckCfpi(3, NTSCStr(edCodFisDich.Text).ToUpper) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131393152512091560, "Attenzione! Il codice fiscale del dichiarante non è corretto."))
                    Return False
                End If
                ' Code 0 gets its own message. The range test then rejects anything outside 1 to
                ' 15, and 10 as well.
                If NTSCInt(cbCodCarica.SelectedValue) = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131366497490545504, "Il codice carica del dichiarante è obbligatorio. Indicarlo prima di proseguire."))
                    Return False
                ElseIf (NTSCInt(cbCodCarica.SelectedValue) < 1) Or (NTSCInt(cbCodCarica.SelectedValue) = 10) Or (NTSCInt(cbCodCarica.SelectedValue) > 15) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131356866982147915, "Il codice carica può assumere solo valori da 1 a 9 o da 11 a 15. Indicare un codice carica valido."))
                    Return False
                ElseIf (NTSCInt(cbCodCarica.SelectedValue) = 9) And (edCodFisInter.Text.Trim = "") Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131356867721015915, "Se il codice carica è 9, il codice fiscale dell'intermediario è obbligatorio."))
                    Return False
                ElseIf Not ckFirmaDich.Checked Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131393146781517121, "La firma della dichiarazione è obbligatoria."))
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The table is cleared and disposed whether validation passed, failed or threw.
            If dttAnaz IsNot Nothing Then
                dttAnaz.Clear()
                dttAnaz.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' The month-with-quarter merge option is offered only for the combined periodicity "E". Any
    ''' other value clears and disables it, so a stale check cannot reach oCleGest.
    ''' </summary>
    Public Overridable Sub cbPeriodicita_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPeriodicita.SelectedValueChanged
        Try
            If cbPeriodicita.SelectedValue.ToString = "E" Then
                GctlSetVisEnab(ckAccorpaMeseTrim, False)
            Else
                ckAccorpaMeseTrim.Checked = False
                ckAccorpaMeseTrim.Enabled = False
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' A year outside 2017 to 2025 is reported and the editor goes back to its previous value, with
    ''' no further refresh. A valid year reloads the group status and the proposed progressive.
    ''' </summary>
    Public Overridable Sub edAnno_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAnno.ValidatedAndChanged
        Try
            If NTSCInt(edAnno.Text) < 2017 OrElse NTSCInt(edAnno.Text) > 2025 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131552182211524196, "Attenzione! L'anno di elaborazione deve essere compreso tra 2017 e 2025."))
                edAnno.Text = NTSCStr(edAnno.OldEditValue)
                Exit Sub
            End If
            oCleGest.IvaDiGruppo(NTSCInt(edAnno.Text))
            ' Group settlement can be chosen only when the company is both in a VAT group and its
            ' parent company for that year. Otherwise the box is cleared and disabled.
            If oCleGest.bDittaIvaDiGruppo And oCleGest.bDittaCapogruppo Then
                GctlSetVisEnab(ckLiqGruppo, False)
            Else
                ckLiqGruppo.Checked = False
                ckLiqGruppo.Enabled = False
            End If
            If oCleGest.GetProgressivo(NTSCInt(edAnno.Text), nProgressivo) Then
                edProgr.Text = NTSCStr(nProgressivo)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Checking the commitment hands the intermediary fields to GctlSetVisEnab. Unchecking disables
    ''' them but keeps their contents, and FormClosing still copies and saves those contents.
    ''' </summary>
    Public Overridable Sub ckImpTrasmissione_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckImpTrasmissione.CheckedChanged
        Try
            If ckImpTrasmissione.Checked Then
                GctlSetVisEnab(lbCodFisInter, False)
                GctlSetVisEnab(edCodFisInter, False)
                GctlSetVisEnab(lbDataImpegno, False)
                GctlSetVisEnab(edDataImpegno, False)
                GctlSetVisEnab(ckFirmaInter, False)
                GctlSetVisEnab(lbImpPres, False)
                GctlSetVisEnab(cbImpPres, False)

            Else
                lbCodFisInter.Enabled = False
                edCodFisInter.Enabled = False
                lbDataImpegno.Enabled = False
                edDataImpegno.Enabled = False
                ckFirmaInter.Enabled = False
                lbImpPres.Enabled = False
                cbImpPres.Enabled = False

            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
End Class
