Imports SytaVan.CLN__STD

Partial Public Class FRMCTGEST
    Inherits FRM__CHIL

    ''' <summary>
    ''' VUOTO: no communication on screen, only Nuovo, Apri, Guida and Esci work.
    ''' DOPO_APRI: a communication is open and every command works on it.
    ''' </summary>
    Public Enum enumStato
        VUOTO = 0
        DOPO_APRI = 1
    End Enum

    ''' <summary>The state the window was last set to.</summary>
    Private nStatoCorrente As enumStato

    Public Overridable Sub SetStato(ByVal nStato As enumStato)
        nStatoCorrente = nStato
        Dim bAperto As Boolean = (nStato = enumStato.DOPO_APRI)

        If Not bAperto Then
            ' The window is emptied: the grids and the bound header fields show nothing. Mono
            ' leaves a bound field as it was when its list empties, so the fields are cleared here.
            dsGest.Clear()
            edCtt_descr.Text = ""
            edCtt_nomefile.Text = ""
            ckCtt_prodef.Checked = False
        End If

        tlbSalva.Enabled = bAperto
        tlbRipristina.Enabled = bAperto
        tlbCancella.Enabled = bAperto
        tlbRecordNuovo.Enabled = bAperto
        tlbRecordRipristina.Enabled = bAperto
        tlbRecordCancella.Enabled = bAperto
        tlbStrumenti.Enabled = bAperto
        tlbStampaControlloTotali.Enabled = bAperto
        tlbVisParam.Enabled = bAperto
        tlbGeneraXml.Enabled = bAperto
        tlbGeneraPdf.Enabled = bAperto

        grvTestate.Enabled = bAperto
        grvRighe.Enabled = bAperto
        edCtt_descr.Enabled = bAperto
        ckCtt_prodef.Enabled = bAperto AndAlso dsGest.Tables.Contains("CTTESTATE") AndAlso dsGest.Tables("CTTESTATE").Rows.Count > 0 _
            AndAlso NTSCStr(dsGest.Tables("CTTESTATE").Rows(0).Item("ctt_nomefile")).Trim <> ""
    End Sub

    Public Overridable Sub BindControls()
        edCtt_descr.DataBindings.Clear()
        edCtt_nomefile.DataBindings.Clear()
        ckCtt_prodef.DataBindings.Clear()

        edCtt_descr.DataBindings.Add("Text", dcTestate, "ctt_descr")
        edCtt_nomefile.DataBindings.Add("Text", dcTestate, "ctt_nomefile")
        ckCtt_prodef.DataBindings.Add("NTSValue", dcTestate, "ctt_prodef")
    End Sub

    ''' <summary>
    ''' Saves the pending changes of header and rows. With bRichiestaConferma the user is asked
    ''' first; answering no keeps the changes unsaved, and is a refusal when bSalvataggioNecessario
    ''' (the caller needs the data saved). False when the save is refused or a check fails.
    ''' </summary>
    Public Overridable Function Salva(ByVal bRichiestaConferma As Boolean, Optional ByVal bSalvataggioNecessario As Boolean = False) As Boolean
        ValidaLastControl()
        grvTestate.UpdateCurrentRow()
        grvRighe.UpdateCurrentRow()
        dcTestate.EndEdit()
        dcRighe.EndEdit()

        ' An empty window has nothing to save.
        If oCleGest Is Nothing OrElse nStatoCorrente = enumStato.VUOTO Then Return True
        ' Values changed through the entity, or rows added or deleted: a bound field that writes
        ' back the same value is no change.
        If Not (oCleGest.bTestataHasChanges OrElse oCleGest.bRigheHasChanges _
                OrElse dsGest.GetChanges(DataRowState.Added Or DataRowState.Deleted) IsNot Nothing) Then Return True

        If bRichiestaConferma Then
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 131352000000000001, "Salvare le modifiche apportate alla comunicazione?")) = Windows.Forms.DialogResult.No Then
                Return Not bSalvataggioNecessario
            End If
        End If

        Me.Cursor = Cursors.WaitCursor
        Try
            If Not oCleGest.Salva(False) Then Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return True
    End Function

    ''' <summary>Leaving a grid ends the edit in progress, so the entity and the toolbar commands see it.</summary>
    Public Overridable Sub grTestate_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles grTestate.Leave
        Try
            grvTestate.UpdateCurrentRow()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub grRighe_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles grRighe.Leave
        Try
            grvRighe.UpdateCurrentRow()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the module's version and asks the update web service (address and names from the
    ''' settings) whether a newer one exists; if so the update panel offers it. A service that
    ''' can't be reached leaves the panel hidden.
    ''' </summary>
    Public Overridable Sub CheckUpdate()
        Dim strErr As String = ""
        Dim strVersione As String = Me.GetType.Assembly.GetName.Version.ToString

        lbVersion.Text = oApp.Tr(Me, 131450327147631110, "Versione |" & strVersione & "|")
        pnVersion.Visible = True
        pnLiveUpdate.Visible = False

        Dim strWsdl As String = oMenu.GetSettingBus("BSCTGEST", "LIVEUPDATE", ".", "Wsdl", "http://localhost:8765/LiveUpdate?wsdl", " ", "http://localhost:8765/LiveUpdate?wsdl")
        Dim strServizio As String = oMenu.GetSettingBus("BSCTGEST", "LIVEUPDATE", ".", "Servizio", "LiveUpdate", " ", "LiveUpdate")
        Dim strFunzione As String = oMenu.GetSettingBus("BSCTGEST", "LIVEUPDATE", ".", "Funzione", "VerificaAggiornamento", " ", "VerificaAggiornamento")

        ' The answer is "version|download address|file|documentation address", empty when there is no update.
        Dim ris As Object = CallWebService(strWsdl, strServizio, strServizio, strFunzione, New Object() {"BNCTGEST", strVersione}, strErr)
        If ris Is Nothing Then Exit Sub
        Dim strParti As String() = NTSCStr(ris).Split("|"c)
        If strParti.Length < 4 OrElse strParti(0).Trim = "" Then Exit Sub
        If New Version(strParti(0).Trim) <= New Version(strVersione) Then Exit Sub

        strURL = strParti(1)
        strNomeFileAgg = strParti(2)
        strURLDoc = strParti(3)
        lbAgg.Text = oApp.Tr(Me, 131450327147631111, "È disponibile l'aggiornamento alla versione |" & strParti(0).Trim & "|.")
        lbAgg.Visible = True
        cmdUpdate.Visible = True
        cmdDoc.Visible = strURLDoc.Trim <> ""
        pnLiveUpdate.Visible = True
    End Sub
End Class
