' Reacts to edits in a header row and in a rows table, and passes a few lookups and checks on to
' the data layer in oCldGest. For a rows column, BeforeColUpdate_RIGHE runs first. It either
' records a no-op edit in strPrevCelValue or validates the cell and calls a public per-column
' handler found by name through reflection. AfterColUpdate_RIGHE then uses that record to skip
' no-op edits, and otherwise sets bRigheHasChanges, raises GRIAGG and calls the matching
' per-column After handler. The Before handlers reset values that conflict with the header's
' ctt_liqgruppo = "S", and the After handlers recompute derived amounts. TestPreSalva reads the
' two change flags to choose which pre-save checks to run.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient


Partial Public Class CLECTGEST
	Inherits CLE__BASE
	'=========================================================================================

	'=========================================================================================
	Public Overridable Sub AfterColUpdate_TESTATA_ctt_codfisinter(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		' NTSCStr turns the current value into a string first, and the upper-cased result is
		' written back into the same column.
		Try
			e.Row("ctt_codfisinter") = CLN__STD.NTSCStr(e.Row("ctt_codfisinter")).ToUpper
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_TESTATA_ctt_nomefile(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			' The column value is left alone here; the only effect is a "NomeFile" notification
			' with an empty message to whoever listens for remote events.
			ThrowRemoteEvent(New NTSEventArgs("NomeFile", ""))
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub BeforeColUpdate_RIGHE(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Dim strErrore As String = ""
		Dim strMethodName As String
		Dim oMetodo As System.Reflection.MethodInfo
		Try
			' Values are compared as strings. When the proposed value equals the current one, the
			' upper-case column name plus ";" is appended as a marker for AfterColUpdate_RIGHE,
			' which then ignores this edit. For example, re-entering 10 over 10 in ctr_ivadov
			' appends "CTR_IVADOV;". No validation or per-column handler runs in this case.
			If CLN__STD.ValoriUguali(e.ProposedValue.ToString(), e.Row.Item(e.Column.ColumnName).ToString) Then
				strPrevCelValue &= e.Column.ColumnName.ToUpper() & ";"
				Exit Sub
			End If
			' When CheckCellaShort fails, its message is thrown as an NTSException. The exception
			' is caught below and handed to GestErr, so the per-column handler is not reached.
			If Not CLN__STD.CheckCellaShort(e, strErrore) Then
				Throw New NTSException(strErrore)
			End If
			' The handler name is built from the lower-cased column name, so ctr_subforn maps to
			' BeforeColUpdate_RIGHE_ctr_subforn. GetMethod with only a name finds public members
			' by exact case, including overrides in a derived class. Columns without a matching
			' method just pass through. If a same-named overload existed, GetMethod would throw
			' AmbiguousMatchException, which would end up in GestErr.
			strMethodName = "BeforeColUpdate_RIGHE_" & e.Column.ColumnName.ToLower
			oMetodo = Me.GetType.GetMethod(strMethodName)
			If Not oMetodo Is Nothing Then
				oMetodo.Invoke(Me, New Object() {sender, e})
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub BeforeColUpdate_RIGHE_ctr_subforn(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			' The group setting is read from row 0 of CTTESTATE in dsShared, so that table must
			' already hold its header row. With ctt_liqgruppo = "S" and a proposed "S", the user
			' gets the message and the stored value becomes "N". Writing to ProposedValue before
			' the change is applied replaces the value the user typed.
			If ((CLN__STD.NTSCStr(e.ProposedValue) <> "N") _
				AndAlso (CLN__STD.NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_liqgruppo")) = "S")) Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131360305901192106, "Per le liquidazioni di gruppo, non è possibile indicare le subforniture.")))
				e.ProposedValue = "N"
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub BeforeColUpdate_RIGHE_ctr_eventiecc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			' Same group rule for a numeric column. NTSCInt converts the proposed value, and any
			' nonzero result is replaced by 0 after the message.
			If ((CLN__STD.NTSCInt(e.ProposedValue) <> 0) _
				AndAlso (CLN__STD.NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_liqgruppo")) = "S")) Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366490990215504, "Per le liquidazioni di gruppo, non è possibile indicare gli eventi eccezionali.")))
				e.ProposedValue = 0
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub BeforeColUpdate_RIGHE_ctr_totoperatt(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			' Compared as a decimal, so an amount such as 0.01 is also rejected and zeroed when
			' the header is a group liquidation.
			If ((CLN__STD.NTSCDec(e.ProposedValue) <> 0) _
				AndAlso (CLN__STD.NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_liqgruppo")) = "S")) Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366491009015504, "Per le liquidazioni di gruppo, non è possibile indicare il totale delle operazioni attive.")))
				e.ProposedValue = 0
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub BeforeColUpdate_RIGHE_ctr_totoperpass(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			If ((CLN__STD.NTSCDec(e.ProposedValue) <> 0) _
				AndAlso (CLN__STD.NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_liqgruppo")) = "S")) Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366491065245504, "Per le liquidazioni di gruppo, non è possibile indicare il totale delle operazioni passive.")))
				e.ProposedValue = 0
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub BeforeColUpdate_RIGHE_ctr_versautoue(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			If ((CLN__STD.NTSCDec(e.ProposedValue) <> 0) _
				AndAlso (CLN__STD.NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_liqgruppo")) = "S")) Then
				' The message text is built with String.Format, inserting strDescrVP10 before the
				' text goes to oApp.Tr.
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131360305901192105, String.Format("Per le liquidazioni di gruppo, non è possibile indicare i {0}.", strDescrVP10))))
				e.ProposedValue = 0
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub BeforeColUpdate_RIGHE_ctr_credimposta(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			If ((CLN__STD.NTSCDec(e.ProposedValue) <> 0) _
				AndAlso (CLN__STD.NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_liqgruppo")) = "S")) Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366491099645504, "Per le liquidazioni di gruppo, non è possibile indicare i crediti d'imposta.")))
				e.ProposedValue = 0
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub BeforeColUpdate_RIGHE_ctr_interdov(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			If ((CLN__STD.NTSCDec(e.ProposedValue) <> 0) _
				AndAlso (CLN__STD.NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_liqgruppo")) = "S")) Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366491114925504, "Per le liquidazioni di gruppo, non è possibile indicare gli interessi dovuti.")))
				e.ProposedValue = 0
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Dim strMethodName As String
		Dim oMetodo As System.Reflection.MethodInfo
		Try
			' The marker left by BeforeColUpdate_RIGHE is consumed here, and only its first
			' occurrence is removed. With "CTR_IVADOV;CTR_DEBPREC;" and an edit to ctr_debprec,
			' the index is 11 and 11 + 1 = 12 characters are removed, leaving "CTR_IVADOV;". The
			' early exit keeps a no-op edit from flagging changes or starting recalculation.
			If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";") > -1 Then
				strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";"), e.Column.ColumnName.ToUpper.Length + 1)
				Exit Sub
			End If
			' TestPreSalva reads this flag to decide whether TestPreSalvaRighe must run before
			' saving.
			bRigheHasChanges = True
			' The GRIAGG notification carries the table name and column name joined by "§", for
			' example "RIGHE§ctr_ivaesig" when the table is named RIGHE.
			ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
			' Ends any pending edit on the row before the per-column handler reads or writes it.
			e.Row.EndEdit()
			e.Row.EndEdit()
			' The same name-based dispatch as the Before side, for example ctr_ivaesig maps to
			' AfterColUpdate_RIGHE_ctr_ivaesig. Any exception thrown inside the invoked handler
			' comes back wrapped by Invoke and is handled by GestErr below.
			strMethodName = "AfterColUpdate_RIGHE_" & e.Column.ColumnName.ToLower
			oMetodo = Me.GetType.GetMethod(strMethodName)
			If Not oMetodo Is Nothing Then
				oMetodo.Invoke(Me, New Object() {sender, e})
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_ivaesig(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			' Editing ctr_ivaesig or ctr_ivadetr leads to CalcolaIvaDovutaCredito on the edited
			' row.
			CalcolaIvaDovutaCredito(e.Row)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_ivadetr(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			CalcolaIvaDovutaCredito(e.Row)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_ivadov(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_ivadovuta(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			' This column, and ctr_ivacred, ctr_debprec, ctr_interdov, ctr_credimposta,
			' ctr_credprec, ctr_credannoprec, ctr_versautoue and ctr_accdov, all lead to
			' CalcolaImportoVersareCredito on the edited row.
			CalcolaImportoVersareCredito(e.Row)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_ivacred(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			CalcolaImportoVersareCredito(e.Row)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_debprec(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			CalcolaImportoVersareCredito(e.Row)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_interdov(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			CalcolaImportoVersareCredito(e.Row)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_credimposta(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			CalcolaImportoVersareCredito(e.Row)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_creprec(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_credprec(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			CalcolaImportoVersareCredito(e.Row)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_credannoprec(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			CalcolaImportoVersareCredito(e.Row)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_versautoue(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			CalcolaImportoVersareCredito(e.Row)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_accdov(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			CalcolaImportoVersareCredito(e.Row)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_impvers(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			' All four conditions must hold; And evaluates every one of them. For example,
			' ctr_impvers = 150 with ctr_trimestre = 5 and ctr_subforn = "N", outside data
			' extraction, shows the info message and the amount is set back to 0. While
			' bInEstrazioneDati is set, the value is kept. If the reset to 0 raises this handler
			' again, the first test fails and nothing more happens.
			If ((CLN__STD.NTSCDec(e.Row("ctr_impvers")) <> 0) _
				And (CLN__STD.NTSCInt(e.Row("ctr_trimestre")) = 5) _
				And (CLN__STD.NTSCStr(e.Row("ctr_subforn")) = "N") _
				And (Not bInEstrazioneDati)) Then
				ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 131629946447808103, "Attenzione! In presenza di attività trimestrale per opzione" & vbCrLf & "non subfornitura il valori dei campi 'Importo da versare' e " & vbCrLf & "'Importo a credito' non devono essere valorizzati.")))
				e.Row("ctr_impvers") = 0
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Sub AfterColUpdate_RIGHE_ctr_impcred(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			' Same rule as for ctr_impvers, applied to ctr_impcred, with its own message.
			If ((CLN__STD.NTSCDec(e.Row("ctr_impcred")) <> 0) _
				And (CLN__STD.NTSCInt(e.Row("ctr_trimestre")) = 5) _
				And (CLN__STD.NTSCStr(e.Row("ctr_subforn")) = "N") _
				And (Not bInEstrazioneDati)) Then
				ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 131629946447808104, "Attenzione! In presenza di attività trimestrale per opzione" & vbCrLf & "non subfornitura i valori dei campi 'Importo da versare' e " & vbCrLf & "'Importo a credito' non devono essere valorizzati.")))
				e.Row("ctr_impcred") = 0
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Function ControllaEsistenzaVoceMenu(ByRef strError As String) As Boolean
		Try
			' Passes straight through to the data layer, which fills strError. If an exception is
			' caught, the function returns its default value False.
			ControllaEsistenzaVoceMenu = oCldGest.ControllaEsistenzaVoceMenu(strError)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Function
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Function EsistonoTabelle(ByRef strError As String) As Boolean
		Try
			'verifica se la dalconf della tabella che mi serve è presente. altrimenti la inserisco "al volo"
			If oApp.DbAp.dttDalconf.Select("dl_nome = 'CTTESTATE'").Length = 0 Then
				' Registers CTTESTATE with its fields in the in-memory configuration table. This
				' happens only when the Select finds no row, so repeated calls don't add
				' duplicates. The key field list is "ctt_progr;ctt_annoimp".
				oApp.DbAp.dttDalconf.Rows.Add(New Object() {"CTTESTATE", "cttestate", "S", "ctt_", "ctt_progr;ctt_annoimp", "N;N", "ctt_descr", "D"})
				' AcceptChanges marks the added row as unchanged, so it does not stay pending as
				' an insertion in dttDalconf.
				oApp.DbAp.dttDalconf.AcceptChanges()
			End If

			' Runs only after the configuration row is in place. The data layer decides the result
			' and fills strError.
			EsistonoTabelle = oCldGest.EsistonoTabelle(strError)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Function
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Function GetProgressivo(ByVal nAnno As Integer, ByRef nProgressivo As Integer) As Boolean
		Try
			' The current company from strDittaCorrente is added to the call. nProgressivo is
			' filled by the data layer through ByRef. On an exception the function returns False.
			GetProgressivo = oCldGest.GetProgressivo(strDittaCorrente, nAnno, nProgressivo)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Function
	'------------------------------------------------------------------------------------------------------------------------
	Public Overridable Function GetElaborazione(ByVal nProgr As Integer, ByVal nAnno As Integer, ByRef dttOut As DataTable) As Boolean
		Try
			' The company, progressive number and year identify the record. dttOut is filled by
			' the data layer, and the function returns False if an exception is caught.
			GetElaborazione = oCldGest.GetElaborazione(strDittaCorrente, nProgr, nAnno, dttOut)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Function
	'------------------------------------------------------------------------------------------------------------------------
	Public Overrides Function TestPreSalva() As Boolean
		Try
			' The header check runs first, and a failure there returns False without checking the
			' rows. When neither flag is set, both checks are skipped and saving may proceed. Any
			' exception also yields False, so a save is never allowed after an error here.
			If bTestataHasChanges Then
				If Not TestPreSalvaTestata() Then
					Return False
				End If
			End If
			If bRigheHasChanges Then
				If Not TestPreSalvaRighe() Then
					Return False
				End If
			End If
			Return True
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
			Return False
		End Try
	End Function
	'------------------------------------------------------------------------------------------------------------------------
End Class
