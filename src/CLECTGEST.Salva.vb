' Partial class logic for a periodic VAT settlement document, with a header table CTTESTATE and a
' row table CTRIGHE held in dsShared. Reads and writes go through oCldGest, and errors are routed
' to GestErr. User messages are raised as NTSEventArgs through ThrowRemoteEvent. The row
' arithmetic is chained: CalcolaIvaDovutaCredito fills ctr_ivadovuta and ctr_ivacred,
' CalcolaImportoVersareCredito turns those into ctr_impvers and ctr_impcred, and ControllaCredPrec
' compares each month's ctr_credprec against the previous month's ctr_impcred. The flags
' bTestataHasChanges and bRigheHasChanges are shared state, cleared by Salva and Ripristina.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports SytaVan.CLSUTIDATE
Imports System
Imports System.Data


Partial Public Class CLECTGEST
	Inherits CLE__BASE

	''' <summary>
	''' When bDelete is True, validation is skipped and the data layer receives dsShared as it
	''' stands. On an exception the function returns its initial False.
	''' </summary>
	Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
		Salva = False
		Dim bRet As Boolean = False
		Try
			'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Il messaggio d'errore è emesso all'interno della TestPresalva
			'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			If (Not bDelete) Then
				If (Not TestPreSalva()) Then
					Return False
				End If
			End If

			' The whole shared dataset is handed over together with the company, progressive
			' number and year that identify the document.
			bRet = oCldGest.Salva(strDittaCorrente, nProgr, nAnno, dsShared)
			' Both change flags are cleared only on success, so a failed save leaves the
			' pending-change state intact for a retry.
			If bRet Then
				bTestataHasChanges = False
				bRigheHasChanges = False
			End If
			Return bRet
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function



	''' <summary>
	''' Returns True when the quarter selected by the first set flag among b1Trimestre to
	''' b4Trimestre has a duplicate. A duplicate is either a month of that quarter on more than one
	''' plain monthly row (ctr_trimestre = 0), or more than one quarterly row for it. For example,
	''' under b1Trimestre, two rows with ctr_mese = 2 and ctr_trimestre = 0 give True, while a
	''' single one does not.
	''' </summary>
	Public Overridable Function EsisteModuloMeseTrim() As Boolean
		Try

			If b1Trimestre Then
				If dsShared.Tables("CTRIGHE").Select("ctr_mese = 1 and ctr_trimestre = 0").Length > 1 Then
					Return True
				End If

				If dsShared.Tables("CTRIGHE").Select("ctr_mese = 2 and ctr_trimestre = 0").Length > 1 Then
					Return True
				End If

				If dsShared.Tables("CTRIGHE").Select("ctr_mese = 3 and ctr_trimestre = 0").Length > 1 Then
					Return True
				End If

				' A quarterly row for quarter n may carry month 0 or the quarter's last month, so
				' both forms are counted together against the limit of one.
				If dsShared.Tables("CTRIGHE").Select("(ctr_mese = 0 and ctr_trimestre = 1) or (ctr_mese = 3 and ctr_trimestre = 1)").Length > 1 Then
					Return True
				End If
			ElseIf b2Trimestre Then
				If dsShared.Tables("CTRIGHE").Select("ctr_mese = 4 and ctr_trimestre = 0").Length > 1 Then
					Return True
				End If

				If dsShared.Tables("CTRIGHE").Select("ctr_mese = 5 and ctr_trimestre = 0").Length > 1 Then
					Return True
				End If

				If dsShared.Tables("CTRIGHE").Select("ctr_mese = 6 and ctr_trimestre = 0").Length > 1 Then
					Return True
				End If

				If dsShared.Tables("CTRIGHE").Select("(ctr_mese = 0 and ctr_trimestre = 2) or (ctr_mese = 6 and ctr_trimestre = 2)").Length > 1 Then
					Return True
				End If
			ElseIf b3Trimestre Then
				If dsShared.Tables("CTRIGHE").Select("ctr_mese = 7 and ctr_trimestre = 0").Length > 1 Then
					Return True
				End If

				If dsShared.Tables("CTRIGHE").Select("ctr_mese = 8 and ctr_trimestre = 0").Length > 1 Then
					Return True
				End If

				If dsShared.Tables("CTRIGHE").Select("ctr_mese = 9 and ctr_trimestre = 0").Length > 1 Then
					Return True
				End If

				If dsShared.Tables("CTRIGHE").Select("(ctr_mese = 0 and ctr_trimestre = 3) or (ctr_mese = 9 and ctr_trimestre = 3)").Length > 1 Then
					Return True
				End If
			ElseIf b4Trimestre Then
				If dsShared.Tables("CTRIGHE").Select("ctr_mese = 10 and ctr_trimestre = 0").Length > 1 Then
					Return True
				End If

				If dsShared.Tables("CTRIGHE").Select("ctr_mese = 11 and ctr_trimestre = 0").Length > 1 Then
					Return True
				End If

				If dsShared.Tables("CTRIGHE").Select("ctr_mese = 12 and ctr_trimestre = 0").Length > 1 Then
					Return True
				End If

				' The fourth quarter counts rows marked 4 and rows marked 5 as one group, matching
				' the two values ImpostaQuartoTrimestre can choose.
				If dsShared.Tables("CTRIGHE").Select("(ctr_mese = 0 and ctr_trimestre = 4) or (ctr_mese = 12 and ctr_trimestre = 4) OR (ctr_mese = 0 and ctr_trimestre = 5) or (ctr_mese = 12 and ctr_trimestre = 5)").Length > 1 Then
					Return True
				End If
			End If

			' Also reached when no quarter flag is set.
			Return False
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function

	''' <summary>
	''' The check only warns: each finding raises an event and the loop carries on, so the result is
	''' True unless an exception occurs.
	''' </summary>
	Public Overridable Function ControllaCredPrec() As Boolean
		Try
			Dim drResult() As DataRow = Nothing
			' If any row is a quarterly row (month 0 with a quarter set), the month-to-month
			' comparison is skipped entirely.
			If dsShared.Tables("CTRIGHE").Select("ctr_mese = 0 and ctr_trimestre <> 0").Length > 0 Then
				Return True
			End If

			For i As Integer = 0 To dsShared.Tables("CTRIGHE").Rows.Count - 1
				With dsShared.Tables("CTRIGHE").Rows(i)
					' Controllo prima dei trimestri, poi solo delle annualità
					' Escludo i mesi di gennaio, aprile, luglio, ottobre posso
					' fare il controllo dal mese precedente
					If NTSCInt(.Item("ctr_mese")) = 1 Or NTSCInt(.Item("ctr_mese")) = 4 Or NTSCInt(.Item("ctr_mese")) = 7 Or NTSCInt(.Item("ctr_mese")) = 10 Then
						Continue For
					End If

					' The previous month is found by value, not by position. For example, a row
					' for month 5 with ctr_credprec 1000 is compared against the first row with
					' month 4. If that row has ctr_impcred 800, the warning is raised. Month 0
					' looks for month -1 and finds nothing.
					drResult = dsShared.Tables("CTRIGHE").Select("ctr_mese = " & NTSCInt(.Item("ctr_mese")) - 1)
					If drResult.Length > 0 Then
						If NTSCDec(.Item("ctr_credprec")) > NTSCDec(drResult(0).Item("ctr_impcred")) Then
							Dim oRemoteArgs As New NTSEventArgs("", oApp.Tr(Me, 131405210052042632, "Attenzione! Il 'Credito del periodo precedente' del mese |" & NTSCInt(.Item("ctr_mese")) & "| è superiore all'importo IVA a credito (VP14 colonna 2 del quadro VP) del mese |" & NTSCInt(drResult(0).Item("ctr_mese")) & "|."))
							ThrowRemoteEvent(oRemoteArgs)
						End If
					End If
				End With
			Next

			Return True
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function

	''' <summary>
	''' nRow indexes the result of Select(strFilter), not the table itself, so the filter must
	''' reproduce the row order the caller sees. An index out of range ends in GestErr and the
	''' default False.
	''' </summary>
	Public Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String, ByVal bRighe As Boolean) As Boolean
		Try
			If bRighe Then
				dsShared.Tables("CTRIGHE").Select(strFilter)(nRow).RejectChanges()
				' The section flag is cleared after rejecting this single row.
				bRigheHasChanges = False
			Else
				dsShared.Tables("CTTESTATE").Select(strFilter)(nRow).RejectChanges()
				bTestataHasChanges = False
			End If
			Return True
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function

	''' <summary>
	''' Exactly one of the two outputs ends up non-zero, or both are zero. For example, ctr_ivaesig
	''' 1000 with ctr_ivadetr 1300 gives Dif = -300, so ctr_ivadovuta = 0 and ctr_ivacred = 300.
	''' </summary>
	Public Overridable Sub CalcolaIvaDovutaCredito(ByVal dtrRighe As DataRow)
		Try
			Dim Dif As Decimal = 0

			Dif = NTSCDec(dtrRighe("ctr_ivaesig")) - NTSCDec(dtrRighe("ctr_ivadetr"))

			Select Case Dif
				Case Is > 0
					dtrRighe("ctr_ivadovuta") = Dif
					dtrRighe("ctr_ivacred") = 0
				Case Is < 0
					dtrRighe("ctr_ivadovuta") = 0
					dtrRighe("ctr_ivacred") = -Dif
				Case 0
					dtrRighe("ctr_ivadovuta") = 0
					dtrRighe("ctr_ivacred") = 0
			End Select
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Sub

	''' <summary>
	''' Reads ctr_ivadovuta and ctr_ivacred as written by CalcolaIvaDovutaCredito, so that method
	''' must run first on the same row.
	''' </summary>
	Public Overridable Sub CalcolaImportoVersareCredito(ByVal dtrRighe As DataRow)
		Try
			Dim Dif As Decimal = 0
			With dtrRighe
				' Due 500, previous debt 100 and interest 5, against a previous credit of 700 with
				' all other terms 0, gives Dif = -95. That sets ctr_impvers = 0 and ctr_impcred =
				' 95.
				Dif = (NTSCDec(.Item("ctr_ivadovuta")) - NTSCDec(.Item("ctr_ivacred"))) + _
				NTSCDec(.Item("ctr_debprec")) + NTSCDec(.Item("ctr_interdov")) - _
				NTSCDec(.Item("ctr_credimposta")) - NTSCDec(.Item("ctr_credprec")) - NTSCDec(.Item("ctr_credannoprec")) - _
				NTSCDec(.Item("ctr_versautoue")) - NTSCDec(.Item("ctr_accdov"))

				Select Case Dif
					Case Is > 0
						.Item("ctr_impvers") = Dif
						.Item("ctr_impcred") = 0
					Case Is < 0
						.Item("ctr_impvers") = 0
						.Item("ctr_impcred") = -Dif
					Case 0
						.Item("ctr_impvers") = 0
						.Item("ctr_impcred") = 0
				End Select
			End With
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Sub

    ''' <summary>
    ''' The data layer fills ds with a ZOOM table. That table is passed through
    ''' CLEGROUPBY.NTSGroupBy on the header fields and the periodicity, and the result replaces it.
    ''' </summary>
    Public Overridable Function ApriZoom(ByRef ds As DataSet) As Boolean
        ApriZoom = False
        Dim bret As Boolean = False
        Dim dt As New DataTable
        Dim oGroupBy As New CLEGROUPBY
        Try
            bret = oCldGest.ApriZoom(strDittaCorrente, ds)
            If bret = True Then
                oGroupBy.NTSGroupBy(ds.Tables("ZOOM"), dt, "ctt_progr, ctt_descr, ctt_annoimp, xx_periodicita", "", "ctt_progr, ctt_descr, ctt_annoimp")
                ' The old table must be removed before the new one is added, because table names
                ' must be unique within a DataSet; keeping the name lets callers go on reading
                ' ds.Tables("ZOOM").
                ds.Tables.Remove("ZOOM")
                dt.TableName = "ZOOM"
                ds.Tables.Add(dt)
            End If
            Return bret
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

	''' <summary>
	''' Sets bDittaIvaDiGruppo and bDittaCapogruppo from the year's ANAZIVA record. If no record is
	''' found, or ai_ivagrup is not "S", both end up False. If the lookup throws, both keep their
	''' previous values.
	''' </summary>
	Public Overridable Sub IvaDiGruppo(ByVal nAnno As Integer)
		Dim dt As New DataTable
		Try
			Try
				Call oCldGest.ValCodiceDb(NTSCStr(nAnno), strDittaCorrente, "ANAZIVA", "N", "", dt, "", "", "")
				If dt.Rows.Count > 0 Then
					If dt.Rows(0).Item("ai_ivagrup").ToString = "S" Then
						bDittaIvaDiGruppo = True
						'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
						'Se la ditta corrente è la capogruppo
						'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
						If dt.Rows(0).Item("ai_codditcg").ToString = strDittaCorrente Then
							bDittaCapogruppo = True
						Else
							bDittaCapogruppo = False
						End If
					Else
						bDittaIvaDiGruppo = False
						bDittaCapogruppo = False
					End If
				Else
					bDittaIvaDiGruppo = False
					bDittaCapogruppo = False
				End If
			Catch ex As Exception
				GestErr(ex, Me)
			End Try
		Finally
			' The temporary table is cleared and disposed even when the lookup fails.
			dt.Clear()
			dt.Dispose()
		End Try
	End Sub

	''' <summary>
	''' Module numbers across all CTRIGHE rows must form exactly 1..N with N equal to the row count.
	''' Rows 1,2,4 fail at nInd = 3 with the ordering message, and rows 1,1,2 fail at nInd = 1 with
	''' the duplicate message. An empty table passes.
	''' </summary>
	Public Overridable Function ControllaModuli() As Boolean
		Try
			' Zero is checked first so it gets its own message instead of surfacing later as a
			' gap.
			If dsShared.Tables("CTRIGHE").Select("ctr_modulo = 0").Length > 0 Then
				Dim oRemoteArgs As New NTSEventArgs("", oApp.Tr(Me, 131383620441586623, "Il modulo è obbligatorio."))
				ThrowRemoteEvent(oRemoteArgs)
				Return False
			End If

			For nInd As Integer = 1 To dsShared.Tables("CTRIGHE").Rows.Count
				If dsShared.Tables("CTRIGHE").Select("ctr_modulo = " & nInd).Length = 0 Then
					Dim oRemoteArgs As New NTSEventArgs("", oApp.Tr(Me, 131383620441586621, "I moduli devono essere indicati in modo ordinato, impossibile proseguire."))
					ThrowRemoteEvent(oRemoteArgs)
					Return False
				End If
				If dsShared.Tables("CTRIGHE").Select("ctr_modulo = " & nInd).Length > 1 Then
					Dim oRemoteArgs As New NTSEventArgs("", oApp.Tr(Me, 131383620441586622, "Impossibile indicare più volte lo stesso modulo."))
					ThrowRemoteEvent(oRemoteArgs)
					Return False
				End If
			Next

			Return True
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function

    ''' <summary>
    ''' Returns False and leaves nTrimestre untouched when the lookup fails or returns no rows.
    ''' Otherwise nTrimestre becomes 4 if any row has tb_regautotr = 'S', and 5 if none do.
    ''' </summary>
    Public Overridable Function ImpostaQuartoTrimestre(ByRef nTrimestre As Integer) As Boolean
        Dim dt As New DataTable
        Try
            If oCldGest.ImpostaQuartoTrim(strDittaCorrente, nAnno, dt) = False Then
                Return False
            End If

            If dt.Rows.Count = 0 Then
                Return False
            End If

            ' Se ci sono solo annualità in regime "M" vuol dire che è in regime speciale 
            ' autotrasportatore e il quadro VP va riempito con il totale di tutte le attività
            If dt.Select("tb_regautotr = 'S'").Length > 0 Then
                ' A mix of 'S' and 'N' still yields 4 but first raises an informational message.
                If dt.Select("tb_regautotr = 'N'").Length > 0 Then
                    Dim oRemoteArgs As NTSEventArgs = New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 131384651930884814, "Attenzione!" & vbCrLf & "Per l'anno elaborato, esistono più attività trimestrali, alcune con regime di autotrasportatore e altre no." & vbCrLf & "Nel trimestre verrà in ogni caso indicato 4, si consiglia quindi di controllare la correttezza dei dati."))
                    ThrowRemoteEvent(oRemoteArgs)
                    nTrimestre = 4
                Else
                    nTrimestre = 4
                End If
            Else
                nTrimestre = 5
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Reserved names receive a leading underscore before any stripping, so the check is made
    ''' against the raw input. Then \ / : ? " * &lt; &gt; | are dropped and all other characters are
    ''' kept in order. For example, "a/b:c" becomes "abc". On an exception the function returns its
    ''' default value.
    ''' </summary>
    Public Overridable Function ConvNomeCartella(ByVal strIn As String) As String

		Dim strOut As String = ""
		Try
			If strNomiRiservati.Contains(strIn) Then strIn = "_" & strIn

			For i As Integer = 1 To Len(strIn)
				Select Case Mid(strIn, i, 1)
					Case "\"
						strOut &= ""
					Case "/"
						strOut &= ""
					Case ":"
						strOut &= ""
					Case "?"
						strOut &= ""
					Case """"
						strOut &= ""
					Case "*"
						strOut &= ""
					Case "<"
						strOut &= ""
					Case ">"
						strOut &= ""
					Case "|"
						strOut &= ""
					Case Else
						strOut += Mid(strIn, i, 1)
				End Select
			Next
			Return strOut
		Catch ex As Exception
			GestErr(ex, Me)
        End Try
	End Function

	''' <summary>
	''' Stampa dei dati necessari a far eseguire il controllo matematico
	''' 'IVA esigibile + Altri crediti per maggior detrazione + accredito IVA
	''' su investimenti + debiti precedenti + interessi di dilazione' 
	''' = 'IVA detratta + IVA versata acquisizioni intracomunitarie + cessione beni ammortizzabili'.
	''' </summary>
	''' <param name="strPeriodicitaStampa">"T" per tutti, "M" per mensili e "T" per trimestrali.</param>
	''' <param name="bIncludiArt15"></param>
	''' <param name="ds">dei dati da stampare.</param>
	''' <returns>False se ci sono stati problemi di qualche natura, True altrimenti.</returns>
	''' <remarks></remarks>
    Public Overridable Function StampaControlloVp2Vp3(ByVal strPeriodicitaStampa As String, ByVal bIncludiArt15 As Boolean, ByRef ds As DataSet) As Boolean
        Dim dIvaEsig As Decimal = 0
        Dim dIvaDetr As Decimal = 0
        Dim dt As DataTable
        Try
            ' The data layer first fills ds with the print data; the settlement rows are then
            ' computed separately into dt.
            If oCldGest.StampaControlloVp2Vp3(strDittaCorrente, nAnno, strInizioPeriodo, strFinePeriodo, strPeriodicitaStampa, bIncludiArt15, bVp2DtComiva, bVp3DtComiva, ds) = False Then
                Return False
            End If

            dt = New DataTable
            ' Il campo tb_interessi si utilizza solo per il trimestrale.
            If oCldGest.Elabora(strDittaCorrente, nAnno, strPeriodicitaStampa, NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_liqgruppo")) = "S", b1Trimestre, b2Trimestre, b3Trimestre, b4Trimestre, dt) = False Then
                Return False
            End If

            dt.TableName = "TABLIPE"
            If ds.Tables.Contains("TABLIPE") Then
                ds.Tables.Remove("TABLIPE")
            End If
            ' A copy is added so that ds does not share dt, and any earlier TABLIPE is removed
            ' first. AcceptChanges then marks every row of every table in ds as unchanged.
            ds.Tables.Add(dt.Copy())
            ds.AcceptChanges()

            If ds.Tables("TABLIPE").Columns.Contains("xx_ivaesig") = False Then
                ds.Tables("TABLIPE").Columns.Add("xx_ivaesig", GetType(Decimal))
            End If

            If ds.Tables("TABLIPE").Columns.Contains("xx_ivadetr") = False Then
                ds.Tables("TABLIPE").Columns.Add("xx_ivadetr", GetType(Decimal))
            End If
            ' The grid's quarter column, shown for the quarterly print (tb_lipemese is the quarter's last month).
            ds.Tables("TABLIPE").Columns.Add("xx_trimestre", GetType(Integer))

            For Each oRow As DataRow In ds.Tables("TABLIPE").Rows
                dIvaEsig = 0
                dIvaDetr = 0
                ' For example, tb_totivadov 5000, tb_ivaautoue 200 and tb_totivsosp 300 give 4500
                ' before any split-payment or interest additions.
                dIvaEsig = NTSCDec(oRow.Item("tb_totivadov")) - NTSCDec(oRow.Item("tb_ivaautoue")) - NTSCDec(oRow.Item("tb_totivsosp"))

                ' Ditta con GC con attività mensili e trimestrali
                If oRow.Table.Columns.Contains("tb_ivasplitacq") Then
                    dIvaEsig = dIvaEsig + NTSCDec(oRow.Item("tb_ivasplitacq"))
                End If

                If NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_liqgruppo")) = "S" AndAlso strPeriodicitaStampa = "T" Then
                    ' Interest is added to the payable VAT only for a group settlement printed
                    ' with periodicity "T".
                    dIvaEsig = dIvaEsig + NTSCDec(oRow.Item("tb_interessi"))
                End If

                dIvaDetr = NTSCDec(oRow.Item("tb_totivaded")) - NTSCDec(oRow.Item("tb_totivaindes")) - NTSCDec(oRow.Item("tb_totivsospacq"))

                ' Serve per ordinare le colonne
                oRow.Item("xx_ivaesig") = dIvaEsig
                oRow.Item("xx_ivadetr") = dIvaDetr
                ' Integer division maps months to quarters: month 3 gives (3+2)\3 = 1, month 6
                ' gives 2, and month 12 gives 4.
                oRow.Item("xx_trimestre") = (NTSCInt(oRow.Item("tb_lipemese")) + 2) \ 3
            Next

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

End Class
