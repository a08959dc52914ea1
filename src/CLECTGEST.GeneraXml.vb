' Builds the quarterly VAT communication as XML text from the first CTTESTATE row and every
' CTRIGHE row. It writes the file under a folder built from the company and the tax year and, when
' bComprimiXml is set, replaces it with a zip. GeneraXml first picks the send ID: it reuses the
' one stored on the header, or takes a new one from oCldGest.GetIdInvio, possibly raised to
' strPrimoIdInvio, and advances it by one. The ID goes into the file name, and afterwards the path
' and ID are written back to the header row and saved with Salva. Messages and the overwrite
' question go through ThrowRemoteEvent, and an email is sent last when strIndirEmail is set.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.IO
Imports System.Globalization.CultureInfo
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports DevExpress.Data.Helpers.ExpressiveSortInfo
Imports SytaVan.CLE__APP
Imports BR
Imports SytaVan.CLE__PDF
Imports SytaVan.CLDCTGEST
Imports System.IO.Compression

Partial Public Class CLECTGEST
    Inherits CLE__BASE

    ''' <summary>
    ''' Returns True only after the file is written and the header saved. Every early exit returns
    ''' False. CTTESTATE must hold at least one row, since Rows(0) is read throughout.
    ''' </summary>
    Public Overridable Function GeneraXml() As Boolean

        ' bIncrNum records whether the increment loop stepped a position without carrying; it
        ' decides whether the ID space is exhausted.
        Dim bIncrNum As Boolean = False
        Dim strIdInvio As String = ""
        ' The whole document is built in memory, so nothing is written to disk until every row has
        ' been processed.
        Dim sb As StringBuilder = New StringBuilder()
        Dim nAsciCaratt As Integer = 0
        Dim strNomeFileZip As String = ""
        Dim strPercorsoFileAnno As String = ""

        Try
            ' An empty output path falls back to oApp.AscDir. The base folder must already exist,
            ' while the subfolders below it are created on demand.
            If strPercorsoFile.Trim = "" Then strPercorsoFile = oApp.AscDir

            If Not Directory.Exists(strPercorsoFile) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132658033249346891, "Attenzione! Il percorso in cui creare il file (|" & strPercorsoFile & "|)" & vbCrLf & "è inesistente: generazione file non possibile!")))
                Return False
            End If
            ' The target folder is
            ' base\Comunicazioni_IVA_Trimestrali\<ConvNomeCartella(strDittaCorrente)>\<ctt_annoimp>,
            ' so each company and tax year gets its own directory.
            strPercorsoFileAnno = strPercorsoFile & "\Comunicazioni_IVA_Trimestrali\" & ConvNomeCartella(strDittaCorrente) & "\" & NTSCInt(dsShared.Tables("CTTESTATE").Rows(0)("ctt_annoimp"))
            If Not Directory.Exists(strPercorsoFileAnno) Then
                Directory.CreateDirectory(strPercorsoFileAnno)
            End If

            'Determino l'ID invio
            If NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_idinvio")).Trim = "" Then
                ' Only a header with no stored ID gets a new one; if GetIdInvio fails, this method
                ' returns False without raising a message of its own. The increment below needs
                ' the returned ID to have at least five characters.
                If Not oCldGest.GetIdInvio(strDittaCorrente, strIdInvio) Then Return False

                'Controllo sul primo ID invio
                If strPrimoIdInvio.Trim <> "" Then
                    ' strPrimoIdInvio is taken into account only when it is exactly five
                    ' characters after trimming and each character is a digit (ASCII 48-57) or an
                    ' uppercase letter (65-90); anything else is ignored without a message.
                    If strPrimoIdInvio.Trim.Length = 5 Then
                        Dim bValido As Boolean = True
                        For Each strChar As String In strPrimoIdInvio
                            nAsciCaratt = Asc(strChar)
                            If Not ((nAsciCaratt >= 48 AndAlso nAsciCaratt <= 57) OrElse (nAsciCaratt >= 65 AndAlso nAsciCaratt <= 90)) Then
                                bValido = False
                                Exit For
                            End If
                        Next

                        If bValido = True Then
                            ' This is a plain string comparison. A valid strPrimoIdInvio that
                            ' sorts above the fetched ID replaces it and is then advanced by the
                            ' loop below, so the file gets the ID after it, e.g. "0000A" becomes
                            ' "0000B".
                            If strPrimoIdInvio > strIdInvio Then
                                strIdInvio = strPrimoIdInvio
                            End If
                        End If
                    End If
                End If

                ' Increments the ID as a counter over positions 4 down to 1, with digits before
                ' letters; position 0 is never changed. A 'Z' wraps to '0' and carries left, while
                ' any other digit or letter steps by one and stops the loop. Example: in "00A9Z",
                ' position 4 'Z' becomes '0' and position 3 '9' becomes 'A', giving "00AA0".
                For nGruppoInvio As Integer = 4 To 1 Step -1
                    bIncrNum = False
                    ' A character that is neither a digit nor an uppercase letter matches no
                    ' branch, so bIncrNum stays False and the loop moves left without changing it.
                    nAsciCaratt = Asc(strIdInvio.Substring(nGruppoInvio, 1))
                    If nAsciCaratt >= 48 And nAsciCaratt <= 56 Then
                        strIdInvio = strIdInvio.Substring(0, nGruppoInvio) & Chr(nAsciCaratt + 1) & strIdInvio.Substring(nGruppoInvio + 1)
                        bIncrNum = True
                    ElseIf nAsciCaratt = 57 Then
                        strIdInvio = strIdInvio.Substring(0, nGruppoInvio) & "A" & strIdInvio.Substring(nGruppoInvio + 1)
                        bIncrNum = True
                    ElseIf nAsciCaratt >= 65 And nAsciCaratt <= 89 Then
                        strIdInvio = strIdInvio.Substring(0, nGruppoInvio) & Chr(nAsciCaratt + 1) & strIdInvio.Substring(nGruppoInvio + 1)
                        bIncrNum = True
                    ElseIf nAsciCaratt = 90 Then
                        strIdInvio = strIdInvio.Substring(0, nGruppoInvio) & "0" & strIdInvio.Substring(nGruppoInvio + 1)
                        bIncrNum = False
                    End If
                    If bIncrNum Then Exit For
                Next
                ' Getting here without an increment means no position from 1 to 4 could be
                ' stepped. The ID is discarded and generation stops.
                If Not bIncrNum Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131364567133553991, "Raggiunto il numero massimo di ID invio: impossibile generare il file.")))
                    Return False
                End If

            Else
                ' A stored ID is reused unchanged, so regenerating a communication keeps the same
                ' file name and leads to the overwrite prompt below.
                strIdInvio = NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_idinvio"))
            End If

            ' The file name is "IT" + ctt_codfis + "_LI_" + ID + ".xml"; the zip later takes the
            ' same name with ".zip".
            strNomeFile = strPercorsoFileAnno & "\" & "IT" & NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_codfis")) & "_LI_" &
                                    strIdInvio & ".xml"

            'Controllo se il file esiste già.
            If File.Exists(NTSCStr(IIf(bComprimiXml, strNomeFile.Replace(".xml", ".zip"), strNomeFile))) Then
                ' The existence check looks at the zip when compression is on and at the xml
                ' otherwise. Only an answer of "NO" cancels, setting bCreazioneAnnullata along
                ' with the False return. Any other answer continues, and the old file is replaced.
                Dim oRemoteAns As NTSEventArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 131366477219753838,
                                "Il file '|" & NTSCStr(IIf(bComprimiXml, strNomeFile.Replace(".xml", ".zip"), strNomeFile)) & "|'" & vbCrLf &
                                "esiste già, quindi verrà sostituito." & vbCrLf &
                                "Proseguire?"))
                Me.ThrowRemoteEvent(oRemoteAns)
                If oRemoteAns.RetValue = "NO" Then
                    Me.bCreazioneAnnullata = True
                    Return False
                End If
            End If

            'Intestazione
            sb.Append("<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & " standalone=" & Chr(34) & "yes" & Chr(34) & "?>" & vbCrLf)
            sb.Append("<iv:Fornitura xmlns:ds=" & Chr(34) & "http://www.w3.org/2000/09/xmldsig#" & Chr(34) &
                      " xmlns:iv=" & Chr(34) & "urn:www.agenziaentrate.gov.it:specificheTecniche:sco:ivp" & Chr(34) & ">" & vbCrLf)
            sb.Append("    <iv:Intestazione>" & vbCrLf)
            ' nAnno chooses the supply code: exactly 2017 gives IVP17, and every other year gives
            ' IVP18.
            If nAnno = 2017 Then
                sb.Append("        <iv:CodiceFornitura>IVP17</iv:CodiceFornitura>" & vbCrLf)
            Else
                sb.Append("        <iv:CodiceFornitura>IVP18</iv:CodiceFornitura>" & vbCrLf)
            End If
            ' The declarant's tax code and role go in the header only when present; the same two
            ' values are repeated inside Frontespizio further down.
            If NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_codfisdich")).Trim <> "" Then
                sb.Append("        <iv:CodiceFiscaleDichiarante>" & NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_codfisdich")) &
                          "</iv:CodiceFiscaleDichiarante>" & vbCrLf)
            End If
            If NTSCInt(dsShared.Tables("CTTESTATE").Rows(0)("ctt_codcarica")) <> 0 Then
                sb.Append("        <iv:CodiceCarica>" & NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_codcarica")) &
                          "</iv:CodiceCarica>" & vbCrLf)
            End If
            sb.Append("    </iv:Intestazione>" & vbCrLf)

            'Dati 
            With dsShared.Tables("CTTESTATE").Rows(0)
                ' identificativo is fixed at 00001, so each file carries a single Comunicazione.
                sb.Append("    <iv:Comunicazione identificativo=" & Chr(34) & "00001" & Chr(34) & ">" & vbCrLf)
                sb.Append("        <iv:Frontespizio>" & vbCrLf)
                sb.Append("            <iv:CodiceFiscale>" & NTSCStr(.Item("ctt_codfis")) & "</iv:CodiceFiscale>" & vbCrLf)
                sb.Append("            <iv:AnnoImposta>" & NTSCInt(.Item("ctt_annoimp")) & "</iv:AnnoImposta>" & vbCrLf)
                sb.Append("            <iv:PartitaIVA>" & NTSCStr(.Item("ctt_pariva")) & "</iv:PartitaIVA>" & vbCrLf)
                If NTSCStr(.Item("ctt_parivacontroll")).Trim <> "" Then
                    sb.Append("            <iv:PIVAControllante>" & NTSCStr(.Item("ctt_parivacontroll")) & "</iv:PIVAControllante>" & vbCrLf)
                End If
                If CLN__STD.NTSCInt(.Item("ctt_ultmese")) <> 0 Then
                    sb.Append("            <iv:UltimoMese>" & NTSCInt(.Item("ctt_ultmese")) & "</iv:UltimoMese>" & vbCrLf)
                End If
                ' Flags tested with <> "N" are written as 1 for any other value, an empty string
                ' included. ctr_opstraor, by contrast, needs exactly "S".
                If NTSCStr(.Item("ctt_liqgruppo")) <> "N" Then
                    sb.Append("            <iv:LiquidazioneGruppo>1</iv:LiquidazioneGruppo>" & vbCrLf)
                End If
                If NTSCStr(.Item("ctt_codfisdich")).Trim <> "" Then
                    sb.Append("            <iv:CFDichiarante>" & NTSCStr(.Item("ctt_codfisdich")) & "</iv:CFDichiarante>" & vbCrLf)
                End If
                If NTSCInt(.Item("ctt_codcarica")) <> 0 Then
                    sb.Append("            <iv:CodiceCaricaDichiarante>" & NTSCInt(.Item("ctt_codcarica")) & "</iv:CodiceCaricaDichiarante>" & vbCrLf)
                End If
                If NTSCStr(.Item("ctt_codfissoc")).Trim <> "" Then
                    sb.Append("            <iv:CodiceFiscaleSocieta>" & NTSCStr(.Item("ctt_codfissoc")) & "</iv:CodiceFiscaleSocieta>" & vbCrLf)
                End If
                ' FirmaDichiarazione is always written: 1 when ctt_firmadich is "S", and 0
                ' otherwise.
                sb.Append("            <iv:FirmaDichiarazione>" & NTSCStr(IIf(NTSCStr(.Item("ctt_firmadich")) = "S", 1, 0)) & "</iv:FirmaDichiarazione>" & vbCrLf)
                If NTSCStr(.Item("ctt_codfisinter")).Trim <> "" Then
                    sb.Append("            <iv:CFIntermediario>" & NTSCStr(.Item("ctt_codfisinter")) & "</iv:CFIntermediario>" & vbCrLf)
                End If
                If NTSCInt(.Item("ctt_imppres")) <> 0 Then
                    sb.Append("            <iv:ImpegnoPresentazione>" & NTSCInt(.Item("ctt_imppres")) & "</iv:ImpegnoPresentazione>" & vbCrLf)
                End If
                If NTSCStr(.Item("ctt_dataimp")) <> "" Then
                    ' The date is written as DDMMYYYY with the day and month padded to two digits,
                    ' e.g. 5 March 2018 gives 05032018. The element is skipped when the field
                    ' converts to an empty string.
                    sb.Append("            <iv:DataImpegno>" & Right("0" & NTSCStr(NTSCDate(.Item("ctt_dataimp")).Day), 2) & Right("0" & NTSCStr(NTSCDate(.Item("ctt_dataimp")).Month), 2) & NTSCStr(NTSCDate(.Item("ctt_dataimp")).Year) & "</iv:DataImpegno>" & vbCrLf)
                End If
                If NTSCStr(.Item("ctt_firmainter")) <> "N" Then
                    sb.Append("            <iv:FirmaIntermediario>1</iv:FirmaIntermediario>" & vbCrLf)
                End If
                If NTSCStr(.Item("ctt_flconferma")) <> "N" Then
                    sb.Append("            <iv:FlagConferma>1</iv:FlagConferma>" & vbCrLf)
                End If
                If NTSCStr(.Item("ctt_idsoftware")).Trim <> "" Then
                    sb.Append("            <iv:IdentificativoProdSoftware>" & NTSCStr(.Item("ctt_idsoftware")) & "</iv:IdentificativoProdSoftware>" & vbCrLf)
                End If
                sb.Append("        </iv:Frontespizio>" & vbCrLf)
            End With


            sb.Append("        <iv:DatiContabili>" & vbCrLf)            'Sezione iv:DatiContabili, contenente le iv:Modulo
            ' Writes one iv:Modulo for each CTRIGHE row, in table order. With no rows,
            ' DatiContabili is written empty.
            For nRiga As Integer = 0 To dsShared.Tables("CTRIGHE").Rows.Count - 1
                With dsShared.Tables("CTRIGHE").Rows(nRiga)
                    sb.Append("            <iv:Modulo>" & vbCrLf)
                    ' NumeroModulo, OperazioniStraordinarie and Metodo are written only when nAnno
                    ' is 2018 or later.
                    If nAnno >= 2018 Then
                        sb.Append("                <iv:NumeroModulo>" & NTSCInt(.Item("ctr_modulo")) & "</iv:NumeroModulo>" & vbCrLf)
                    End If
                    If NTSCInt(.Item("ctr_mese")) <> 0 Then
                        sb.Append("                <iv:Mese>" & NTSCInt(.Item("ctr_mese")) & "</iv:Mese>" & vbCrLf)
                    End If
                    If NTSCInt(.Item("ctr_trimestre")) <> 0 Then
                        sb.Append("                <iv:Trimestre>" & NTSCInt(.Item("ctr_trimestre")) & "</iv:Trimestre>" & vbCrLf)
                    End If
                    If NTSCStr(.Item("ctr_subforn")) <> "N" Then
                        sb.Append("                <iv:Subfornitura>1</iv:Subfornitura>" & vbCrLf)
                    End If
                    If NTSCInt(.Item("ctr_eventiecc")) <> 0 Then
                        sb.Append("                <iv:EventiEccezionali>" & NTSCInt(.Item("ctr_eventiecc")) & "</iv:EventiEccezionali>" & vbCrLf)
                    End If
                    If nAnno >= 2018 Then
                        If NTSCStr(.Item("ctr_opstraor")) = "S" Then
                            sb.Append("                <iv:OperazioniStraordinarie>1</iv:OperazioniStraordinarie>" & vbCrLf)
                        End If
                    End If
                    If NTSCDec(.Item("ctr_totoperatt")) <> 0 Then
                        ' Zero amounts are left out. Non-zero amounts are formatted with two
                        ' decimals and any period is replaced by a comma, so 1234.5 is written as
                        ' 1234,50 whichever decimal separator the culture supplies.
                        sb.Append("                <iv:TotaleOperazioniAttive>" & Replace(Format(NTSCDec(.Item("ctr_totoperatt")), "0.00"), ".", ",") & "</iv:TotaleOperazioniAttive>" & vbCrLf)
                    End If
                    If NTSCDec(.Item("ctr_totoperpass")) <> 0 Then
                        sb.Append("                <iv:TotaleOperazioniPassive>" & Replace(Format(NTSCDec(.Item("ctr_totoperpass")), "0.00"), ".", ",") & "</iv:TotaleOperazioniPassive>" & vbCrLf)
                    End If
                    If NTSCDec(.Item("ctr_ivaesig")) <> 0 Then
                        sb.Append("                <iv:IvaEsigibile>" & Replace(Format(NTSCDec(.Item("ctr_ivaesig")), "0.00"), ".", ",") & "</iv:IvaEsigibile>" & vbCrLf)
                    End If
                    If NTSCDec(.Item("ctr_ivadetr")) <> 0 Then
                        sb.Append("                <iv:IvaDetratta>" & Replace(Format(NTSCDec(.Item("ctr_ivadetr")), "0.00"), ".", ",") & "</iv:IvaDetratta>" & vbCrLf)
                    End If
                    If NTSCDec(.Item("ctr_ivadovuta")) <> 0 Then
                        sb.Append("                <iv:IvaDovuta>" & Replace(Format(NTSCDec(.Item("ctr_ivadovuta")), "0.00"), ".", ",") & "</iv:IvaDovuta>" & vbCrLf)
                    End If
                    If NTSCDec(.Item("ctr_ivacred")) <> 0 Then
                        sb.Append("                <iv:IvaCredito>" & Replace(Format(NTSCDec(.Item("ctr_ivacred")), "0.00"), ".", ",") & "</iv:IvaCredito>" & vbCrLf)
                    End If
                    If NTSCDec(.Item("ctr_debprec")) <> 0 Then
                        sb.Append("                <iv:DebitoPrecedente>" & Replace(Format(NTSCDec(.Item("ctr_debprec")), "0.00"), ".", ",") & "</iv:DebitoPrecedente>" & vbCrLf)
                    End If
                    If NTSCDec(.Item("ctr_credprec")) <> 0 Then
                        sb.Append("                <iv:CreditoPeriodoPrecedente>" & Replace(Format(NTSCDec(.Item("ctr_credprec")), "0.00"), ".", ",") & "</iv:CreditoPeriodoPrecedente>" & vbCrLf)
                    End If
                    If NTSCDec(.Item("ctr_credannoprec")) <> 0 Then
                        sb.Append("                <iv:CreditoAnnoPrecedente>" & Replace(Format(NTSCDec(.Item("ctr_credannoprec")), "0.00"), ".", ",") & "</iv:CreditoAnnoPrecedente>" & vbCrLf)
                    End If
                    If NTSCDec(.Item("ctr_versautoue")) <> 0 Then
                        sb.Append("                <iv:VersamentiAutoUE>" & Replace(Format(NTSCDec(.Item("ctr_versautoue")), "0.00"), ".", ",") & "</iv:VersamentiAutoUE>" & vbCrLf)
                    End If
                    If NTSCDec(.Item("ctr_credimposta")) <> 0 Then
                        sb.Append("                <iv:CreditiImposta>" & Replace(Format(NTSCDec(.Item("ctr_credimposta")), "0.00"), ".", ",") & "</iv:CreditiImposta>" & vbCrLf)
                    End If
                    If NTSCDec(.Item("ctr_interdov")) <> 0 Then
                        sb.Append("                <iv:InteressiDovuti>" & Replace(Format(NTSCDec(.Item("ctr_interdov")), "0.00"), ".", ",") & "</iv:InteressiDovuti>" & vbCrLf)
                    End If
                    If nAnno >= 2018 Then
                        If NTSCInt(.Item("ctr_metodo")) <> 0 Then
                            sb.Append("                <iv:Metodo>" & NTSCInt(.Item("ctr_metodo")) & "</iv:Metodo>" & vbCrLf)
                        End If
                    End If
                    If NTSCDec(.Item("ctr_accdov")) <> 0 Then
                        sb.Append("                <iv:Acconto>" & Replace(Format(NTSCDec(.Item("ctr_accdov")), "0.00"), ".", ",") & "</iv:Acconto>" & vbCrLf)
                    End If
                    If NTSCDec(.Item("ctr_impvers")) <> 0 Then
                        sb.Append("                <iv:ImportoDaVersare>" & Replace(Format(NTSCDec(.Item("ctr_impvers")), "0.00"), ".", ",") & "</iv:ImportoDaVersare>" & vbCrLf)
                    End If
                    If NTSCDec(.Item("ctr_impcred")) <> 0 Then
                        sb.Append("                <iv:ImportoACredito>" & Replace(Format(NTSCDec(.Item("ctr_impcred")), "0.00"), ".", ",") & "</iv:ImportoACredito>" & vbCrLf)
                    End If
                    sb.Append("            </iv:Modulo>" & vbCrLf)
                End With
            Next
            sb.Append("        </iv:DatiContabili>" & vbCrLf)

            sb.Append("    </iv:Comunicazione>" & vbCrLf)
            sb.Append("</iv:Fornitura>")

            ' Any earlier xml with the same name is deleted before the new one is written.
            If File.Exists(strNomeFile) Then
                File.Delete(strNomeFile)
            End If

            'Creo il file xml
            Dim swxml As New StreamWriter(strNomeFile, False)
            ' With append set to False the writer creates the file afresh. Its default encoding is
            ' UTF-8, which matches the encoding declared in the XML header.
            swxml.Write(sb.ToString())
            swxml.Flush()
            swxml.Close()
            swxml = Nothing

            If bComprimiXml Then
                ' The temporary folder is deleted and recreated so that only this xml copy goes
                ' into the archive.
                If Directory.Exists(strPercorsoFileAnno & "\ZIP_TEMPORANEA") Then Directory.Delete(strPercorsoFileAnno & "\ZIP_TEMPORANEA", True)
                Directory.CreateDirectory(strPercorsoFileAnno & "\ZIP_TEMPORANEA")

                strNomeFileZip = Path.GetFileName(strNomeFile)

                FileSystem.FileCopy(strNomeFile, strPercorsoFileAnno & "\ZIP_TEMPORANEA\" & strNomeFileZip)

                Dim cZipFile As New CLE__ZIP
                ' The archive takes the xml name with its last four characters (".xml") replaced
                ' by ".zip" and is built from the contents of ZIP_TEMPORANEA.
                cZipFile.Zip(strNomeFile.Substring(0, strNomeFile.Length - 4) & ".zip", strPercorsoFileAnno & "\ZIP_TEMPORANEA\")

                If Directory.Exists(strPercorsoFileAnno & "\ZIP_TEMPORANEA\") Then Directory.Delete(strPercorsoFileAnno & "\ZIP_TEMPORANEA\", True)
                cZipFile = Nothing

                ' With compression on, only the zip remains on disk once the temporary folder and
                ' the original xml have been removed.
                If File.Exists(strNomeFile) Then
                    File.Delete(strNomeFile)
                End If
            End If

            ' Storing ctt_idinvio makes later runs of this communication reuse the same ID instead
            ' of taking a new one.
            dsShared.Tables("CTTESTATE").Rows(0)("ctt_nomefile") = strNomeFile
            dsShared.Tables("CTTESTATE").Rows(0)("ctt_idinvio") = strIdInvio

            ' If saving fails, the file stays on disk while the method returns False.
            ' bTestataHasChanges is cleared only after a successful save.
            If Not Salva(False) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131389861221780331, "Attenzione! Il file xml è stato generato correttamente," & vbCrLf & "ma non è stato possibile aggiornare il nome del file nella comunicazione.")))
                Return False
            End If
            bTestataHasChanges = False

            ' The email is sent only after the save. A send failure leaves the file generated: the
            ' caller reports it from bInvioOK1 and bInvioOK2.
            If strIndirEmail <> "" Then
                InviaFileEmail()
            End If

            Return True

        Catch ex As Exception
            ' GestErr reports the exception. The function then ends without a Return, so it yields
            ' False, the Boolean default.
            GestErr(ex, Me, "")
        End Try
    End Function

End Class
