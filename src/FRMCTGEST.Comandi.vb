' Toolbar commands for a form that edits one VAT communication, made of a CTTESTATE header and
' CTRIGHE detail rows held in dsGest and shared with the entity oCleGest. Creating and opening
' work the same way: settle pending edits with the form's Salva, let a modal dialog fill the
' entity, have the entity load dsGest, then rebind the grids and set the form to DOPO_APRI.
' MostraComunicazione also derives the quarter, the period bounds and the VP2/VP3 flags that the
' entity reads later. Deleting the whole communication or one row commits through oCleGest.Salva.
' XML and PDF generation are gated by a business setting and report every outcome.
Imports System.IO
Imports System.Xml
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports DevExpress.XtraEditors.Repository
Imports SytaVan.CLE__APP
Imports System.Drawing
Imports SytaVan.CLN__CL
Imports System.Globalization.NumberStyles
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Menu


Partial Public Class FRMCTGEST
    Inherits FRM__CHIL

#Region "Dichiarazione Variabili"

#End Region

    ''' <summary>
    ''' Detail grid and view that are bound to CTRIGHE through dcRighe. They are declared WithEvents
    ''' so that Handles clauses can attach to them.
    ''' </summary>
    Public WithEvents grRighe As NTSGrid
    Public WithEvents grvRighe As NTSGridView
    ''' <summary>
    ''' Grid columns. ctr_modulo holds the module number that tlbRecordCancella renumbers after a
    ''' row is deleted.
    ''' </summary>
    Public WithEvents ctt_codfis As NTSGridColumn
    Public WithEvents ctr_mese As NTSGridColumn
    Public WithEvents ctr_trimestre As NTSGridColumn
    Public WithEvents ctr_modulo As NTSGridColumn

    ''' <summary>
    ''' Creates a new communication. It settles pending edits and remembers the one on screen, lets
    ''' FRMCTNUOV fill the entity, and then has the entity build the new data with Elabora.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbNuovo.ItemClick

        Dim fr As FRMCTNUOV = Nothing
        ' The communication on screen: a refused Nuovo gives it back to the entity.
        Dim dsAperto As DataSet = dsGest
        ' This snapshot of the entity's key and change flags is taken after Salva, so a failed
        ' Elabora brings back the saved state.
        Dim nProgrAperto As Integer, nAnnoAperto As Integer
        Dim bTestataModificata As Boolean, bRigheModificate As Boolean

        Try
            ' When Salva returns False, the command stops before the snapshot is taken or any
            ' dialog opens.
            If Not Salva(True, False) Then Exit Sub
            nProgrAperto = oCleGest.nProgr
            nAnnoAperto = oCleGest.nAnno
            bTestataModificata = oCleGest.bTestataHasChanges
            bRigheModificate = oCleGest.bRigheHasChanges

            fr = CType(NTSNewFormModal("FRMCTNUOV"), FRMCTNUOV)
            fr.Init(oMenu, Nothing, DittaCorrente, Nothing)

            fr.InitEntity(oCleGest)
            fr.ShowDialog()

            ' After a cancel the command has nothing more to do; the snapshot is used only when
            ' Elabora fails.
            If fr.bAnnullato Then Exit Sub


            Me.Cursor = Cursors.WaitCursor

            ' Elabora fills dsGest with a new DataSet. The grids are rebound only after it succeeds;
            ' on failure the form and the entity go back to the communication on screen, if any.
            If Not oCleGest.Elabora(dsGest) Then
                dsGest = dsAperto
                oCleGest.dsShared = dsAperto
                oCleGest.nProgr = nProgrAperto
                oCleGest.nAnno = nAnnoAperto
                oCleGest.bTestataHasChanges = bTestataModificata
                oCleGest.bRigheHasChanges = bRigheModificate
                ' The communication is shown again only if the form was in DOPO_APRI, that is,
                ' showing one, before the command started.
                If nStatoCorrente = enumStato.DOPO_APRI Then Call MostraComunicazione()
                Exit Sub
            End If

            ' A positive nCountLog means the log holds messages, and the user may open
            ' LogFileName.
            If oCleGest.nCountLog > 0 Then
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 131405169643064473, "Esistono dei messaggi nel file di log." & vbCrLf & "Vuoi visualizzarlo?")) = Windows.Forms.DialogResult.Yes Then
                    Me.NTSProcessStart(oCleGest.LogFileName, "")
                End If
            End If

            ' This binding reuses the existing dcRighe rather than creating a new BindingSource as
            ' MostraComunicazione does. It also does not recompute the quarter or the VP flags.
            dcTestate.DataSource = dsGest.Tables("CTTESTATE")
            grTestate.DataSource = dcTestate

            dcRighe.DataSource = dsGest.Tables("CTRIGHE")
            grRighe.DataSource = dcRighe

            Call Me.BindControls()

            Call SetStato(enumStato.DOPO_APRI)

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally

            ' Finally resets the cursor and disposes the dialog on every path, including the early
            ' Exit Sub after a cancel or a failed Elabora. When Salva fails, fr is still Nothing,
            ' which the guard allows for.
            Me.Cursor = Cursors.Default

            If fr IsNot Nothing Then
                fr.Dispose()
                fr = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Opens an existing communication chosen in FRMCTAPRI. The entity's Apri loads dsGest and
    ''' MostraComunicazione displays it.
    ''' </summary>
    Public Overridable Sub tlbApri_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick

        Dim fr As FRMCTAPRI = Nothing

        Try
            If Not Salva(True, False) Then Exit Sub

            fr = CType(NTSNewFormModal("FRMCTAPRI"), FRMCTAPRI)
            fr.Init(oMenu, Nothing, DittaCorrente, Nothing)

            fr.InitEntity(oCleGest)
            fr.ShowDialog()

            If fr.bAnnullato Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' When Apri finds nothing, the user is told, and SetStato is not called, so the form's
            ' state does not change.
            If Not oCleGest.Apri(dsGest) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131351866794783383, "Non sono stati trovati dati con queste caratteristiche."))
                Exit Sub
            End If
            Call MostraComunicazione()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally

            Me.Cursor = Cursors.Default

            If fr IsNot Nothing Then
                fr.Dispose()
                fr = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Shows the communication that the entity holds in dsGest: its period and parameters for the
    ''' entity, the grids, the bound fields and the window's state.
    ''' </summary>
    Public Overridable Sub MostraComunicazione()

        Dim strTmpParam As String

        Try
            ' IvaDiGruppo runs first, for the year already held in oCleGest.nAnno.
            Call oCleGest.IvaDiGruppo(oCleGest.nAnno)


            '*************************************************
            'Valorizzazione del trimestre in cui è aperto l'iva
            'Il trimestre potrebbe dipendere o dal periodo di liquidazione in cui sono registrate le operazioni
            'o dalla competenza degli acquisti/vendite (se è impostato il vp2 o il vp3)
            '**************************************************

            If dsGest.Tables("CTRIGHE").Select("ctr_mese in (1,2,3) or ctr_trimestre = 1").Length > 0 Then
                ' The quarters are tested in order and the first one with any matching row wins. A
                ' row matches by month or by quarter number, so one row with ctr_mese 5 and
                ' another with ctr_trimestre 3 give quarter 2. If nothing matches, the four flags
                ' and the period strings keep their previous values.
                oCleGest.b1Trimestre = True
                oCleGest.b2Trimestre = False
                oCleGest.b3Trimestre = False
                oCleGest.b4Trimestre = False

                ' The period bounds are built as dd/MM/yyyy text; for year Y, quarter 1 gives
                ' 01/01/Y to 31/03/Y.
                oCleGest.strInizioPeriodo = "01/01/" & oCleGest.nAnno
                oCleGest.strFinePeriodo = "31/03/" & oCleGest.nAnno

            ElseIf dsGest.Tables("CTRIGHE").Select("ctr_mese in (4,5,6) or ctr_trimestre = 2").Length > 0 Then
                oCleGest.b1Trimestre = False
                oCleGest.b2Trimestre = True
                oCleGest.b3Trimestre = False
                oCleGest.b4Trimestre = False

                oCleGest.strInizioPeriodo = "01/04/" & oCleGest.nAnno
                oCleGest.strFinePeriodo = "30/06/" & oCleGest.nAnno

            ElseIf dsGest.Tables("CTRIGHE").Select("ctr_mese in (7,8,9) or ctr_trimestre = 3").Length > 0 Then
                oCleGest.b1Trimestre = False
                oCleGest.b2Trimestre = False
                oCleGest.b3Trimestre = True
                oCleGest.b4Trimestre = False

                oCleGest.strInizioPeriodo = "01/07/" & oCleGest.nAnno
                oCleGest.strFinePeriodo = "30/09/" & oCleGest.nAnno

            ElseIf dsGest.Tables("CTRIGHE").Select("ctr_mese in (10,11,12) or ctr_trimestre = 4").Length > 0 Then
                oCleGest.b1Trimestre = False
                oCleGest.b2Trimestre = False
                oCleGest.b3Trimestre = False
                oCleGest.b4Trimestre = True

                oCleGest.strInizioPeriodo = "01/10/" & oCleGest.nAnno
                oCleGest.strFinePeriodo = "31/12/" & oCleGest.nAnno
            End If

            ' Both VP flags are reset before parsing, so a communication shown after another does
            ' not inherit them.
            oCleGest.bVp2DtComiva = False
            oCleGest.bVp3DtComiva = False

            ' At least one CTTESTATE row is required. With none, Rows(0) throws and GestErr
            ' reports it before the grids are rebound.
            strTmpParam = NTSCStr(dsGest.Tables("CTTESTATE").Rows(0).Item("ctt_param"))
            If strTmpParam.Trim <> "" Then

                ' A flag is set when "competenza" appears anywhere after the first occurrence of
                ' its marker. The search is case-sensitive and runs to the end of the string, so
                ' "VP2 ... VP3 competenza" sets both flags.
                Dim nPosVp As Integer = strTmpParam.IndexOf("VP2")
                Dim nPosCompetenza As Integer = If(nPosVp = -1, -1, strTmpParam.IndexOf("competenza", nPosVp))


                If nPosCompetenza <> -1 Then
                    oCleGest.bVp2DtComiva = True
                End If

                nPosVp = strTmpParam.IndexOf("VP3")
                nPosCompetenza = If(nPosVp = -1, -1, strTmpParam.IndexOf("competenza", nPosVp))

                If nPosCompetenza <> -1 Then
                    oCleGest.bVp3DtComiva = True
                End If

            End If

            dcTestate.DataSource = dsGest.Tables("CTTESTATE")
            grTestate.DataSource = dcTestate

            ' A fresh BindingSource replaces the previous one for the rows, so any filter or
            ' position held by the old one is dropped.
            dcRighe = New BindingSource

            dcRighe.DataSource = dsGest.Tables("CTRIGHE")
            grRighe.DataSource = dcRighe

            Call Me.BindControls()

            ' DOPO_APRI is the state that tlbNuovo checks to decide whether to redisplay after a
            ' failed Elabora.
            Call SetStato(enumStato.DOPO_APRI)

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally

            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Calls the form's Salva with the same arguments that Nuovo and Apri use; the result is
    ''' ignored here.
    ''' </summary>
    Public Overridable Sub tlbSalva_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick

        Try
            Call Salva(True, False)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
        tlbRipristina.ItemClick

        Dim dlgRes As DialogResult
        Dim bNew As Boolean = False

        Try
            'SE LA GRIGLIA E' VUOTA NON RIPRISTINARE
            If grvTestate.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' Nothing is restored when neither the header nor the rows have pending changes.
            If Not (oCleGest.bTestataHasChanges _
                    Or oCleGest.bRigheHasChanges) Then Exit Sub

            ' A header row in Added state was never saved, so the question becomes whether to
            ' cancel the new communication, and after the restore the form goes back to VUOTO.
            If CType(dcTestate.Current, DataRowView).Row.RowState = DataRowState.Added Then
                'Lo stato della testata è aggiunta; chiedo se si vuole annullare la nuova comunicazione
                dlgRes = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128933552801514357, "Vuoi annullare la nuova comunicazione appena creata?"))
                bNew = True
            Else
                dlgRes = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 131366494964625504, "Ripristinare i valori originali della riga?"))
            End If

            If dlgRes = Windows.Forms.DialogResult.Yes Then
                ' The header is restored first and the rows second. Ripristina takes False with
                ' the header's binding source and True with the rows', as in tlbRecordRipristina.
                Call oCleGest.Ripristina(dcTestate.Position, dcTestate.Filter, False)
                grvTestate.NTSRipristinaRigaCorrenteAfter()
                Call oCleGest.Ripristina(dcRighe.Position, dcRighe.Filter, True)
                grvRighe.NTSRipristinaRigaCorrenteAfter()

                If bNew Then
                    Call SetStato(enumStato.VUOTO)
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the whole communication, first the header row and then every detail row, commits
    ''' through the entity and empties the form.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbCancella.ItemClick
        Try

            ' The command is refused while any edits are pending, so the user has to save or
            ' restore first.
            If oCleGest.bTestataHasChanges _
                    OrElse oCleGest.bRigheHasChanges Then Exit Sub

            If grvRighe.Focused And grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' A current row must exist before the delete loop, because NTSDeleteRigaCorrente
            ' always works on the current row.
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                grvRighe.MoveFirst()
            End If


            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 131352726783193533, "Confermi la cancellazione totale della comunicazione?")) = Windows.Forms.DialogResult.No Then Exit Sub

            Me.Cursor = Cursors.WaitCursor


            '*****************************************************
            '***** Cancellazione riga testata
            '******************************************************
            If Not grvTestate.NTSDeleteRigaCorrente(dcTestate, False, Nothing) Then Exit Sub

            '*****************************************************
            '***** Cancellazione riga dettaglio
            '******************************************************

            For i As Integer = 0 To dsGest.Tables("CTRIGHE").Rows.Count - 1
                ' The loop bound is read once when the loop starts, so it runs once for each row
                ' that existed before deleting, and each pass deletes whichever row is current.
                If Not grvRighe.NTSDeleteRigaCorrente(dcRighe, False, Nothing) Then Exit Sub
            Next
            '****************************************************
            If Not oCleGest.Salva(True) Then Exit Sub

            ' The form reaches VUOTO only when every delete and the save succeed. An earlier Exit
            ' Sub leaves the form as it is, with the wait cursor reset in Finally.
            Call SetStato(enumStato.VUOTO)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' A row is added only when the detail view has focus; the header never gets a row this way.
    ''' </summary>
    Public Overridable Sub tlbRecordNuovo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbRecordNuovo.ItemClick
        Try
            If Not grvRighe.Focused Then Exit Sub

            Call grvRighe.NTSNuovo("")

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    Public Overridable Sub tlbRecordRipristina_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbRecordRipristina.ItemClick
        Try
            ' This check uses the grid control grRighe for focus, while the other row commands
            ' check the view grvRighe.
            If Not grRighe.Focused Or grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' A Nothing sender is passed on as False and any other as True. The entity restores
            ' the row at dcRighe.Position only when the Before call returns True.
            If grvRighe.NTSRipristinaRigaCorrenteBefore(dcRighe, IIf(sender Is Nothing, False, True)) Then
                Call oCleGest.Ripristina(dcRighe.Position, dcRighe.Filter, True)
                grvRighe.NTSRipristinaRigaCorrenteAfter()
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Deletes one detail row, commits, renumbers the modules and commits again.
    ''' </summary>
    Public Overridable Sub tlbRecordCancella_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbRecordCancella.ItemClick
        Try

            If Not grvRighe.Focused Then Exit Sub
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131352729647321286, "Posizionarsi prima sulla riga da cancellare."))
                Exit Sub
            End If

            ' Rows that were never saved or have unsaved edits are not deleted, and no message is
            ' shown.
            If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added _
                            Or grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Modified Then Exit Sub

            ' A communication must keep at least one row; removing all of them is done with
            ' tlbCancella.
            If dsGest.Tables("CTRIGHE").Rows.Count = 1 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131352730262475223, "Nella Comunicazione IVA è presente una sola riga, impossibile cancellarla." & vbCrLf & "Cancellare eventualmente tutta la comunicazione."))
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            If Not grvRighe.NTSDeleteRigaCorrente(dcRighe, True, Nothing) Then Exit Sub

            If Not oCleGest.Salva(True) Then Exit Sub

            'Setto il valore del modulo --> il numero progressivo del modulo serve per l'xml
            'Lo setto a cascata nel caso in cui sia stata fatta una cancellazione in mezzo alla lista prodotta
            For i As Integer = 0 To dsGest.Tables("CTRIGHE").Rows.Count - 1
                ' ctr_modulo becomes the row's 1-based position in the table. For example, modules
                ' 1, 2, 3, 4 with row 2 deleted become 1, 2, 3.
                dsGest.Tables("CTRIGHE").Rows(i).Item("ctr_modulo") = i + 1
            Next

            ' This second commit stores the renumbered modules.
            If Not oCleGest.Salva(False) Then Exit Sub

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub tlbStampaControlloTotali_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbStampaControlloTotali.ItemClick

        Dim fr As FRMCTSTOT = Nothing

        Try
            ' ValidaLastControl runs before Salva(False, False), and then FRMCTSTOT receives the
            ' entity. The dialog's result is not checked.
            ValidaLastControl()
            If Not Salva(False, False) Then Exit Sub

            fr = CType(NTSNewFormModal("FRMCTSTOT"), FRMCTSTOT)
            fr.Init(oMenu, Nothing, DittaCorrente, Nothing)

            fr.InitEntity(oCleGest)
            fr.ShowDialog()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            If fr IsNot Nothing Then fr.Dispose()
            fr = Nothing
        End Try

    End Sub

    Public Overridable Sub tlbVisParam_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbVisParam.ItemClick

        Dim strParam As String

        Try

            ' Shows the raw ctt_param text of the first header row, the same string that
            ' MostraComunicazione scans for VP2 and VP3. With no header loaded, Rows(0) throws
            ' into GestErr.
            strParam = NTSCStr(dsGest.Tables("CTTESTATE").Rows(0).Item("ctt_param"))
            NTSBigBox(strParam, oApp.Tr(Me, 132288408881721963, "PARAMETRI ESTRAZIONE DATI"), 0, True, True, False)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    Public Overridable Sub tlbGeneraXml_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbGeneraXml.ItemClick

        Dim fr As FRMCTFILE = Nothing
        Dim strMsg As String = ""

        Try

            ' The setting defaults to "-1", which CBool reads as True. Generation is therefore
            ' enabled unless the setting holds something CBool reads as False, such as "0"; text
            ' CBool cannot convert throws into GestErr.
            If Not CBool(oMenu.GetSettingBus("BSCTGEST", "OPZIONI", ".", "AbilitaGenerazioneFile", "-1", " ", "-1")) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 131388141940829993, "Attenzione! La funzione di generazione del file xml non è abilitata."))
                Exit Sub
            End If

            If Not Salva(True, True) Then Exit Sub

            With dsGest.Tables("CTTESTATE").Rows(0)
                ' A tax code of just "." is treated as a placeholder and blocks generation until
                ' it is replaced.
                If NTSCStr(.Item("ctt_codfis")).Trim = "." Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131364747635541530, "Il codice fiscale contiene il valore provvisorio '.'." & vbCrLf & _
                                      "Specificarlo prima di procedere con la generazione del file."))
                    Exit Sub
                End If
            End With

            Me.Cursor = Cursors.WaitCursor

            fr = CType(NTSNewFormModal("FRMCTFILE"), FRMCTFILE)
            ' Unlike the other dialogs here, FRMCTFILE is initialised with an empty company
            ' argument.
            fr.Init(oMenu, Nothing, "", Nothing)

            fr.InitEntity(oCleGest)
            fr.ShowDialog()

            If fr.bAnnullato Then Exit Sub

            ' When GeneraXml fails, no message is shown and Finally resets the cursor.
            If Not oCleGest.GeneraXml() Then Exit Sub

            Me.Cursor = Cursors.Default

            ' With bComprimiXml, the reported name swaps .xml for .zip, so out.xml is shown as
            ' out.zip. Replace changes every ".xml" in the full path.
            strMsg = oApp.Tr(Me, 131390649877233336, "File |" & NTSCStr(IIf(oCleGest.bComprimiXml, _
                                          oCleGest.strNomeFile.Replace(".xml", ".zip"), _
                                          oCleGest.strNomeFile)) & _
                           "|" & vbCrLf & "generato correttamente.")
            ' PDF lines appear only with bAllegaPDF. The failure text picks the plural e-mail
            ' wording when strIndirEmail2 is set.
            If oCleGest.bAllegaPDF Then
                If oCleGest.bPDFOK Then
                    strMsg &= vbCrLf & oApp.Tr(Me, 131393316317846338, "Anche il file in formato PDF è stato generato in modo corretto.")
                Else
                    strMsg &= vbCrLf & oApp.Tr(Me, 131393316317846339, "Attenzione! Il file in formato PDF non è stato generato" & _
                                          " correttamente e quindi" & _
                                          "non è stato allegato " & NTSCStr(IIf(oCleGest.strIndirEmail2 <> "", _
                                                                   "nelle e-mail.", "nell'e-mail.")))
                End If
            End If
            ' Each address is reported on its own. An empty address adds no line; otherwise its
            ' send flag picks success or failure, and the wording says "files" only when a PDF was
            ' both attached and generated.
            If oCleGest.strIndirEmail <> "" Then
                If Not oCleGest.bInvioOK1 Then
                    strMsg &= vbCrLf & oApp.Tr(Me, 131390653814852819, "Attenzione! Non è stato però possibile inviare " & NTSCStr(IIf(oCleGest.bAllegaPDF And oCleGest.bPDFOK, _
                                                                           "i file", _
                                                                           "il file xml")) & " via e-mail all'indirizzo '|" & _
                                                                oCleGest.strIndirEmail & "|'.")
                Else
                    strMsg &= vbCrLf & oApp.Tr(Me, 131390656896260162, NTSCStr(IIf(oCleGest.bAllegaPDF And oCleGest.bPDFOK, _
                                                                           "I file sono stati inviati", _
                                                                           "Il file xml è stato inviato")) & " correttamente all'indirizzo e-mail '|" & _
                                                                oCleGest.strIndirEmail & "|'.")
                End If
            End If
            If oCleGest.strIndirEmail2 <> "" Then
                If Not oCleGest.bInvioOK2 Then
                    strMsg &= vbCrLf & oApp.Tr(Me, 131390723548101534, "Attenzione! Non è stato però possibile inviare " & NTSCStr(IIf(oCleGest.bAllegaPDF And oCleGest.bPDFOK, _
                                                                           "i file", _
                                                                           "il file xml")) & " via e-mail all'indirizzo '|" & _
                                                                oCleGest.strIndirEmail2 & "|'.")
                Else
                    strMsg &= vbCrLf & oApp.Tr(Me, 131390657415968162, NTSCStr(IIf(oCleGest.bAllegaPDF And oCleGest.bPDFOK, _
                                                                           "I file sono stati inviati", _
                                                                           "Il file xml è stato inviato")) & " correttamente all'indirizzo e-mail '|" & _
                                                                oCleGest.strIndirEmail2 & "|'.")
                End If
            End If

            oApp.MsgBoxInfo(strMsg)

            ' When IsBis returns True, the folder prompt is skipped.
            If IsBis() Then Exit Sub

            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 131390655038920702, "Desideri aprire la cartella in cui è stato generato il file XML?")) = Windows.Forms.DialogResult.Yes Then
                Me.NTSProcessStart(Path.GetDirectoryName(oCleGest.strNomeFile), "")
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default

            If fr IsNot Nothing Then
                fr.Dispose()
                fr = Nothing
            End If

        End Try

    End Sub

    Public Overridable Sub tlbGeneraPdf_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbGeneraPdf.ItemClick

        Dim ofd As New NTSOpenFileDialog

        Try

            ' Uses the same enabling setting and the same Salva(True, True) as XML generation.
            If Not CBool(oMenu.GetSettingBus("BSCTGEST", "OPZIONI", ".", "AbilitaGenerazioneFile", "-1", " ", "-1")) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 131388141940829994, "Attenzione! La funzione di generazione del file pdf non è abilitata."))
                Exit Sub
            End If

            If Not Salva(True, True) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' When GeneraPdf fails, the command stops silently and Finally resets the cursor.
            If Not oCleGest.GeneraPdf() Then Exit Sub

            Me.Cursor = Cursors.Default

            oApp.MsgBoxInfo(oApp.Tr(Me, 131366495028625504, "File |" & oCleGest.strNomeFile & "|" & vbCrLf & "generato correttamente."))


            If IsBis() Then Exit Sub

            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 131390712914877534, "Desideri aprire la cartella in cui è stato generato il file PDF?")) = Windows.Forms.DialogResult.Yes Then
                ' Rather than opening the folder itself, a PDF-filtered file dialog starts in the
                ' output folder, and the file the user picks is opened.
                With ofd
                    .Filter = "File PDF|*.pdf"
                    .InitialDirectory = Path.GetDirectoryName(oCleGest.strNomeFile)
                    .oMenu = oMenu
                    If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Me.NTSProcessStart(.FileName, "")
                    End If
                End With
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
            ' ofd is created with its declaration, so it exists and is disposed on every path,
            ' including the early exits.
            ofd.Dispose()

        End Try

    End Sub

    Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

        Try
            ' Sends an F1 keystroke to the active window, so help opens the same way as pressing
            ' the key.
            SendKeys.Send("{F1}")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        Try
            ' Close raises the form's closing events instead of disposing the form directly.
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

End Class
