' Loads the dataset for one company, year and progressive number, and runs the column-change
' handlers for the CTTESTATE header table. It also builds CTRIGHE from a source table of period
' rows, where each row of type "T" is merged into the row already tagged for the chosen quarter.
' Apri must run first: it stores the dataset in dsShared and attaches the before/after handlers on
' both tables. BeforeColUpdate_TESTATA and AfterColUpdate_TESTATA share strPrevCelValue, so that
' an edit that does not change the value is skipped on both sides. The quarter flags b1Trimestre
' to b4Trimestre pick the closing month used in merging and the values allowed for ctt_ultmese.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class CLECTGEST
    Inherits CLE__BASE

    ''' <summary>
    ''' Walks dttTablipe in row order. Each row whose tb_lpmentri is not "T" is appended to CTRIGHE
    ''' through InserisciRiga, and the appended row for the quarter's closing month gets its
    ''' ctr_trimestre set. Each "T" row is added column by column into the first CTRIGHE row
    ''' matching that month and quarter, or appended as a new row if no match exists. Order matters:
    ''' a "T" row that comes before its closing-month row finds nothing to merge into. Exceptions go
    ''' to GestErr, so rows already processed stay in ds.
    ''' </summary>
    Public Overridable Sub InserisciRigheAccorpa(ByVal dttTablipe As DataTable, ByRef ds As DataSet)
        ' strMese and strTrimestre stay empty when no quarter flag is set; both are later compared
        ' with source values and concatenated into a Select filter.
        Dim strMese As String = ""
        Dim strTrimestre As String = ""
        Dim nQuarto As Integer = 0
        Dim decImportoEstrom As Decimal = 0
        Dim decImportoFinMens As Decimal = 0
        Dim dttAnazIva As New DataTable

        Try

            ' Flags are tested in order and the first true one wins; the month is always the
            ' quarter's last month (3, 6, 9 or 12).
            If b1Trimestre Then
                strMese = "3"
                strTrimestre = "1"
            ElseIf b2Trimestre Then
                strMese = "6"
                strTrimestre = "2"
            ElseIf b3Trimestre Then
                strMese = "9"
                strTrimestre = "3"
            ElseIf b4Trimestre Then
                strMese = "12"
                ' For the fourth quarter the quarter number comes from ImpostaQuartoTrimestre
                ' through the ByRef nQuarto; a False result leaves the method before ds is
                ' touched.
                If ImpostaQuartoTrimestre(nQuarto) = False Then
                    Exit Sub
                End If
                strTrimestre = NTSCStr(nQuarto)
            End If

            'Qui invece fa gira-coglioni su ogni riga che non è di tipo T (mese di 12 che va aggiunto
            'a gennaio del 12+1)
            For i As Integer = 0 To dttTablipe.Rows.Count - 1
                ' Comparison is on the string form, so any type value other than exactly "T" takes
                ' the append path.
                If NTSCStr(dttTablipe.Rows(i)("tb_lpmentri")) <> "T" Then
                    'L'unica differenza rispetto all'implementazione originale è che per tutte le righe
                    'diverse da T prima faceva la AddNewRow... Ora invece solo mensili.
                    InserisciRiga(dttTablipe.Rows(i), i, ds)
                    ' Assumes InserisciRiga appended its row at the end of CTRIGHE, so the last
                    ' row is the one just inserted. Example: with b2Trimestre a row with
                    ' tb_lipemese "6" gets ctr_trimestre = 2.
                    If NTSCStr(dttTablipe.Rows(i)("tb_lipemese")) = strMese Then
                        ds.Tables("CTRIGHE").Rows(ds.Tables("CTRIGHE").Rows.Count - 1)("ctr_trimestre") = NTSCInt(strTrimestre)
                    End If
                Else
                    Dim drTrovate() As DataRow
                    ' The filter is built by concatenation, e.g. third quarter gives "ctr_mese = 9
                    ' and ctr_trimestre = 3"; only drTrovate(0) is updated even if several rows
                    ' match.
                    drTrovate = ds.Tables("CTRIGHE").Select("ctr_mese = " & strMese & " and ctr_trimestre = " & strTrimestre)
                    'La tabella CTRIGHE è vuota e non ho riga da sommare. Imposto
                    'come riga corrente X aggiornamento campi
                    If drTrovate.Length > 0 Then
                        Dim drRiga As DataRow
                        drRiga = drTrovate(0)
                        ' Each target column is accumulated, not overwritten, so several "T" rows
                        ' for the same quarter add up in one CTRIGHE row.
                        drRiga("ctr_totoperatt") = NTSCDec(drRiga("ctr_totoperatt")) + NTSCDec(dttTablipe.Rows(i)("xx_vp2"))
                        drRiga("ctr_totoperpass") = NTSCDec(drRiga("ctr_totoperpass")) + NTSCDec(dttTablipe.Rows(i)("xx_vp3"))
                        ' Adds tb_totivadov minus tb_ivaautoue minus tb_totivsosp; e.g. 1000 - 100
                        ' - 50 adds 850 to ctr_ivaesig.
                        drRiga("ctr_ivaesig") = NTSCDec(drRiga("ctr_ivaesig")) + (NTSCDec(dttTablipe.Rows(i)("tb_totivadov")) - NTSCDec(dttTablipe.Rows(i)("tb_ivaautoue")) - NTSCDec(dttTablipe.Rows(i)("tb_totivsosp")))
                        'Gestione scissione pagamenti
                        If dttTablipe.Columns.Contains("tb_ivasplitacq") Then
                            drRiga("ctr_ivaesig") = NTSCDec(drRiga("ctr_ivaesig")) + NTSCDec(dttTablipe.Rows(i)("tb_ivasplitacq"))
                        End If
                        ' Adds tb_totivaded minus tb_totivaindes minus tb_totivsospacq; e.g. 600 -
                        ' 40 - 10 adds 550.
                        drRiga("ctr_ivadetr") = NTSCDec(drRiga("ctr_ivadetr")) + (NTSCDec(dttTablipe.Rows(i)("tb_totivaded")) - NTSCDec(dttTablipe.Rows(i)("tb_totivaindes")) - NTSCDec(dttTablipe.Rows(i)("tb_totivsospacq")))
                        ' Amount for the source row's own year (tb_lipeanno) and month, added to
                        ' ctr_credprec.
                        decImportoFinMens = oCldGest.EstromisDaMensATrim(strDittaCorrente, NTSCInt(dttTablipe.Rows(i)("tb_lipeanno")), NTSCInt(dttTablipe.Rows(i)("tb_lipemese")))
                        drRiga("ctr_credprec") = NTSCDec(drRiga("ctr_credprec")) + decImportoFinMens
                        drRiga("ctr_credannoprec") = NTSCDec(drRiga("ctr_credannoprec")) + NTSCDec(dttTablipe.Rows(i)("tb_crepreccomp"))
                        ' Unlike the call above, this lookup uses nAnno instead of the row's
                        ' tb_lipeanno.
                        decImportoEstrom = oCldGest.GetEstromiss(strDittaCorrente, nAnno, NTSCInt(dttTablipe.Rows(i)("tb_lipemese")), NTSCStr(dttTablipe.Rows(i)("tb_lpmentri")))
                        ' With bEstromisIvaF24 the amount is moved between two columns: e.g. 200
                        ' lowers ctr_credannoprec by 200 and raises ctr_credprec by 200. The
                        ' non-zero test only skips an addition of 0.
                        If bEstromisIvaF24 Then
                            drRiga("ctr_credannoprec") = NTSCDec(drRiga("ctr_credannoprec")) + (decImportoEstrom * -1)

                            If decImportoEstrom <> 0 Then
                                drRiga("ctr_credprec") = NTSCDec(drRiga("ctr_credprec")) + decImportoEstrom
                            End If
                        End If
                        drRiga("ctr_credimposta") = NTSCDec(drRiga("ctr_credimposta")) + NTSCDec(dttTablipe.Rows(i)("tb_creimpsp"))
                        If dttTablipe.Columns.Contains("tb_credautoue") Then
                            drRiga("ctr_versautoue") = NTSCDec(drRiga("ctr_versautoue")) + NTSCDec(dttTablipe.Rows(i)("tb_credautoue"))
                        End If
                        ' Interest is merged only outside the fourth quarter; with b4Trimestre the
                        ' row adds 0.
                        drRiga("ctr_interdov") = NTSCDec(drRiga("ctr_interdov")) + NTSCDec(IIf(b4Trimestre = False, dttTablipe.Rows(i)("tb_interessi"), 0))
                        ' tb_acdicembre counts only when strictly above 103.29: 103.29 adds 0, 150
                        ' adds 150.
                        drRiga("ctr_accdov") = NTSCDec(drRiga("ctr_accdov")) + NTSCDec(IIf((Convert.ToDouble(NTSCDec(dttTablipe.Rows(i)("tb_acdicembre"))) > 103.29), dttTablipe.Rows(i)("tb_acdicembre"), 0))
                        ' Tests the running ctr_accdov total, so a row adding 0 can still set
                        ' ctr_metodo if earlier rows made it non-zero. ai_calcacc12 "M" gives
                        ' method 3 and "D" gives 1; any other value or no ANAZIVA row leaves
                        ' ctr_metodo as it was. dttAnazIva is reused on every qualifying row.
                        If (nAnno >= 2018 And NTSCDec(drRiga("ctr_accdov")) <> 0) Then
                            oCldGest.ValCodiceDb(NTSCStr(nAnno), strDittaCorrente, "ANAZIVA", "N", "", dttAnazIva, "", "", "")
                            If dttAnazIva.Rows.Count > 0 Then
                                If NTSCStr(dttAnazIva.Rows(0).Item("ai_calcacc12")) = "M" Then
                                    drRiga("ctr_metodo") = 3
                                ElseIf NTSCStr(dttAnazIva.Rows(0).Item("ai_calcacc12")) = "D" Then
                                    drRiga("ctr_metodo") = 1
                                End If
                            End If
                        End If
                    Else
                        ' An unmatched "T" row is appended as is and does not get a ctr_trimestre
                        ' tag.
                        InserisciRiga(dttTablipe.Rows(i), i, ds)
                    End If
                End If
            Next
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' Runs on the early Exit Sub and on errors as well.
            dttAnazIva.Clear()
            dttAnazIva.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the data through oCldGest.Apri and returns False before any default or handler is set
    ''' if that fails. The three CTRIGHE defaults make every newly added row, including those from
    ''' InserisciRiga, carry the current year, progressive number and company. Each call attaches
    ''' one more set of the four handlers to the dataset it gets. If an exception reaches GestErr,
    ''' the function returns its default False.
    ''' </summary>
    Public Overridable Function Apri(ByRef ds As DataSet) As Boolean
        Dim bRes As Boolean = False

        Try
            bRes = oCldGest.Apri(strDittaCorrente, nProgr, nAnno, ds)
            If Not bRes Then Return False
            oCldGest.SetTableDefaultValueFromDB("CTTESTATE", ds)
            oCldGest.SetTableDefaultValueFromDB("CTRIGHE", ds)
            ds.Tables("CTRIGHE").Columns("ctr_annoimp").DefaultValue = nAnno
            ds.Tables("CTRIGHE").Columns("ctr_progr").DefaultValue = nProgr
            ds.Tables("CTRIGHE").Columns("codditt").DefaultValue = strDittaCorrente
            ' dsShared keeps the dataset whose events reach the handlers below.
            dsShared = ds
            AddHandler dsShared.Tables("CTTESTATE").ColumnChanging, New DataColumnChangeEventHandler(AddressOf Me.BeforeColUpdate_TESTATA)
            AddHandler dsShared.Tables("CTTESTATE").ColumnChanged, New DataColumnChangeEventHandler(AddressOf Me.AfterColUpdate_TESTATA)
            AddHandler dsShared.Tables("CTRIGHE").ColumnChanging, New DataColumnChangeEventHandler(AddressOf Me.BeforeColUpdate_RIGHE)
            AddHandler dsShared.Tables("CTRIGHE").ColumnChanged, New DataColumnChangeEventHandler(AddressOf Me.AfterColUpdate_RIGHE)
            ' Flags are cleared after loading so that the data just read counts as unchanged.
            bTestataHasChanges = False
            bRigheHasChanges = False
            Return bRes
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Runs before a CTTESTATE cell changes. If the proposed and current values match as strings,
    ''' the uppercased column name plus ";" is appended to strPrevCelValue and nothing else runs;
    ''' AfterColUpdate_TESTATA then sees that marker and skips. Otherwise CheckCellaShort runs, and
    ''' on failure the thrown NTSException is passed to GestErr, so the column-specific handler is
    ''' not reached.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_TESTATA(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Dim sMsg As String = ""

        Try

            ' Se il codice è uguale a quello precedente non fare nessun controllo
            If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue += e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            'Controlli standard
            If CheckCellaShort(e, sMsg) = False Then Throw New NTSException(sMsg)
            'Uhè eventuale before change specifico
            Dim strMethodName As String = "BeforeColUpdate_TESTATA_" & e.Column.ColumnName.ToLower
            ' The name "BeforeColUpdate_TESTATA_" + lowercase column is looked up on the runtime
            ' type, so public methods with that exact name in derived classes are found too.
            Dim oMetodo As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMethodName)
            If oMetodo IsNot Nothing Then oMetodo.Invoke(Me, New Object() {sender, e})
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Rejects an empty description. It sends the message as a remote event and puts the row's
    ''' current value back into ProposedValue, so the change writes the old value.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_TESTATA_ctt_descr(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try

            If NTSCStr(e.ProposedValue) = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131360266642704043, "La descrizione è obbligatoria.")))
                e.ProposedValue = e.Row.Item("ctt_descr")
                Exit Sub
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' An empty value is stored as a single space instead; ctt_codfissoc and ctt_codfisinter follow
    ''' the same rule.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_TESTATA_ctt_parivacontroll(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue) = "" Then e.ProposedValue = " "
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub BeforeColUpdate_TESTATA_ctt_codfissoc(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue) = "" Then e.ProposedValue = " "
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub BeforeColUpdate_TESTATA_ctt_codfisinter(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue) = "" Then e.ProposedValue = " "

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Allowed ctt_ultmese values per quarter: first 0, 1, 2, 12, 13; second 0, 3, 4, 5, 13; third
    ''' 0, 6, 7, 8, 13; fourth 0, 9, 10, 11, 13, 99. Example: in the second quarter 6 is rejected
    ''' and the old value is restored. With no quarter flag set, any value passes.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_TESTATA_ctt_ultmese(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If b1Trimestre Then
                If NTSCInt(e.ProposedValue) <> 0 And NTSCInt(e.ProposedValue) <> 1 And NTSCInt(e.ProposedValue) <> 2 _
                    And NTSCInt(e.ProposedValue) <> 12 And NTSCInt(e.ProposedValue) <> 13 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131353416380529126, "Se la comunicazione si riferisce al primo trimestre, 'Ultimo mese' può assumere solo i valori 1, 2, 12 o 13." & vbCrLf & "Lasciare 0 per non specificarlo.")))
                    e.ProposedValue = e.Row("ctt_ultmese")
                    Exit Sub
                End If
            ElseIf b2Trimestre Then
                If NTSCInt(e.ProposedValue) <> 0 And NTSCInt(e.ProposedValue) <> 3 And NTSCInt(e.ProposedValue) <> 4 And _
                                    NTSCInt(e.ProposedValue) <> 5 And NTSCInt(e.ProposedValue) <> 13 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366490287735504, "Se la comunicazione si riferisce al secondo trimestre, 'Ultimo mese' può assumere solo i valori 3, 4, 5 o 13." & vbCrLf & "Lasciare 0 per non specificarlo.")))
                    e.ProposedValue = e.Row("ctt_ultmese")
                    Exit Sub
                End If
            ElseIf b3Trimestre Then
                If NTSCInt(e.ProposedValue) <> 0 And NTSCInt(e.ProposedValue) <> 6 And NTSCInt(e.ProposedValue) <> 7 And _
                NTSCInt(e.ProposedValue) <> 8 And NTSCInt(e.ProposedValue) <> 13 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366490333405504, "Se la comunicazione si riferisce al primo trimestre, 'Ultimo mese' può assumere solo i valori 6, 7, 8 o 13." & vbCrLf & "Lasciare 0 per non specificarlo.")))
                    e.ProposedValue = e.Row("ctt_ultmese")
                    Exit Sub
                End If
            ElseIf b4Trimestre Then
                If NTSCInt(e.ProposedValue) <> 0 And NTSCInt(e.ProposedValue) <> 9 And NTSCInt(e.ProposedValue) <> 10 And _
                NTSCInt(e.ProposedValue) <> 11 And NTSCInt(e.ProposedValue) <> 13 And NTSCInt(e.ProposedValue) <> 99 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366490348845504, "Se la comunicazione si riferisce al primo trimestre, 'Ultimo mese' può assumere solo i valori 9, 10, 11, 13 o 99." & vbCrLf & "Lasciare 0 per non specificarlo.")))
                    e.ProposedValue = e.Row("ctt_ultmese")
                    Exit Sub
                ElseIf NTSCInt(e.ProposedValue) = 99 And b4Trimestre = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366490763905504, "E' possibile indicare il valore 99 in 'Ultimo mese' solo se la comunicazione si riferisce al 4° trimestre.")))
                    e.ProposedValue = e.Row("ctt_ultmese")
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub BeforeColUpdate_TESTATA_ctt_codcarica(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' Accepts 0 to 9 and 11 to 15; e.g. 10, 16 and -1 are rejected and reverted.
            If NTSCInt(e.ProposedValue) < 0 Or NTSCInt(e.ProposedValue) = 10 Or NTSCInt(e.ProposedValue) > 15 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366490781585504, "Il campo 'Codice carica' può assumere solo i valori da 1 a 9 o da 11 a 15." & vbCrLf & "Lasciare 0 per non specificarlo.")))
                e.ProposedValue = e.Row("ctt_codcarica")
                Exit Sub
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub BeforeColUpdate_TESTATA_ctt_imppres(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' Only 0, 1 or 2 pass after NTSCInt conversion.
            If NTSCInt(e.ProposedValue) < 0 Or NTSCInt(e.ProposedValue) > 2 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366490797665504, "Il campo 'Impegno alla presentazione' può assumere solo i valori 1 o 2." & vbCrLf & "Lasciare 0 per non specificarlo.")))
                e.ProposedValue = e.Row("ctt_imppres")
                Exit Sub
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub BeforeColUpdate_TESTATA_ctt_dataimp(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try

            ' A DBNull value passes, so the date can be cleared; a non-null date earlier than the
            ' cutoff in the check is reverted.
            If e.ProposedValue IsNot System.DBNull.Value Then
                If NTSCDate(e.ProposedValue) < NTSCDate("01/01/2017") Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366490495475504, "La 'Data dell'impegno' non può essere precedente a 01/01/2017.")))
                    e.ProposedValue = e.Row("ctt_dataimp")
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Runs after a CTTESTATE cell changes. A marker left by BeforeColUpdate_TESTATA means the
    ''' value did not change: the marker is removed and nothing else happens, so bTestataHasChanges
    ''' is not set and no grid event is raised. Otherwise the row is flagged changed, the grid is
    ''' notified, the edit is ended, and any public AfterColUpdate_TESTATA_&lt;column&gt; method is
    ''' called by reflection.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_TESTATA(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' L'uso della variabile strPrevCelValue è un trucco... Questo campo è usato letteralmente per 
            ' "tenersi in mano" il valore precedente delle colonne in fase di before change e quindi poi in fase
            ' di effettivo aggiornamento se al rilascio del focus la cella è la stessa (unico caso in cui si può avere questa cosa 
            ' altrimenti lo imposta fin da subito nell'ColEnter) allora non esegue lo script
            ' Se interviene uno script che modifica questa strprevcelvalue sotto il naso prima dell'before update ottengo casini
            ' stranissimi... praticamente lo script in before updated previene la modifica e poi l'ho after update scatena una before update
            ' e quindi poi ottengo esecuzioni multiple.
            ' Ho implementato una stuttura stringone dove via via concateno il nome della colonna appena variata +";" così
            ' il prima di effettuare il before update controlla se il valore sta già nella stringa, se c'è vuol dire che
            ' ha già fatto il before update e quindi esce, infine qui dopo aver fatto l'update mi devo ricordare di rimuoverlo
            ' altrimenti sulla variazione successiva della stessa colonna non farebbe piu il before update...
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Removes only the first occurrence, with length name + 1 to include the ";".
                ' Example: "CTT_DESCR;CTT_ULTMESE;" after a CTT_DESCR change becomes
                ' "CTT_ULTMESE;", so the next CTT_DESCR edit is checked again.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If
            bTestataHasChanges = True

            'Gestione aggiornamento griglia'
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()
            Dim strMethodName As String = "AfterColUpdate_TESTATA_" & e.Column.ColumnName.ToLower
            Dim oMetodo As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMethodName)
            If oMetodo IsNot Nothing Then oMetodo.Invoke(Me, New Object() {sender, e})
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writing the uppercased value raises ColumnChanging and ColumnChanged again, so the column
    ''' goes back through both dispatchers. The repetition ends when the equality check in
    ''' BeforeColUpdate_TESTATA finds the stored value unchanged. The ctt_codfisdich and
    ''' ctt_codfissoc handlers work the same way.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_TESTATA_ctt_codfis(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try
            e.Row.Item("ctt_codfis") = NTSCStr(e.Row.Item("ctt_codfis")).ToUpper
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub AfterColUpdate_TESTATA_ctt_codfisdich(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try
            e.Row.Item("ctt_codfisdich") = NTSCStr(e.Row.Item("ctt_codfisdich")).ToUpper
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub AfterColUpdate_TESTATA_ctt_codfissoc(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try
            e.Row.Item("ctt_codfissoc") = NTSCStr(e.Row.Item("ctt_codfissoc")).ToUpper
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
End Class
