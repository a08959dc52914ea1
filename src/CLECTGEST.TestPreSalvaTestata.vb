Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Security.Cryptography
Imports SytaVan.CLE__CLIFOR

Partial Public Class CLECTGEST
	Inherits CLE__BASE

    ''' <summary>
    ''' Checks run in a fixed order. The first broken rule raises a remote event, overwrites the
    ''' offending field with a provisional value and returns False. The user therefore sees one
    ''' problem per save attempt, and True is returned only when every rule passes.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestata() As Boolean
        ' Nothing on a Boolean is False, so any path that leaves the Try without a Return, such as
        ' an exception handled by GestErr, reports the header as not valid and the save stays
        ' blocked.
        TestPreSalvaTestata = Nothing
        'Test sulla testata della comunicazione CTTESTATE prima di salvare e andare in transazione
        Dim oDrw As DataRow
        Dim odtbAziende As New DataTable
        Dim oEArgs As NTSEventArgs

        Try
            ' The header is always the first row of CTTESTATE. An empty table throws, is handled
            ' by GestErr, and gives False.
            oDrw = dsShared.Tables("CTTESTATE").Rows(0)

            'Se il codice fiscale è vuoto
            If NTSCStr(oDrw.Item("ctt_codfis")).Trim = "" Then
                oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131353416380529128, "Il codice fiscale è un campo obbligatorio." & vbCrLf &
                                                      "Verrà indicato '.' come valore di default provvisorio."))
                ThrowRemoteEvent(oEArgs)
                ' "." is not blank, so the next save gets past the empty check. It is not 16
                ' characters long, so the group-VAT rule below does not reject it either.
                oDrw.Item("ctt_codfis") = "."
                Return False
            End If

            'Se è 1 iva di gruppo e c.fis è lungo 16
            If NTSCStr(oDrw.Item("ctt_liqgruppo")) = "S" And NTSCStr(oDrw.Item("ctt_codfis")).Length = 16 Then
                oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366490518255504, "Il codice fiscale non può essere lungo 16 caratteri se la liquidazione è di tipo IVA di gruppo." & vbCrLf &
                                                      "Verrà indicato '.' come valore di default provvisorio."))
                ThrowRemoteEvent(oEArgs)
                oDrw.Item("ctt_codfis") = "."
                Return False
            End If

            'Se la partita iva è vuota
            If NTSCStr(oDrw.Item("ctt_pariva")).Trim = "" Then
                oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131365586355983887, "La partita IVA è un campo obbligatorio." & vbCrLf &
                                                      "Verrà indicato 'AAAAAAAAAAA' come valore di default provvisorio."))
                ThrowRemoteEvent(oEArgs)
                ' The placeholder is 11 characters, so on the next save it passes both this check
                ' and the length check below.
                oDrw.Item("ctt_pariva") = "AAAAAAAAAAA"
                Return False
            End If

            'Se la partita iva non è lunga 11 caratteri
            If NTSCStr(oDrw.Item("ctt_pariva")).Length <> 11 Then
                oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131365586355983888, "La partita IVA deve essere obbligatoriamente lunga 11 caratteri." & vbCrLf &
                                                      "Verrà indicato 'AAAAAAAAAAA' come valore di default provvisorio."))
                ThrowRemoteEvent(oEArgs)
                oDrw.Item("ctt_pariva") = "AAAAAAAAAAA"
                Return False
            End If

            ' Clearing the controlling-company VAT number writes a single space, which trims to
            ' empty, so on the next save this whole block is skipped.
            If NTSCStr(oDrw.Item("ctt_parivacontroll")).Trim <> "" Then
                'Se è compilato il c.fis allora non si deve compilare la piva della controllante
                If NTSCStr(oDrw.Item("ctt_codfis")).Length = 16 Then
                    oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366490535365504, "Se il codice fiscale è lungo 16 caratteri, non è possibile indicare la partita IVA della controllante."))
                    ThrowRemoteEvent(oEArgs)
                    oDrw.Item("ctt_parivacontroll") = " "
                    Return False
                End If

                'Se è 1 iva di gruppo allora non si deve compilare la piva della controllante
                If NTSCStr(oDrw.Item("ctt_liqgruppo")) = "S" Then
                    oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366490551235504, "Se la comunicazione è riferita a una Liquidazione di gruppo, non è possibile indicare la partita IVA della controllante."))
                    ThrowRemoteEvent(oEArgs)
                    oDrw.Item("ctt_parivacontroll") = " "
                    Return False
                End If

                'Se il primo trimestre e ultimo mese=12 allora non si deve compilare la piva della controllante
                If b1Trimestre And NTSCInt(oDrw.Item("ctt_ultmese")) = 12 Then
                    oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366490567205504, "Se la comunicazione si riferisce al primo trimestre e 'Ultimo mese' = 12, non è possibile indicare la partita IVA della controllante."))
                    ThrowRemoteEvent(oEArgs)
                    oDrw.Item("ctt_parivacontroll") = " "
                    Return False
                End If

                'Se il secondo trimestre e ultimo mese=3 allora non si deve compilare la piva della controllante
                If b2Trimestre And NTSCInt(oDrw.Item("ctt_ultmese")) = 3 Then
                    oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366490582395504, "Se la comunicazione si riferisce al secondo trimestre e 'Ultimo mese' = 3, non è possibile indicare la partita IVA della controllante."))
                    ThrowRemoteEvent(oEArgs)
                    oDrw.Item("ctt_parivacontroll") = " "
                    Return False
                End If

                'Se il terzo trimestre e ultimo mese=6 allora non si deve compilare la piva della controllante
                If b3Trimestre And NTSCInt(oDrw.Item("ctt_ultmese")) = 6 Then
                    oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366490597515504, "Se la comunicazione si riferisce al terzo trimestre e 'Ultimo mese' = 6, non è possibile indicare la partita IVA della controllante."))
                    ThrowRemoteEvent(oEArgs)
                    oDrw.Item("ctt_parivacontroll") = " "
                    Return False
                End If

                'Se il quarto trimestre e ultimo mese=9 allora non si deve compilare la piva della controllante
                If b4Trimestre And NTSCInt(oDrw.Item("ctt_ultmese")) = 9 Then
                    oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366490614285504, "Se la comunicazione si riferisce al quarto trimestre e 'Ultimo mese' = 9, non è possibile indicare la partita IVA della controllante."))
                    ThrowRemoteEvent(oEArgs)
                    oDrw.Item("ctt_parivacontroll") = " "
                    Return False
                End If

                'Se la compilo, allora deve essere = 11 caratteri
                If NTSCStr(oDrw.Item("ctt_parivacontroll")).Length <> 11 Then
                    oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131365586771158508, "Se indicata, la partita IVA della controllante deve essere obbligatoriamente lunga 11 caratteri." & vbCrLf &
                                                          "Verrà impostato il valore di default provvisorio 'AAAAAAAAAAA'."))
                    ThrowRemoteEvent(oEArgs)
                    oDrw.Item("ctt_parivacontroll") = "AAAAAAAAAAA"
                    Return False
                End If
            End If

            ' Month 13 needs the controlling-company VAT number filled and equal to the VAT
            ' number. A blank controlling number trims to "" and never equals the 11-character VAT
            ' number already checked above, so it always fails here. Example: "01234567890" in
            ' both fields passes.
            If NTSCInt(oDrw.Item("ctt_ultmese")) = 13 Then
                If NTSCStr(oDrw.Item("ctt_parivacontroll")).Trim <> NTSCStr(oDrw.Item("ctt_pariva")) Then
                    oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366493033225504, "Se la partita IVA della controllante è diversa dalla partita IVA, non è possibile indicare 'Ultimo mese' = 13."))
                    ThrowRemoteEvent(oEArgs)
                    oDrw.Item("ctt_ultmese") = 0
                    Return False
                End If

                If NTSCStr(oDrw.Item("ctt_codfissoc")).Trim = "" Then
                    oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366490635675504, "Se non è indicato il codice fiscale della società, non è possibile indicare 'Ultimo mese' = 13."))
                    ThrowRemoteEvent(oEArgs)
                    oDrw.Item("ctt_ultmese") = 0
                    Return False
                End If
            End If

            ' Month 99 is accepted only for group VAT settlement. Any rejected month value is
            ' reset to 0.
            If NTSCInt(oDrw.Item("ctt_ultmese")) = 99 And NTSCStr(oDrw.Item("ctt_liqgruppo")) <> "S" Then
                oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366490651115504, "E' possibile indicare 'Ultimo mese' = 99 solo se la comunicazione si riferisce a una Liquidazione di gruppo."))
                ThrowRemoteEvent(oEArgs)
                oDrw.Item("ctt_ultmese") = 0
                Return False
            End If

            'Per le ditte diverse dalle persone fisiche:
            'Se il codice carica è diverso da zero, allora il c.f. del dichiarante dev'essere compilato
            oCldGest.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "S", "", odtbAziende, "", "", "")

            ' If no company row is found for the current company, the declarant tax-code checks
            ' are skipped entirely.
            If odtbAziende.Rows.Count > 0 Then
                If NTSCStr(odtbAziende.Rows(0).Item("tb_azpersfg")) <> "F" Then
                    'Se non è compilato il c.f. del dichiarante
                    If NTSCStr(oDrw.Item("ctt_codfisdich")).Trim = "" Then
                        oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366490663915504, "Il codice fiscale del dichiarante è obbligatorio per i contribuenti diversi dalle persone fisiche." & vbCrLf &
                                                              "Verrà impostato 'AAAAAAAAAAAAAAAA' come valore di default provvisorio."))
                        ThrowRemoteEvent(oEArgs)
                        oDrw.Item("ctt_codfisdich") = "AAAAAAAAAAAAAAAA"
                        Return False
                    Else
                        If NTSCStr(oDrw.Item("ctt_codfisdich")).Length <> 16 Then
                            oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131365476713876993, "Il codice fiscale del dichiarante deve essere obbligatoriamente lungo 16 caratteri." & vbCrLf &
                                                          "Verrà impostato 'AAAAAAAAAAAAAAAA' come valore di default provvisorio."))
                            ThrowRemoteEvent(oEArgs)
                            oDrw.Item("ctt_codfisdich") = "AAAAAAAAAAAAAAAA"
                            Return False
                        End If
                    End If
                End If
            End If

            'Se non è compilato il codice carica e il dich è compilato diverso da "0" "1" "2" "3" "4" "5" (1 voce)
            If NTSCInt(oDrw.Item("ctt_codcarica")) = 0 And NTSCStr(oDrw.Item("ctt_codfisdich")).Trim <> "" Then
                ' For companies whose tb_azpersfg is not "F", the block above already requires a
                ' declarant tax code, so a zero role code for them is always caught here.
                oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366490685675504, "Il codice carica è obligatorio se è indicato il codice fiscale del dichiarante." & vbCrLf &
                                                      "Verrà impostato '1' come valore di default provvisorio."))
                ThrowRemoteEvent(oEArgs)
                oDrw.Item("ctt_codcarica") = 1
                Return False
            End If

            ' With role code 9 the company tax code must be present and exactly 11 characters
            ' long. The placeholder has that length, so the next save passes.
            If NTSCInt(oDrw.Item("ctt_codcarica")) = 9 Then
                'Se il codice carica è 9 e il codice fiscale della sede, è vuoto
                If NTSCStr(oDrw.Item("ctt_codfissoc")).Trim = "" Then
                    oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131353416380529127, "Se il codice carica è 9, il codice fiscale della società è obbligatorio." & vbCrLf &
                                                          "Verrà impostato 'AAAAAAAAAAA' come valore di default provvisorio."))
                    ThrowRemoteEvent(oEArgs)
                    oDrw.Item("ctt_codfissoc") = "AAAAAAAAAAA"
                    Return False
                Else
                    'Se il codice carica è 9 e la sede è compilato diverso da 11 caratteri
                    If NTSCStr(oDrw.Item("ctt_codfissoc")).Trim <> "" And NTSCStr(oDrw.Item("ctt_codfissoc")).Length <> 11 Then
                        oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366491215085504, "Il codice fiscale della società deve essere obbligatoriamente lungo 11 caratteri." & vbCrLf &
                                                              "Verrà impostato 'AAAAAAAAAAA' come valore di default provvisorio."))
                        ThrowRemoteEvent(oEArgs)
                        oDrw.Item("ctt_codfissoc") = "AAAAAAAAAAA"
                        Return False
                    End If
                End If
            End If

            'Per quanto riguarda il c.fis dell'incaricato:
            'Se è compilato il c.f. dell'incaricato, questo deve essere lungo 16 caratteri
            'oppure se e' una Partita IVA (11 caratteri) deve avere la prima cifra pari a 0 1 8 o 9
            'oppure 'AAAAAAAAAAA' come partita IVA fasulla
            If NTSCStr(oDrw.Item("ctt_codfisinter")) <> " " Then
                ' Accepted forms are 16 characters, or 11 characters starting with 0, 1, 8 or 9,
                ' or the 11-character placeholder. The outer test compares with exactly one space,
                ' not a trimmed value.
                If NTSCStr(oDrw.Item("ctt_codfisinter")).Length <> 16 Then
                    If NTSCStr(oDrw.Item("ctt_codfisinter")).Length = 11 Then
                        ' The empty Then branch means the value is accepted as it is.
                        If NTSCStr(oDrw.Item("ctt_codfisinter")).StartsWith("0") Or
                           NTSCStr(oDrw.Item("ctt_codfisinter")).StartsWith("1") Or
                           NTSCStr(oDrw.Item("ctt_codfisinter")).StartsWith("8") Or
                           NTSCStr(oDrw.Item("ctt_codfisinter")).StartsWith("9") Or
                           NTSCStr(oDrw.Item("ctt_codfisinter")) = "AAAAAAAAAAA" Then
                        Else
                            oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131365480125004994, "Se il codice fiscale dell'incaricato è una partita IVA, deve essere lunga 11 caratteri e cominciare con '0', '1', '8' o '9'." & vbCrLf &
                                                                  "Verrà impostato 'AAAAAAAAAAA' come valore di default provvisorio."))
                            ThrowRemoteEvent(oEArgs)
                            oDrw.Item("ctt_codfisinter") = "AAAAAAAAAAA"
                            Return False
                        End If
                    Else
                        ' Any length other than 11 or 16 gets the 16-character placeholder, which
                        ' passes on the next save.
                        oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131396527187941943, "Il codice fiscale dell'incaricato deve essere lungo 16 caratteri ( o 11 caratteri se è una partita IVA)." & vbCrLf &
                                                                                      "Verrà impostato 'AAAAAAAAAAAAAAAA' come valore di default provvisorio."))
                        ThrowRemoteEvent(oEArgs)
                        oDrw.Item("ctt_codfisinter") = "AAAAAAAAAAAAAAAA"
                        Return False
                    End If
                End If
            End If

            'Se è compilato l'impegno alla presentazione => è obbligatoria la presenza della comunicazione incaricata
            If NTSCInt(oDrw.Item("ctt_imppres")) <> 0 Then
                ' The presentation commitment and the intermediary tax code must both be present
                ' or both be absent. This check runs before the date and signature checks, so
                ' those rules see a consistent commitment.
                If NTSCStr(oDrw.Item("ctt_codfisinter")).Trim = "" Then
                    oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131393939007694336, "Non è possibile indicare l'impegno alla presentazione se non è indicato il codice fiscale dell'incaricato."))
                    ThrowRemoteEvent(oEArgs)
                    oDrw.Item("ctt_imppres") = 0
                    Return False
                End If
            Else
                'Altrimenti se il c.f dell'incaricato è compilato => è obbligatorio l'impegno alla presentazione
                If NTSCStr(oDrw.Item("ctt_codfisinter")).Trim <> "" Then
                    oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131393939987073215, "L'impegno alla presentazione è obbligatorio se è indicato il codice fiscale dell'incaricato." & vbCrLf &
                                                          "Verrà impostato 1 come valore di default provvisorio."))
                    ThrowRemoteEvent(oEArgs)
                    oDrw.Item("ctt_imppres") = 1
                    Return False
                End If
            End If

            'Se è compilato il c.fis dell'incaricato => è obbligatoria la data dell'impegno
            If NTSCStr(oDrw.Item("ctt_codfisinter")).Trim <> "" And NTSCStr(oDrw.Item("ctt_dataimp")) = "" Then
                ' The provisional date is fixed, so it should be checked by the user before
                ' filing.
                oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366490705835504, "La data dell'impegno è obbligatoria se è indicato il codice fiscale dell'incaricato." & vbCrLf &
                                                      "Verrà impostato '01/01/2017' come valore di defualt provvisorio."))
                ThrowRemoteEvent(oEArgs)
                oDrw.Item("ctt_dataimp") = NTSCDate("01/01/2017")
                Return False
            End If

            'Se non è compilato il c.fis dell'incaricato => non è possibile indicare la data dell'impegno
            If NTSCStr(oDrw.Item("ctt_codfisinter")).Trim = "" And Not NTSCStr(oDrw.Item("ctt_dataimp")) = "" Then
                oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131393949349570476, "Non è possibile indicare la data dell'impegno se non è presente il codice fiscale dell'incaricato."))
                ThrowRemoteEvent(oEArgs)
                oDrw.Item("ctt_dataimp") = DBNull.Value
                Return False
            End If

            'Se è compilato il c.f. dell'incaricato, allora è obbligatoria la firma dell'incaricato (S o N)
            If NTSCStr(oDrw.Item("ctt_firmainter")) = "N" And NTSCStr(oDrw.Item("ctt_codfisinter")).Trim <> "" Then
                ' Only the exact values "N" and "S" are tested by the two signature rules, so any
                ' other value passes both of them.
                oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366490721185504, "La firma dell'incaricato è obbligatoria se è indicato il codice fiscale dell'incaricato."))
                ThrowRemoteEvent(oEArgs)
                oDrw.Item("ctt_firmainter") = "S"
                Return False
            End If

            'Se il c.f. dell'incaricato non è compilato allora non deve essere indicata la firma dell'incaricato dev'esserci N
            If NTSCStr(oDrw.Item("ctt_firmainter")) = "S" And NTSCStr(oDrw.Item("ctt_codfisinter")).Trim = "" Then
                oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131393950750781492, "Non è possibile indicare la firma dell'incaricato se non è presente il codice fiscale dell'incaricato."))
                ThrowRemoteEvent(oEArgs)
                oDrw.Item("ctt_firmainter") = "N"
                Return False
            End If

            'Firma della dichiarazione obbligatoria
            If NTSCStr(oDrw.Item("ctt_firmadich")) <> "S" Then
                ' Any value other than "S", including blank, is replaced and blocks the save.
                oEArgs = New NTSEventArgs("", oApp.Tr(Me, 131366468378747219, "La firma della dichiarazione è obbligatoria."))
                ThrowRemoteEvent(oEArgs)
                oDrw.Item("ctt_firmadich") = "S"
                Return False
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' This also runs after every early Return, so the lookup table is released whichever
            ' rule fails.
            If Not odtbAziende Is Nothing Then
                odtbAziende.Clear()
                odtbAziende.Dispose()
            End If
        End Try
    End Function

End Class
