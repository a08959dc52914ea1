Option Strict Off
Option Explicit On

Partial Public Class CLECTGEST

   Inherits CLE__BASE
   '********************************************************************************
   '* TestPreSalvaRighe
   '********************************************************************************
   Public Overridable Function TestPreSalvaRighe() As Boolean
      ' Validates every new or changed CTRIGHE row before saving. It stops at the first rule that
      ' fails and returns False, and most failing rules also reset the offending field in the row.
      ' It returns True only when every row passes and ControllaCredPrec completes without an
      ' exception.
      Dim drvRighe() As DataRow
      Dim i, n As Integer
      Dim oRigaRif As DataRow

      Try

         ' Starting at False means that both the early exits and the Catch path below return False
         ' without setting it again.
         TestPreSalvaRighe = False

         ' A failure in ControllaModuli stops the method before any row is examined.
         If ControllaModuli() = False Then
            TestPreSalvaRighe = False
            Exit Function
         End If


         ' *** Il mese e il trimestre non possono essere valorizzati entrambi (eccetto alcuni casi)
         drvRighe = dsShared.Tables("CTRIGHE").Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
         ' Only rows that are Added or ModifiedCurrent are checked, so unchanged and deleted rows
         ' are skipped. When the array is empty, n is -1, the loop never runs, and the method goes
         ' straight to ControllaCredPrec and returns True.
         n = drvRighe.Length - 1

         For i = 0 To n
            oRigaRif = drvRighe(i)

            If (NTSCInt(oRigaRif.Item("ctr_mese")) <> 0 And NTSCInt(oRigaRif.Item("ctr_trimestre")) <> 0) Then

               ' A month and a quarter may both be set only when the month is the last month of
               ' that quarter. For example, month 6 with quarter 2 passes, while month 5 with
               ' quarter 2 is rejected. Month 12 is accepted with quarter 4 or with quarter 5.
               If (NTSCInt(oRigaRif.Item("ctr_mese")) = 3 And NTSCInt(oRigaRif.Item("ctr_trimestre")) = 1) Or
                  (NTSCInt(oRigaRif.Item("ctr_mese")) = 6 And NTSCInt(oRigaRif.Item("ctr_trimestre")) = 2) Or
                  (NTSCInt(oRigaRif.Item("ctr_mese")) = 9 And NTSCInt(oRigaRif.Item("ctr_trimestre")) = 3) Or
                  (NTSCInt(oRigaRif.Item("ctr_mese")) = 12 And NTSCInt(oRigaRif.Item("ctr_trimestre")) = 4) Or
                  (NTSCInt(oRigaRif.Item("ctr_mese")) = 12 And NTSCInt(oRigaRif.Item("ctr_trimestre")) = 5) Then
                  '*** Ok
               Else
                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366490741025504, "Il mese e il trimestre sono alternativi, indicarne solamente uno dei due. E' ammessa la presenza contemporanea solo dei valori:" & vbCrLf &
                                                                                         "Mese = 3 e Trimestre = 1;" & vbCrLf &
                                                                                         "Mese = 6 e Trimestre = 2;" & vbCrLf &
                                                                                         "Mese = 9 e Trimestre = 3;" & vbCrLf &
                                                                                         "Mese = 12 e Trimestre = 4 (oppure 5, in base al tipo di contribuzione.")))
                  Return False

               End If
            Else
               ' Having neither a month nor a quarter is also rejected, so every row must name at
               ' least one period.
               If NTSCInt(oRigaRif.Item("ctr_mese")) = 0 And NTSCInt(oRigaRif.Item("ctr_trimestre")) = 0 Then
                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131354302475957805, "Almeno uno tra mese e trimestre deve essere indicato.")))
                  Return False
               End If
            End If

            ' Only the first period flag that is True is enforced. If no flag is set, no period
            ' check runs. Each query filters all current rows of CTRIGHE, not just oRigaRif, so an
            ' existing row from another period also blocks the save.
            If b1Trimestre = True Then

               ' For the first quarter, month must be between 0 and 3 and quarter must be 0 or 1.
               ' A value of 0 means "not set".
               If dsShared.Tables("CTRIGHE").Select("(ctr_mese < 0 or ctr_mese > 3) or (ctr_trimestre <> 0 and ctr_trimestre <> 1)").Length > 0 Then
                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356885075174196, "Il mese/trimestre indicato non è coerente con il periodo che si è scelto di elaborare (1° trimestre).")))
                  Return False
               End If
            ElseIf b2Trimestre = True Then

               If dsShared.Tables("CTRIGHE").Select("(ctr_mese <> 0 and (ctr_mese < 4 or ctr_mese > 6)) OR (ctr_trimestre <> 0 and ctr_trimestre <> 2)").Length > 0 Then
                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366491412835504, "Il mese/trimestre indicato non è coerente con il periodo che si è scelto di elaborare (2° trimestre).")))
                  Return False
               End If

            ElseIf b3Trimestre = True Then
               If dsShared.Tables("CTRIGHE").Select("(ctr_mese <> 0 and (ctr_mese < 7 or ctr_mese > 9))  or (ctr_trimestre <> 0 and ctr_trimestre <> 3)").Length > 0 Then
                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366491430435504, "Il mese/trimestre indicato non è coerente con il periodo che si è scelto di elaborare (3° trimestre).")))
                  Return False
               End If

            ElseIf b4Trimestre = True Then

               Dim r4Trim() As DataRow

               ' The fourth quarter accepts both 4 and 5 as the quarter value, which matches the
               ' month 12 pairs allowed above.
               r4Trim = dsShared.Tables("CTRIGHE").Select("(ctr_mese <> 0 and (ctr_mese < 10 or ctr_mese > 12)) or (ctr_trimestre <> 0 and ctr_trimestre <> 4 and ctr_trimestre <> 5)")
               If r4Trim.Length > 0 Then
                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131383790085112608, "Il mese/trimestre indicato non è coerente con il periodo che si è scelto di elaborare (4° trimestre).")))
                  Return False
               End If

            End If

            ' *** Non deve esistere già un modulo con mese/trimestre uguali
            If EsisteModuloMeseTrim() = True Then
               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366491308205504, "Esiste già un modulo con le stesse caratteristiche (mese/trimestre), impossibile salvare.")))
               Return False
            End If

            ' *** Non è possibile indicare la subfornitura se la liquidazione è di tipo IVA di gruppo.
            If (NTSCStr(oRigaRif.Item("ctr_subforn")) = "S") And (NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_liqgruppo")) = "S") Then

               ' The group-settlement checks read only the first row of CTTESTATE, so at least one
               ' header row must exist. If the table is empty, the exception is caught below and
               ' the method returns False.
               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356895772948518, "Non è possibile indicare la subfornitura se la liquidazione è di tipo IVA di gruppo.")))
               oRigaRif.Item("ctr_subforn") = "N"
               Return False

            End If

            ' *** Non è possibile indicare gli eventi eccezionali se la liquidazione è di tipo IVA di gruppo.
            If (NTSCInt(oRigaRif.Item("ctr_eventiecc")) <> 0) And (NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_liqgruppo")) = "S") Then

               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356897213370518, "Non è possibile indicare gli eventi eccezionali se la liquidazione è di tipo IVA di gruppo.")))
               oRigaRif.Item("ctr_eventiecc") = 0
               Return False

            End If

            ' *** Non è possibile indicare le operazioni straordinarie se la liquidazione è di tipo IVA di gruppo.
            If nAnno >= 2018 Then
               If NTSCStr(oRigaRif.Item("ctr_opstraor")) <> "N" And NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_liqgruppo")) = "S" Then
                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356897213370519, "Non è possibile indicare le operazioni straordinarie se la liquidazione è di tipo IVA di gruppo.")))
                  oRigaRif.Item("ctr_opstraor") = "N"
                  Return False

               End If
            End If

            ' *** Non è possibile indicare il totale delle operazioni attive se la liquidazione è di tipo IVA di gruppo.
            If NTSCDec(oRigaRif.Item("ctr_totoperatt")) <> 0 And NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_liqgruppo")) = "S" Then

               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356897841992518, "Non è possibile indicare il totale delle operazioni attive se la liquidazione è di tipo IVA di gruppo.")))
               oRigaRif.Item("ctr_totoperatt") = 0
               Return False

            End If

            ' *** Non è possibile indicare il totale delle operazioni passive se la liquidazione è di tipo IVA di gruppo.
            If NTSCDec(oRigaRif.Item("ctr_totoperpass")) <> 0 And NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_liqgruppo")) = "S" Then

               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356898196562518, "Non è possibile indicare il totale delle operazioni passive se la liquidazione è di tipo IVA di gruppo.")))
               oRigaRif.Item("ctr_totoperpass") = 0
               Return False

            End If

            ' *** Limite massimo del debito precedente (25.82 € fino al 2023, 100.00 € dal 2024).
            If nAnno < 2024 Then
               ' An amount equal to the limit passes. An amount above it is cleared to 0 rather
               ' than capped at the limit.
               If NTSCDec(oRigaRif.Item("ctr_debprec")) > 25.82 Then

                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356906945728474, "Il debito precedente non può essere superiore a 25.82€.")))
                  oRigaRif.Item("ctr_debprec") = 0
                  Return False

               End If
            Else
               If NTSCDec(oRigaRif.Item("ctr_debprec")) > 100 Then

                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133578144157909661, "Il debito precedente non può essere superiore a 100.00€.")))
                  oRigaRif.Item("ctr_debprec") = 0
                  Return False

               End If
            End If


            ' When a controlling company's VAT number is present, a previous debt needs 'Ultimo
            ' mese' to be set. The next check then also requires the row's month to be later
            ' than that month.
            If (NTSCDec(oRigaRif.Item("ctr_debprec")) <> 0) And (NTSCInt(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_ultmese")) = 0) Then

               If NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_parivacontroll")).Trim <> "" Then
                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366491506825504, "Non è possibile indicare il debito precedente se non è indicato 'Ultimo mese' e contemporaneamente è presente la partita IVA della controllante.")))
                  oRigaRif.Item("ctr_debprec") = 0
                  Return False
               End If

            End If

            ' Example with ctt_ultmese = 6: month 7 passes, while month 6 is rejected. A
            ' quarter-only row has month 0, which is never greater than a positive 'Ultimo mese',
            ' so it is always rejected here.
            If ((NTSCDec(oRigaRif.Item("ctr_debprec")) <> 0) And (NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_parivacontroll")).Trim <> "") And (NTSCInt(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_ultmese")) <> 0)) And
               (NTSCInt(oRigaRif.Item("ctr_mese")) <= NTSCInt(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_ultmese"))) Then

               '*** Non è possibile indicare il debito precedente se è indicata la partita IVA della controllante e contemporaneamente il mese è inferiore o uguale all' 'Ultimo mese'.
               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356906945728478, "Non è possibile indicare il debito precedente se è indicata la partita IVA della controllante e contemporaneamente il mese è inferiore o uguale all' 'Ultimo mese'.")))
               oRigaRif.Item("ctr_debprec") = 0
               Return False
            End If

            If ((NTSCDec(oRigaRif.Item("ctr_credprec")) <> 0) And (NTSCInt(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_ultmese")) = 0)) Then

               If ((NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_parivacontroll")).Trim <> "")) Then
                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356906945728475, "Non è possibile indicare il credito precedente se non è indicato 'Ultimo mese' e contemporaneamente è presente la partita IVA della controllante.")))
                  oRigaRif.Item("ctr_credprec") = 0
                  Return False
               End If

            End If

            If ((NTSCDec(oRigaRif.Item("ctr_credprec")) <> 0) And (NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_parivacontroll")).Trim <> "") And (NTSCInt(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_ultmese")) <> 0)) And
               (NTSCInt(oRigaRif.Item("ctr_mese")) <= NTSCInt(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_ultmese"))) Then

               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356906945728476, "Non è possibile indicare il credito precedente se è indicata la partita IVA della controllante e contemporaneamente il mese è inferiore o uguale all' 'Ultimo mese'.")))
               oRigaRif.Item("ctr_credprec") = 0
               Return False

            End If

            ' A previous credit is not allowed in month 1. Whatever the user answers, the field is
            ' cleared and saving is blocked, so the user has to save again after seeing the
            ' change.
            If ((NTSCDec(oRigaRif.Item("ctr_credprec")) <> 0) And (NTSCInt(oRigaRif.Item("ctr_mese")) = 1)) Then

               Dim oRisp As NTSEventArgs

               oRisp = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 131366476701973838, "Non è possibile indicare il credito precedente se il mese = 1." & vbCrLf &
                                                         "Si desidera sommare l'importo nel credito dell'anno precedente?"))
               MyBase.ThrowRemoteEvent(oRisp)

               If oRisp.RetValue = "YES" Then

                  ' This must run before the credit is cleared below; otherwise 0 would be added.
                  ' Example: a prior-year credit of 300 plus a previous credit of 50 gives 350.
                  oRigaRif.Item("ctr_credannoprec") = NTSCDec(drvRighe(i).Item("ctr_credannoprec")) + NTSCDec(drvRighe(i).Item("ctr_credprec"))

               End If

               oRigaRif.Item("ctr_credprec") = 0
               Return False

            End If

            If ((NTSCDec(oRigaRif.Item("ctr_credannoprec")) <> 0) And (NTSCInt(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_ultmese")) = 0)) Then

               If ((NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_parivacontroll")).Trim <> "")) Then

                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366491596105504, "Non è possibile indicare il credito dell'anno precedente se non è indicato 'Ultimo mese' e contemporaneamente è presente la partita IVA della controllante.")))
                  oRigaRif.Item("ctr_credannoprec") = 0
                  Return False
               End If

            End If

            ' An 'Ultimo mese' of 99 exempts the prior-year credit from the month comparison,
            ' unlike the debt and previous-credit checks above.
            If ((NTSCDec(oRigaRif.Item("ctr_credannoprec")) <> 0) And (NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_parivacontroll")).Trim <> "") And (NTSCInt(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_ultmese")) <> 0) And (NTSCInt(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_ultmese")) <> 99)) And
               (NTSCInt(oRigaRif.Item("ctr_mese")) <= NTSCInt(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_ultmese"))) Then

               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356906945728479, "Non è possibile indicare il credito dell'anno precedente se è indicata la partita IVA della controllante e contemporaneamente il mese è inferiore o uguale all' 'Ultimo mese' (se diverso da 99).")))
               oRigaRif.Item("ctr_credannoprec") = 0
               Return False
            End If

            ' *** Non è possibile indicare "strDescrVP10" se la liquidazione è per gruppi
            If NTSCDec(oRigaRif.Item("ctr_versautoue")) <> 0 And NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_liqgruppo")) = "S" Then

               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356906945728526, String.Format("Non è possibile indicare i {0} se la liquidazione è di tipo IVA di gruppo.", strDescrVP10))))
               oRigaRif.Item("ctr_versautoue") = 0
               Return False

            End If

            ' *** Non è possibile indicare crediti d'imposta se la liquidazione è di tipo IVA di gruppo.
            If NTSCDec(oRigaRif.Item("ctr_credimposta")) <> 0 And NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_liqgruppo")) = "S" Then

               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356906945728527, "Non è possibile indicare i crediti d'imposta se la liquidazione è di tipo IVA di gruppo.")))
               oRigaRif.Item("ctr_credimposta") = 0
               Return False

            End If

            ' *** Non è possibile indicare crediti d'imposta se il trimestre è uguale a 5 e contemporaneamente la subfornitura non è valorizzata (is "N").
            If NTSCDec(oRigaRif.Item("ctr_credimposta")) <> 0 And NTSCInt(oRigaRif.Item("ctr_trimestre")) = 5 _
                   And NTSCStr(oRigaRif.Item("ctr_subforn")) = "N" Then

               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356906945728528, "Non è possibile indicare i crediti d'imposta se il trimestre è = 5 e contemporaneamente non è indicata la subfornitura.")))
               oRigaRif.Item("ctr_credimposta") = 0
               Return False

            End If

            ' *** I crediti d'imposta devono essere minori o uguali alla somma 'IVA dovuta' + 'Debito precedente' - 'Credito precedente' - 'Credito anno precedente' - 'strDescrVP10'
            If NTSCDec(oRigaRif.Item("ctr_credimposta")) <> 0 Then

               ' *** Nel modulo 'xxxxx' la somma 'IVA dovuta' + 'Debito precedente' - 'Credito precedente' - 'Credito anno precedente' - 'strDescrVP10' è minore o uguale a 0, non è possibile quindi indicare i crediti d'imposta.
               If NTSCDec(oRigaRif.Item("ctr_ivadovuta")) + NTSCDec(oRigaRif.Item("ctr_debprec")) _
                     - NTSCDec(oRigaRif.Item("ctr_credprec")) - NTSCDec(oRigaRif.Item("ctr_credannoprec")) _
                     - NTSCDec(oRigaRif.Item("ctr_versautoue")) <= 0 Then

                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356906945728529, "Nel modulo |" & NTSCInt(oRigaRif.Item("ctr_modulo")) & "| la somma 'IVA dovuta' + 'Debito precedente' - 'Credito precedente' - 'Credito anno precedente' - '" & strDescrVP10 & "' è minore o uguale a 0, non è possibile quindi indicare i crediti d'imposta.")))
                  oRigaRif.Item("ctr_credimposta") = 0
                  Return False

               End If

               ' Example: IVA dovuta 1000 + debito precedente 50 - credito precedente 200 -
               ' credito anno precedente 100 - ctr_versautoue 150 = 600. A tax credit of 600
               ' passes and 601 is rejected. When the sum is 0 or less, the check above has
               ' already rejected any non-zero tax credit.
               If NTSCDec(oRigaRif.Item("ctr_credimposta")) > NTSCDec(oRigaRif.Item("ctr_ivadovuta")) _
                     + NTSCDec(oRigaRif.Item("ctr_debprec")) - NTSCDec(oRigaRif.Item("ctr_credprec")) _
                     - NTSCDec(oRigaRif.Item("ctr_credannoprec")) - NTSCDec(oRigaRif.Item("ctr_versautoue")) Then

                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356906945728530, "I crediti d'imposta devono essere minori o uguali alla somma 'IVA dovuta' + 'Debito precedente' - 'Credito precedente' - 'Credito anno precedente' - '" & strDescrVP10 & "'.")))
                  oRigaRif.Item("ctr_credimposta") = 0
                  Return False

               End If

            End If

            ' *** E' possibile indicare gli interessi dovuti solamente se è indicato il trimestre e se esso non assume i valori 4 o 5.
            If NTSCDec(oRigaRif.Item("ctr_interdov")) <> 0 And (NTSCInt(oRigaRif.Item("ctr_trimestre")) = 0 _
                      Or NTSCInt(oRigaRif.Item("ctr_trimestre")) = 4 _
                      Or NTSCInt(oRigaRif.Item("ctr_trimestre")) = 5) Then

               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131356906945728895, "E' possibile indicare gli interessi dovuti solamente se è indicato il trimestre e se esso non assume i valori 4 o 5.")))
               oRigaRif.Item("ctr_interdov") = 0
               Return False

            End If

            ' *** Non è possibile indicare gli interessi dovuti se la liquidazione è di tipo IVA di gruppo.
            If NTSCDec(oRigaRif.Item("ctr_interdov")) <> 0 And NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_liqgruppo")) = "S" Then

               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366491675135504, "Non è possibile indicare gli interessi dovuti se la liquidazione è di tipo IVA di gruppo.")))
               oRigaRif.Item("ctr_interdov") = 0
               Return False

            End If

            ' *** Se è valorizzato l'acconto dovuto, occorre indicare un metodo di acconto.
            If nAnno >= 2018 Then
               ' A missing method blocks the save but leaves the advance amount in place, so the
               ' user only has to choose a method.
               If NTSCDec(oRigaRif.Item("ctr_accdov")) <> 0 And NTSCInt(oRigaRif.Item("ctr_metodo")) = 0 Then
                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366476890525838, "Se è valorizzato l'acconto dovuto, occorre indicare un metodo di acconto.")))
                  Return False
               End If

               ' *** Attenzione! È stato valorizzato il 'Metodo' anche se l'acconto è 0. Verificare la correttezza dei dati.
               If NTSCDec(oRigaRif.Item("ctr_accdov")) = 0 And NTSCInt(oRigaRif.Item("ctr_metodo")) <> 0 Then
                  ' This is an informational message only. Execution continues and the save is not
                  ' blocked.
                  Call MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133498844221751599, "Attenzione! È stato valorizzato il 'Metodo' anche se l'acconto è 0." & vbCrLf &
                                                                                        "Verificare la correttezza dei dati.")))

               End If
            End If

            ' *** E' possibile indicare l'acconto dovuto solamente se il trimestre è uguale a 4 o 5 oppure se il mese è uguale a 12.
            If NTSCDec(oRigaRif.Item("ctr_accdov")) <> 0 And Not (NTSCInt(oRigaRif.Item("ctr_trimestre")) = 4 _
                Or NTSCInt(oRigaRif.Item("ctr_trimestre")) = 5 _
                Or NTSCInt(oRigaRif.Item("ctr_mese")) = 12) Then

               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366491733215504, "E' possibile indicare l'acconto dovuto solamente se il trimestre è uguale a 4 o 5 oppure se il mese è uguale a 12.")))
               oRigaRif.Item("ctr_accdov") = 0
               Return False

            End If

            ' *** Non è possibile indicare l'acconto dovuto se non è indicato 'Ultimo mese' e contemporaneamente è indicata la partita IVA della controllante.
            If NTSCDec(oRigaRif.Item("ctr_accdov")) <> 0 And NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_parivacontroll")).Trim <> "" And NTSCInt(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_ultmese")) = 0 Then

               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366491704415504, "Non è possibile indicare l'acconto dovuto se non è indicato 'Ultimo mese' e contemporaneamente è indicata la partita IVA della controllante.")))
               oRigaRif.Item("ctr_accdov") = 0
               Return False

            End If

            ' Both amounts are cleared and the save is blocked, with no message raised at this
            ' point.
            If (NTSCDec(oRigaRif.Item("ctr_impvers")) <> 0 Or NTSCDec(oRigaRif.Item("ctr_impcred")) <> 0) _
                           And NTSCInt(oRigaRif.Item("ctr_trimestre")) = 5 _
                           And NTSCStr(oRigaRif.Item("ctr_subforn")) = "N" Then

               '*** Non è possibile indicare i valori 'Iva da versare' o 'Iva a credito' se trimestre = 5 e contemporaneamente la subfornitura non è valorizzata
               '(is "N").
               oRigaRif.Item("ctr_impvers") = 0
               oRigaRif.Item("ctr_impcred") = 0
               Return False

            End If

            ' For quarter 4 or 5 with subcontracting, at least one of the two amounts must be
            ' non-zero. Nothing is reset here, so the user has to enter a value.
            If NTSCDec(oRigaRif.Item("ctr_impvers")) = 0 And
            NTSCDec(oRigaRif.Item("ctr_impcred")) = 0 _
                           And NTSCInt(oRigaRif.Item("ctr_trimestre")) >= 4 _
                           And NTSCStr(oRigaRif.Item("ctr_subforn")) = "S" Then

               '*** Nel quarto trimestre di un'attività di subfornitura, i valori riferiti all'importo da versare o a credito
               'devono essere valorizzati.

               Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131801946212661049, "Nel quarto trimestre di un'attività di subfornitura, i valori riferiti all'importo da versare o a credito devono essere valorizzati.")))
               Return False

            End If


            oRigaRif = Nothing

         Next

         ' This runs only after every row has passed. Any value it returns is discarded, so only
         ' an exception from it can prevent the True result below.
         ControllaCredPrec()

         TestPreSalvaRighe = True

      Catch ex As Exception
         ' After GestErr handles the error, the method exits and returns the False set at the top.
         GestErr(ex, Me, "")
         Exit Function
      End Try

   End Function


End Class
