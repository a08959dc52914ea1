' Shows read-only VP2 and VP3 control grids and a periodic settlement table for a period that the
' CLECTGEST entity supplies. Init must run first, to store the menu, application and company;
' InitEntity then attaches the entity that Load and ApriStot read from. On Load the form sets up
' its controls, locks the year and date range to the entity's values, and calls ApriStot. ApriStot
' asks the entity to fill dsStot and binds its three tables to the grids through the
' BindingSources. Changing the periodicity or the article 15 check runs ApriStot again, and both
' choices are saved on close and restored on the next Load.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FRMCTSTOT
    Inherits FRM__CHIL

    Public oParam As CLE__CLDP
    ''' <summary>
    ''' Set by InitEntity and dereferenced in Load and ApriStot, so InitEntity must be called before
    ''' the form loads.
    ''' </summary>
    Public oCleGest As CLECTGEST
    ''' <summary>
    ''' Passed to the entity's StampaControlloVp2Vp3, which fills it; ApriStot then reads the tables
    ''' "VP2", "VP3" and "TABLIPE" from it.
    ''' </summary>
    Public dsStot As DataSet
    ''' <summary>
    ''' Each BindingSource sits between one dsStot table and its grid, and every successful ApriStot
    ''' points it at the current tables again.
    ''' </summary>
    Public dcVp2 As New BindingSource
    Public dcVp3 As New BindingSource
    Public dcLiqi As New BindingSource

    ''' <summary>
    ''' A non-empty Ditta overrides the application's company, and an empty one falls back to
    ''' oApp.Ditta. The result is True only when every step succeeds; after an exception GestErr
    ''' reports it and the function returns the Boolean default, False.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            Me.InitializeComponent()
            ' Runs after InitializeComponent so that Size is the designed size, which stops the
            ' form from being shrunk below its layout.
            MyBase.MinimumSize = Me.Size()

            oParam = Param

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    Public Overridable Function InitEntity(ByRef cleGest As CLECTGEST) As Boolean
        Try
            oCleGest = cleGest
            ' After this line, remote events from the entity reach GestisciEventiEntity for as
            ' long as the entity lives.
            AddHandler oCleGest.RemoteEvent, AddressOf Me.GestisciEventiEntity
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    Public Overridable Sub InitControls()
        ' Paired with the call using True at the end of the method; that call sits outside Try, so
        ' it still runs when a setup step throws.
        InitControlsBeginEndInit(Me, False)

        ' Static lookups used by several combos: register type codes A, V and C, and months keyed
        ' 1 to 12.
        Dim dttTipoReg As New DataTable(), dtMesi As DataTable = New DataTable
        Try
            Me.tlbApriRegistrazione.GlyphPath = oApp.ChildImageDir & "\open.png"
            Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.png"

            'Static Data

            dttTipoReg.Columns.Add("cod", GetType(String))
            dttTipoReg.Columns.Add("val", GetType(String))

            dttTipoReg.Rows.Add("A", "Acquisti")
            dttTipoReg.Rows.Add("V", "Vendite")
            dttTipoReg.Rows.Add("C", "Corrispettivi")

            dtMesi.Columns.Add("cod", GetType(Integer))
            dtMesi.Columns.Add("val", GetType(String))

            ' The codes are passed as strings, but the column is typed Integer, so DataTable
            ' converts them and combo values come back as integers.
            dtMesi.Rows.Add("1", "Gennaio")
            dtMesi.Rows.Add("2", "Febbraio")
            dtMesi.Rows.Add("3", "Marzo")
            dtMesi.Rows.Add("4", "Aprile")
            dtMesi.Rows.Add("5", "Maggio")
            dtMesi.Rows.Add("6", "Giugno")
            dtMesi.Rows.Add("7", "Luglio")
            dtMesi.Rows.Add("8", "Agosto")
            dtMesi.Rows.Add("9", "Settembre")
            dtMesi.Rows.Add("10", "Ottobre")
            dtMesi.Rows.Add("11", "Novembre")
            dtMesi.Rows.Add("12", "Dicembre")

            ' The VP2 and VP3 field setups below mirror each other; a change to one grid's columns
            ' usually needs the same change in the other.
            grvVp2.NTSSetParam(oMenu, oApp.Tr(Me, 131360231428482670, "Griglia stampa controllo VP2"))
            grvVp3.NTSSetParam(oMenu, oApp.Tr(Me, 132137236389422417, "Griglia stampa controllo VP3"))

            xx3_mesereg.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132149311919742797, "Mese registrazione VP3"), dtMesi, "val", "cod")
            mi3_datreg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132137236389578640, "Data registrazione VP3"), True)
            mi3_numreg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137236389734850, "Numero registrazione VP3"), "0", 9, 0, 999999999)
            mi3_causale.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137236389891068, "Causale VP3"), "0", 4, 0, 9999)
            xx3_causale.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132137236390047288, "Descrizione causale VP3"), 0, True)
            mi3_tregiva.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132137236390203512, "Tipo registrazione IVA VP3"), dttTipoReg, "val", "cod")
            mi3_nregiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137236390359726, "Numero registro IVA VP3"), "0", 4, 0, 9999)
            mi3_imponib.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137236390515934, "Imponibile VP3"), "#,##0.00", 15)
            xx3_mesecomiva.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132149312442568275, "Mese competenza VP3"), dtMesi, "val", "cod")
            mi3_dtcomiva.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132137236390672146, "Data competenza IVA VP3"), True)
            mi3_importo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132149359165979492, "IVA VP3"), "#,##0.00", 15)
            mi3_codiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137236390828367, "Codice IVA VP3"), "0", 4, 0, 9999)
            xx3_codiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132137236390984583, "Descrizione IVA VP3"), 0, True)
            xx3_regesclusa.NTSSetParamCHK(oMenu, oApp.Tr(Me, 132149313118645710, "Registrazione esclusa VP3"), "S", "N")

            xx2_mesereg.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132149312294947930, "Mese registrazione VP2"), dtMesi, "val", "cod")
            mi2_datreg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132137236391453226, "Data registrazione VP2"), True)
            mi2_numreg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137236391609441, "Numero registrazione VP2"), "0", 9, 0, 999999999)
            mi2_contocf.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137236391765657, "Codice conto VP2"), "0", 9, 0, 999999999)
            xx2_contocf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132137236391921886, "Descrizione conto VP2"), 0, True)
            mi2_causale.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137236392078082, "Causale VP2"), "0", 4, 0, 9999)
            xx2_causale.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132137236392234300, "Descrizione causale VP2"), 0, True)
            mi2_tregiva.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132137236392390582, "Tipo registro IVA VP2"), dttTipoReg, "val", "cod")
            mi2_nregiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137236392546739, "Numero registro IVA VP2"), "0", 4, 0, 9999)
            mi2_imponib.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137236392859174, "Imponibile VP2"), "#,##0.00", 15)
            xx2_mesecomiva.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132149312548306462, "Mese competenza VP2"), dtMesi, "val", "cod")
            mi2_dtcomiva.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132137236393015383, "Data competenza IVA VP2"), True)
            mi2_importo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132149359189132510, "IVA VP2"), "#,##0.00", 15)
            mi2_codiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137236393171591, "Codice IVA VP2"), "0", 4, 0, 9999)
            xx2_codiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132137236393327819, "Descrizione IVA VP2"), 0, True)
            xx2_regesclusa.NTSSetParamCHK(oMenu, oApp.Tr(Me, 132149312833168461, "Registrazione esclusa VP2"), "S", "N")

            cbPeriodicita.NTSSetParam(oApp.Tr(Me, 132137236402857243, "Tipo periodicità"))

            ckIncludiArt15.NTSSetParam(oMenu, oApp.Tr(Me, 132137874646495396, "Includi operazioni escluso articolo 15"), "S", "N")

            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 132137250113404193, "Anno"), "0")
            edDaData.NTSSetParam(oMenu, oApp.Tr(Me, 132137250256178791, "Da data"), True)
            edAData.NTSSetParam(oMenu, oApp.Tr(Me, 132137250371138444, "A data"), True)

            grvLiqi.NTSSetParam(oMenu, oApp.Tr(Me, 132137261917832673, "Griglia liquidazoini"))
            tb_lipeanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137261917988675, "Anno"), "0", 4, 0, 9999)
            tb_lipemese.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132137261918144878, "Mese"), dtMesi, "val", "cod")
            xx_trimestre.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137840240128722, "Trimestre"), "0", 1, 0, 9)
            tb_totivadov.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137261918301340, "IVA vendite"), "#,##0.00", 15)
            tb_ivaautoue.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137261918457307, "IVA split payment"), "#,##0.00", 15)
            tb_totivsosp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137261918613518, "IVA in sospeso su vendite"), "#,##0.00", 15)
            tb_ivasplitacq.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137261918769973, "IVA split payment acquisti"), "#,##0.00", 15)
            tb_interessi.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137261918926216, "Interessi"), "#,##0.00", 15)
            tb_totivaded.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137261919082162, "IVA detraibile"), "#,##0.00", 15)
            tb_totivaindes.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137261919238673, "IVA inded. su op. esenti"), "#,##0.00", 15)
            tb_totivsospacq.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137261919394839, "IVA in sospeso su acquisti"), "#,##0.00", 15)
            ' Unlike the fixed "#,##0.00" amounts above, these two totals follow the application's
            ' amount format.
            xx_ivaesig.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137854030698780, "IVA esigibile"), oApp.FormatImporti, 15)
            xx_ivadetr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132137854247424927, "IVA detratta"), oApp.FormatImporti, 15)

            ' All three grids only display computed data: they are disabled, and insert, update
            ' and delete are turned off.
            grvVp2.NTSAllowDelete = False
            grvVp2.NTSAllowInsert = False
            grvVp2.NTSAllowUpdate = False
            grvVp2.Enabled = False

            grvVp3.NTSAllowDelete = False
            grvVp3.NTSAllowInsert = False
            grvVp3.NTSAllowUpdate = False
            grvVp3.Enabled = False

            grvLiqi.NTSAllowDelete = False
            grvLiqi.NTSAllowInsert = False
            grvLiqi.NTSAllowUpdate = False
            grvLiqi.Enabled = False

            ' Runs the "InitControls" script hook after the standard setup and before the closing
            ' EndInit call.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub
    ''' <summary>
    ''' The periodicity codes are "M" and "T". cbPeriodicita_SelectedValueChanged compares the
    ''' selected value against "M", and the settings store holds the same codes.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim dtTipoPer As New DataTable()
        Try
            dtTipoPer.Columns.Add("cod", GetType(String))
            dtTipoPer.Columns.Add("val", GetType(String))

            dtTipoPer.Rows.Add("M", "Mensile")
            dtTipoPer.Rows.Add("T", "Trimestrale")
            ' Marks the rows as unchanged, so the static table has no pending edits.
            dtTipoPer.AcceptChanges()

            cbPeriodicita.DataSource = dtTipoPer
            cbPeriodicita.ValueMember = "cod"
            cbPeriodicita.DisplayMember = "val"
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub FRMCTSTOT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.InitControls()
            Me.CaricaCombo()

            ' The first tab is always shown at load, whichever tab the designer left active.
            tsStot.SelectedTabPageIndex = 0

            edAnno.TextInt = oCleGest.nAnno

            edDaData.Text = oCleGest.strInizioPeriodo
            edAData.Text = oCleGest.strFinePeriodo

            ' The year and period are fixed by the entity, so the user sees them but cannot edit
            ' them here.
            edAnno.Enabled = False
            edDaData.Enabled = False
            edAData.Enabled = False

            ' This first load uses the combo value before the saved settings are restored; if it
            ' fails, the form closes before any settings are read.
            If Not ApriStot() Then
                Me.Close()
                Exit Sub
            End If

            ' Restores the last periodicity, defaulting to "M". The handler is then called
            ' directly, which reloads the data and shows the month or quarter column to match; for
            ' example a saved "T" hides tb_lipemese and shows xx_trimestre.
            cbPeriodicita.SelectedValue = oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", "TipoStampa", "M", " ", "M")
            cbPeriodicita_SelectedValueChanged(cbPeriodicita, Nothing)

            ' The value is saved as "-1" or "0", and CBool turns "-1" into True and "0" into
            ' False; the default "-1" means the box starts checked. The direct handler call
            ' reloads the data with the restored flag.
            ckIncludiArt15.Checked = CBool(oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", "IncludiArt15", "-1", " ", "-1"))
            ckIncludiArt15_CheckedChanged(ckIncludiArt15, Nothing)

            GctlSetRoules()
            GctlApplicaDefaultValue(False)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub FRMCTSTOT_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Writes the periodicity code and the check state as "-1" or "0", the same formats
            ' that Load reads back.
            oMenu.SaveSettingBus("BSCTGEST", "RECENT", ".", "TipoStampa", cbPeriodicita.SelectedValue, " ", True, True, False)
            oMenu.SaveSettingBus("BSCTGEST", "RECENT", ".", "IncludiArt15", If(ckIncludiArt15.Checked, "-1", "0"), " ", True, True, False)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the focused grid's current registration in the Prima Nota child through a command
    ''' string "APRI;&lt;short date&gt;;&lt;number&gt;". Nothing opens when neither grid has focus
    ''' or the focused grid has no current row.
    ''' </summary>
    Public Overridable Sub tlbApriRegistrazione_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriRegistrazione.ItemClick
        Dim SelectRow As String = ""
        Try
            ValidaLastControl()

            If grvVp2.Focused Then

                If grvVp2.NTSGetCurrentDataRow() Is Nothing Then
                    Exit Sub
                End If
                ' "".PadLeft(6, "0"c) builds the format "000000", so numreg 42 becomes "000042"; a
                ' number longer than six digits is written in full.
                SelectRow = "APRI;" & NTSCDate(grvVp2.NTSGetCurrentDataRow()("mi2_datreg")).ToShortDateString & ";" & NTSCInt(grvVp2.NTSGetCurrentDataRow()("mi2_numreg")).ToString("".PadLeft(6, "0"c))
            ElseIf grvVp3.Focused Then

                If grvVp3.NTSGetCurrentDataRow Is Nothing Then
                    Exit Sub
                End If
                SelectRow = "APRI;" & NTSCDate(grvVp3.NTSGetCurrentDataRow()("mi3_datreg")).ToShortDateString & ";" & NTSCInt(grvVp3.NTSGetCurrentDataRow()("mi3_numreg")).ToString("".PadLeft(6, "0"c))
            End If

            If SelectRow <> "" Then
                ' The child is opened for DittaCorrente, the company chosen in Init, and receives
                ' SelectRow as its command.
                oMenu.RunChild("BSCGPRIN", "CLSCGPRIN", oApp.Tr(Me, 132137178398711716, "Gestione Prima Nota"), DittaCorrente, "", "BNCGPRIN", Nothing, SelectRow, True, True)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Asks the entity to build the data for the current periodicity and article 15 flag, then
    ''' rebinds all three tables. If the entity returns False, the old bindings stay and False is
    ''' returned; after an exception GestErr reports it and the result is False.
    ''' </summary>
    Public Overridable Function ApriStot() As Boolean
        Try
            If Not oCleGest.StampaControlloVp2Vp3(cbPeriodicita.SelectedValue, ckIncludiArt15.Checked, dsStot) Then
                Return False
            End If

            dcVp2.DataSource = dsStot.Tables("VP2")
            grVp2.DataSource = dcVp2

            dcVp3.DataSource = dsStot.Tables("VP3")
            grVp3.DataSource = dcVp3

            dcLiqi.DataSource = dsStot.Tables("TABLIPE")
            grLiqi.DataSource = dcLiqi

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Reloads the data for the new periodicity and then swaps the period column: "M" shows the
    ''' month and hides the quarter, and any other value does the reverse. If the reload fails, the
    ''' visible column stays as it was.
    ''' </summary>
    Public Overridable Sub cbPeriodicita_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbPeriodicita.SelectedValueChanged
        Try
            If Not ApriStot() Then
                Exit Sub
            End If

            If cbPeriodicita.SelectedValue = "M" Then
                GctlSetVisible(tb_lipemese)
                xx_trimestre.Visible = False
            Else
                tb_lipemese.Visible = False
                GctlSetVisible(xx_trimestre)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Only reloads the data, so the grids reflect whether operations excluded under article 15 are
    ''' included.
    ''' </summary>
    Public Overridable Sub ckIncludiArt15_CheckedChanged(sender As Object, e As EventArgs) Handles ckIncludiArt15.CheckedChanged
        Try
            If Not ApriStot() Then
                Exit Sub
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
End Class
