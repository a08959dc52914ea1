' Builds the data for one period row of the periodic VAT communication from a liquidation row.
' CompilaVp2Vp3 works out the period's start and end dates and gets the active and passive
' operation totals from oCldGest. It stores them in the row's xx_vp2 and xx_vp3 columns and
' appends the matching registrations to text logs. InserisciRiga appends a CTRIGHE row and reads
' xx_vp2 and xx_vp3 back, so CompilaVp2Vp3 must already have run on the same row unless
' bIvaDiGruppo is set. Both rely on class state (strDittaCorrente, nAnno, strPeriodicita, the
' quarter flags, oCldGest), send exceptions to CLN__STD.GestErr and call LogStop in Finally.
Imports System.Math


Partial Public Class CLECTGEST
    Inherits CLE__BASE



    '****************************************************
    'Compilazione dati statistici per comunicazione LE
    '****************************************************
    Public Overridable Function CompilaVp2Vp3(ByRef dtrLipe As DataRow) As Boolean
        Dim StrInizio As String = String.Empty
        Dim strFine As String = String.Empty
        Dim nTotVp2 As Decimal = 0
        Dim nTotVp3 As Decimal = 0
        Dim dsVp2Vp3 As DataSet = New DataSet
        Dim dtrRegistrazioni() As DataRow = Nothing

        Try

            ' A monthly row covers one month. Otherwise the period starts two months before
            ' tb_lipemese, so month 6 of 2023 gives 01/04/2023 to the end of June 2023.
            If NTSCStr(dtrLipe("tb_lpmentri")) = "M" Then
                StrInizio = IntSetDate("01/" & NTSCInt(dtrLipe("tb_lipemese")).ToString("00") & "/" & NTSCInt(dtrLipe("tb_lipeanno")).ToString)
                strFine = FineMese(StrInizio)

            Else
                StrInizio = IntSetDate("01/" & (NTSCInt(dtrLipe("tb_lipemese")) - 2).ToString("00") & "/" & NTSCInt(dtrLipe("tb_lipeanno")).ToString)
                strFine = FineMese(IntSetDate("01/" & NTSCInt(dtrLipe("tb_lipemese")).ToString("00") & "/" & NTSCInt(dtrLipe("tb_lipeanno")).ToString))

            End If

            ' This first call passes no dataset and only fills the totals, which come back through
            ' nTotVp2 and nTotVp3.
            If Not oCldGest.GetVp2Vp3(strDittaCorrente, NTSCInt(dtrLipe("tb_lipeanno")), StrInizio, strFine, NTSCStr(dtrLipe("tb_lpmentri")), nTotVp2, nTotVp3, bIncludiArt15, False, False, Nothing, False, bVp2DtComiva, bVp3DtComiva) Then
                Return False
            End If

            ' The VP2 total comes back negative, so its sign is flipped before the scorporo amount
            ' is subtracted: a return of -1000 with scorporo 200 stores 800.
            nTotVp2 = nTotVp2 * (-1)

            nTotVp2 = nTotVp2 - oCldGest.GetVp2AttivitScorporo(strDittaCorrente, NTSCInt(dtrLipe("tb_lipeanno")), NTSCInt(dtrLipe("tb_lipemese")), NTSCStr(dtrLipe("tb_lpmentri")), StrInizio, strFine)

            ' The totals are saved on the row here, so the later calls that reuse nTotVp2 and
            ' nTotVp3 cannot change what InserisciRiga reads.
            dtrLipe("xx_vp2") = nTotVp2
            dtrLipe("xx_vp3") = nTotVp3

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            'carica fatture 2/3
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If Not oCldGest.GetVp2Vp3(strDittaCorrente, NTSCInt(dtrLipe("tb_lipeanno")), StrInizio, strFine, NTSCStr(dtrLipe("tb_lpmentri")), nTotVp2, nTotVp3, bIncludiArt15, True, False, dsVp2Vp3, False, bVp2DtComiva, bVp3DtComiva) Then
                Return False
            End If

            If dsVp2Vp3.Tables("VP2").Rows.Count > 0 Then
                For nCount As Integer = 0 To dsVp2Vp3.Tables("VP2").Rows.Count - 1
                    strLogAutofatture &= NTSCStr(NTSCDate(dsVp2Vp3.Tables("VP2").Rows(nCount)("mi_datreg")).ToShortDateString) & " / " & NTSCInt(dsVp2Vp3.Tables("VP2").Rows(nCount)("mi_numreg")) & " / " & NTSCInt(dsVp2Vp3.Tables("VP2").Rows(nCount)("mi_annpar")) & " / " & NTSCStr(dsVp2Vp3.Tables("VP2").Rows(nCount)("mi_alfpar")) & " / " & NTSCInt(dsVp2Vp3.Tables("VP2").Rows(nCount)("mi_numpar")) & " / " & NTSCDec(dsVp2Vp3.Tables("VP2").Rows(nCount)("mi_imponib")) & vbCrLf
                Next
            End If

            ' The second flag loads the registrations used for the art15 check. Rows in VP2 and
            ' VP3 marked art15 'S' whose tb_tipiva is not 4 are logged to strLogArt15NoFuoriCampo.
            If Not oCldGest.GetVp2Vp3(strDittaCorrente, NTSCInt(dtrLipe("tb_lipeanno")), StrInizio, strFine, NTSCStr(dtrLipe("tb_lpmentri")), nTotVp2, nTotVp3, bIncludiArt15, False, True, dsVp2Vp3, False, bVp2DtComiva, bVp3DtComiva) Then
                Return False
            End If

            If dsVp2Vp3.Tables("VP2").Rows.Count > 0 Or dsVp2Vp3.Tables("VP3").Rows.Count > 0 Then
                dtrRegistrazioni = dsVp2Vp3.Tables("VP2").Select("tb_tipiva <> 4 and tb_art15 = 'S'")
                For nCount As Integer = 0 To dtrRegistrazioni.Length - 1
                    strLogArt15NoFuoriCampo &= NTSCDate(dtrRegistrazioni(nCount)("mi_datreg")).ToShortDateString & " / " & NTSCInt(dtrRegistrazioni(nCount)("mi_numreg")) & " / " & NTSCInt(dtrRegistrazioni(nCount)("mi_annpar")) & " / " & NTSCStr(dtrRegistrazioni(nCount)("mi_alfpar")) & " / " & NTSCInt(dtrRegistrazioni(nCount)("MI_NUMPAR")) & vbCrLf
                Next
                dtrRegistrazioni = dsVp2Vp3.Tables("VP3").Select("tb_tipiva <> 4 and tb_art15 = 'S'")
                For nCount As Integer = 0 To dtrRegistrazioni.Length - 1
                    strLogArt15NoFuoriCampo &= NTSCDate(dtrRegistrazioni(nCount)("mi_datreg")).ToShortDateString & " / " & NTSCInt(dtrRegistrazioni(nCount)("mi_numreg")) & " / " & NTSCInt(dtrRegistrazioni(nCount)("mi_annpar")) & " / " & NTSCStr(dtrRegistrazioni(nCount)("mi_alfpar")) & " / " & NTSCInt(dtrRegistrazioni(nCount)("MI_NUMPAR")) & vbCrLf
                Next
            End If

            ' The last flag loads registrations by account. Rows whose an_ckfe is 'I' or 'E' are
            ' logged, with the account code and description first, to strLogContiEsclusi.
            If Not oCldGest.GetVp2Vp3(strDittaCorrente, NTSCInt(dtrLipe("tb_lipeanno")), StrInizio, strFine, NTSCStr(dtrLipe("tb_lpmentri")), nTotVp2, nTotVp3, bIncludiArt15, False, False, dsVp2Vp3, True, bVp2DtComiva, bVp3DtComiva) Then
                Return False
            End If

            If dsVp2Vp3.Tables("VP2").Rows.Count > 0 Or dsVp2Vp3.Tables("VP3").Rows.Count > 0 Then
                dtrRegistrazioni = dsVp2Vp3.Tables("VP2").Select("an_ckfe = 'I' or an_ckfe = 'E'")
                For nCount As Integer = 0 To dtrRegistrazioni.Length - 1
                    strLogContiEsclusi &= NTSCInt(dtrRegistrazioni(nCount)("an_conto")) & " / " & NTSCStr(dtrRegistrazioni(nCount)("an_descr1")) & " / " & NTSCDate(dtrRegistrazioni(nCount)("mi_datreg")).ToShortDateString & " / " & NTSCInt(dtrRegistrazioni(nCount)("mi_numreg")) & " / " & NTSCInt(dtrRegistrazioni(nCount)("mi_annpar")) & " / " & NTSCStr(dtrRegistrazioni(nCount)("mi_alfpar")) & " / " & NTSCInt(dtrRegistrazioni(nCount)("MI_NUMPAR")) & vbCrLf
                Next
                dtrRegistrazioni = dsVp2Vp3.Tables("VP3").Select("an_ckfe = 'I' or an_ckfe = 'E'")
                For nCount As Integer = 0 To dtrRegistrazioni.Length - 1
                    strLogContiEsclusi &= NTSCInt(dtrRegistrazioni(nCount)("an_conto")) & " / " & NTSCStr(dtrRegistrazioni(nCount)("an_descr1")) & " / " & NTSCDate(dtrRegistrazioni(nCount)("mi_datreg")).ToShortDateString & " / " & NTSCInt(dtrRegistrazioni(nCount)("mi_numreg")) & " / " & NTSCInt(dtrRegistrazioni(nCount)("mi_annpar")) & " / " & NTSCStr(dtrRegistrazioni(nCount)("mi_alfpar")) & " / " & NTSCInt(dtrRegistrazioni(nCount)("MI_NUMPAR")) & vbCrLf
                Next
            End If

            ' True is returned only after all four calls succeed. After an exception the function
            ' ends without a Return and yields False, and LogStop still runs on every path,
            ' including the early Return False exits.
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        Finally

            LogStop()

        End Try
    End Function

    '**********************************************
    'Inserisce le righe di tipo ctrighe
    'nRow indica il numero progressivo delle righe
    'inserite nella tabella ctrighe, è incrementale per 
    'permettere il report nella scheda inserimento LE. 
    '**********************************************
    Public Overridable Sub InserisciRiga(ByVal dtrTablipe As DataRow, ByVal nRow As Integer, ByRef ds As DataSet)
        ' nTrimest is filled by ImpostaQuartoTrimestre only when the fourth-quarter flag is set.
        Dim nTrimest As Integer = 0
        Dim dtbAnazi As New DataTable
        Dim nIvaVersataGruppo As Decimal = 0
        Dim nIvaAcreditataGruppo As Decimal = 0
        Dim nDif As Decimal = 0
        Dim nEstromImposte As Decimal
        Dim dtbAppoggio As New DataTable

        Try
            ' The new row is added first and then filled through With on the last row. ctr_modulo
            ' is nRow + 1, so the first row inserted (nRow 0) gets module 1.
            ds.Tables("CTRIGHE").Rows.Add(ds.Tables("CTRIGHE").NewRow)
            With ds.Tables("CTRIGHE").Rows(ds.Tables("CTRIGHE").Rows.Count - 1)
                .Item("codditt") = strDittaCorrente
                .Item("ctr_progr") = nProgr
                .Item("ctr_annoimp") = nAnno
                .Item("ctr_modulo") = Math.Abs(nRow + 1)
                'carica mese o trimestre
                Select Case strPeriodicita
                    ' strPeriodicita "M" always gives a month, "T" always gives a quarter, and "E"
                    ' decides per row from tb_lpmentri.
                    Case "M"
                        .Item("ctr_mese") = dtrTablipe("tb_lipemese")
                        .Item("ctr_trimestre") = 0

                    Case "T"
                        .Item("ctr_mese") = 0
                        ' If more than one flag is set, the last matching assignment wins. If none
                        ' is set, ctr_trimestre is left as the new row had it.
                        If b1Trimestre = True Then .Item("ctr_trimestre") = 1
                        If b2Trimestre = True Then .Item("ctr_trimestre") = 2
                        If b3Trimestre = True Then .Item("ctr_trimestre") = 3

                        If b4Trimestre = True Then
                            ' When the fourth quarter can't be set, ds is set to Nothing for the
                            ' caller and the method leaves. The Finally block still runs.
                            If Not ImpostaQuartoTrimestre(nTrimest) Then
                                ds = Nothing : Exit Sub
                            Else
                                .Item("ctr_trimestre") = nTrimest
                            End If
                        End If

                    Case "E"
                        If NTSCStr(dtrTablipe("tb_lpmentri")) = "M" Then
                            .Item("ctr_mese") = dtrTablipe("tb_lipemese")
                            .Item("ctr_trimestre") = 0

                        Else
                            .Item("ctr_mese") = 0
                            If b1Trimestre = True Then .Item("ctr_trimestre") = 1
                            If b2Trimestre = True Then .Item("ctr_trimestre") = 2
                            If b3Trimestre = True Then .Item("ctr_trimestre") = 3

                            If b4Trimestre = True Then
                                If Not ImpostaQuartoTrimestre(nTrimest) Then
                                    ds = Nothing : Exit Sub
                                Else
                                    .Item("ctr_trimestre") = nTrimest
                                End If
                            End If
                        End If
                End Select
                ' Under group VAT the operation totals are zeroed and the VAT figures come from
                ' the group companies below. Otherwise the totals come from the columns written by
                ' CompilaVp2Vp3.
                If bIvaDiGruppo = True Then
                    .Item("ctr_totoperatt") = 0
                    .Item("ctr_totoperpass") = 0
                Else
                    .Item("ctr_totoperatt") = dtrTablipe("xx_vp2")
                    .Item("ctr_totoperpass") = dtrTablipe("xx_vp3")
                End If
                If bIvaDiGruppo = False Then
                    ' Payable VAT is totivadov - ivaautoue - totivsosp, plus ivasplitacq when the
                    ' column exists: 1000 - 100 - 50 + 20 = 870. Deductible VAT subtracts
                    ' totivaindes and totivsospacq from totivaded.
                    .Item("ctr_ivaesig") = NTSCDec(dtrTablipe("tb_totivadov")) - NTSCDec(dtrTablipe("tb_ivaautoue")) - NTSCDec(dtrTablipe("tb_totivsosp"))
                    If dtrTablipe.Table.Columns.Contains("tb_ivasplitacq") Then
                        .Item("ctr_ivaesig") = NTSCDec(.Item("ctr_ivaesig")) + NTSCDec(dtrTablipe("tb_ivasplitacq"))
                    End If
                    .Item("ctr_ivadetr") = NTSCDec(dtrTablipe("tb_totivaded")) - NTSCDec(dtrTablipe("tb_totivaindes")) - NTSCDec(dtrTablipe("tb_totivsospacq"))
                Else

                    ' On failure a message is raised and the method exits. The row already added
                    ' stays in CTRIGHE with only the fields set so far.
                    If oCldGest.GetLiquidazioneDitteGruppo(strDittaCorrente, dtrTablipe, dtbAppoggio) = False Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132562123737527521, "Attenzione! Si è verificato un errore nel calcolo dell'IVA" & vbNewLine & "esigibile e IVA detratta per le ditte facenti parte del gruppo." & vbNewLine & "Calcolo non eseguito: correggere i dati manualmente sulla comunicazione.")))

                        Exit Sub
                    End If


                    ' Compute sums each company row of the group; the two sums become payable and
                    ' deductible VAT.
                    nIvaVersataGruppo = NTSCDec(dtbAppoggio.Compute("SUM(tb_ivadavers)", ""))
                    nIvaAcreditataGruppo = NTSCDec(dtbAppoggio.Compute("SUM(tb_ivaacredi)", ""))

                    .Item("ctr_ivaesig") = nIvaVersataGruppo
                    .Item("ctr_ivadetr") = nIvaAcreditataGruppo
                End If

                ' A positive difference is VAT due and a negative one is a credit stored as a
                ' positive number: 870 - 1200 = -330 gives ctr_ivacred 330 and ctr_ivadovuta 0.
                nDif = NTSCDec(.Item("ctr_ivaesig")) - NTSCDec(.Item("ctr_ivadetr"))
                Select Case nDif
                    Case Is > 0
                        .Item("ctr_ivadovuta") = nDif
                        .Item("ctr_ivacred") = 0
                    Case Is < 0
                        .Item("ctr_ivadovuta") = 0
                        .Item("ctr_ivacred") = nDif * (-1)
                    Case 0
                        .Item("ctr_ivadovuta") = 0
                        .Item("ctr_ivacred") = 0
                End Select

                ' A negative tb_credebpre is a previous debit. It goes to ctr_debprec as a
                ' positive amount only if it is below the threshold: 25.82 before 2024, 100 from
                ' 2024. So -60 gives 60 in 2024, but in 2023 it falls through to the next
                ' branches.
                If NTSCDec(dtrTablipe("tb_credebpre")) < 0 AndAlso (nAnno < 2024 AndAlso (CDec(dtrTablipe("tb_credebpre")) * (-1)) < CDec(25.82) OrElse
                                                                    nAnno >= 2024 AndAlso (NTSCDec(dtrTablipe("tb_credebpre")) * (-1)) < 100) Then
                    .Item("ctr_debprec") = NTSCDec(dtrTablipe("tb_credebpre")) * (-1)
                ElseIf strPeriodicita = "E" And (NTSCInt(.Item("ctr_mese")) = 3 Or NTSCInt(.Item("ctr_mese")) = 6 Or NTSCInt(.Item("ctr_mese")) = 9 Or NTSCInt(.Item("ctr_mese")) = 12 Or NTSCInt(.Item("ctr_trimestre")) <> 0) Then
                    nEstromImposte = oCldGest.EstromisDaMensATrim(strDittaCorrente, NTSCInt(dtrTablipe("tb_lipeanno")), NTSCInt(dtrTablipe("tb_lipemese")))
                    If NTSCInt(.Item("ctr_mese")) = 3 Or NTSCInt(.Item("ctr_mese")) = 6 Or NTSCInt(.Item("ctr_mese")) = 9 Or NTSCInt(.Item("ctr_mese")) = 12 Then .Item("ctr_credprec") = nEstromImposte + NTSCDec(dtrTablipe("tb_credebpre")) _
                    Else If NTSCInt(.Item("ctr_mese")) = 0 And NTSCInt(.Item("ctr_trimestre")) <> 0 Then .Item("ctr_credprec") = nEstromImposte
                Else
                    ' In every other case tb_credebpre is copied as it stands, including a
                    ' negative value that did not pass the threshold above.
                    .Item("ctr_credprec") = dtrTablipe("tb_credebpre")
                End If

                .Item("ctr_credannoprec") = dtrTablipe("tb_crepreccomp")

                Dim nEstromiss3aRata As Decimal

                ' With bEstromisIvaF24, the amount moves from the annual credit to the period
                ' credit: 500 turns 2000 into 1500 and 0 into 500.
                nEstromiss3aRata = oCldGest.GetEstromiss(strDittaCorrente, NTSCInt(dtrTablipe("tb_lipeanno")), NTSCInt(dtrTablipe("tb_lipemese")), NTSCStr(dtrTablipe("tb_lpmentri")))
                If bEstromisIvaF24 = True And nEstromiss3aRata <> 0 Then
                    .Item("ctr_credannoprec") = NTSCDec(.Item("ctr_credannoprec")) + (-1 * nEstromiss3aRata)
                    If nEstromiss3aRata <> 0 Then .Item("ctr_credprec") = NTSCDec(.Item("ctr_credprec")) + nEstromiss3aRata
                End If
                If bEstromisIvaF24 = False Then
                    ' Without F24 the amount stays put, and a nonzero amount in month 3, 6, 9 or
                    ' 12 only raises an informational message.
                    If nEstromiss3aRata <> 0 AndAlso (Not (NTSCInt(dtrTablipe("tb_lipemese")) <> 3 AndAlso NTSCInt(dtrTablipe("tb_lipemese")) <> 6 AndAlso NTSCInt(dtrTablipe("tb_lipemese")) <> 9) OrElse NTSCInt(dtrTablipe("tb_lipemese")) = 12) Then
                        ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132829331607224771, "Attenzione! Sono state rilevate delle estromissioni di tipo" & vbNewLine & "'Cred. iva maturato nell'anno trasformato in compensabile'" & vbNewLine & "nell'ultimo mese del trimestre: andrebbero fatte nel primo mese" & vbNewLine & "del trimestre successivo.")))
                    End If
                End If
                ' In the first month or first quarter the period credit is folded into the annual
                ' credit and zeroed: 1500 and 500 become 2000 and 0. This runs after the F24
                ' shift.
                If NTSCInt(.Item("ctr_mese")) = 1 Or NTSCInt(.Item("ctr_trimestre")) = 1 Then
                    .Item("ctr_credannoprec") = NTSCDec(.Item("ctr_credannoprec")) + NTSCDec(.Item("ctr_credprec"))
                    .Item("ctr_credprec") = 0
                End If
                ' The December advance is kept only above 103.29, so 103.29 itself gives 0.
                .Item("ctr_accdov") = NTSCDec(IIf(NTSCDec(dtrTablipe("tb_acdicembre")) > 103.29, dtrTablipe("tb_acdicembre"), 0))
                ' From 2018 the method comes from ANAZIVA for the year: ai_calcacc12 "M" gives 3
                ' and "D" gives 1. Any other value leaves ctr_metodo unset.
                If nAnno >= 2018 And NTSCDec(.Item("ctr_accdov")) <> 0 Then
                    oCldGest.ValCodiceDb(NTSCStr(nAnno), strDittaCorrente, "ANAZIVA", "N", String.Empty, dtbAnazi)
                    If dtbAnazi.Rows.Count > 0 Then
                        If NTSCStr(dtbAnazi.Rows(0).Item("ai_calcacc12")) = "M" Then
                            .Item("ctr_metodo") = 3
                        ElseIf NTSCStr(dtbAnazi.Rows(0).Item("ai_calcacc12")) = "D" Then
                            .Item("ctr_metodo") = 1
                        End If
                    End If
                End If
                ' Group VAT zeroes these three fields. Otherwise interest is taken only outside
                ' the fourth quarter, and ctr_versautoue only when tb_credautoue exists.
                If bIvaDiGruppo = True Then
                    .Item("ctr_credimposta") = 0
                    .Item("ctr_versautoue") = 0
                    .Item("ctr_interdov") = 0
                Else
                    .Item("ctr_credimposta") = dtrTablipe("tb_creimpsp")
                    .Item("ctr_interdov") = NTSCDec(IIf(b4Trimestre = False, dtrTablipe("tb_interessi"), 0))
                    If dtrTablipe.Table.Columns.Contains("tb_credautoue") Then
                        .Item("ctr_versautoue") = NTSCDec(dtrTablipe("tb_credautoue"))
                    End If
                End If

            End With
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        Finally

            ' The Finally block clears and disposes dtbAnazi on every exit path, including the
            ' early Exit Sub branches.
            dtbAnazi.Clear()
            dtbAnazi.Dispose()

            dtbAnazi = Nothing
            dtbAppoggio = Nothing

            LogStop()

        End Try
    End Sub

End Class
