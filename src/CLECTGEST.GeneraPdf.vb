' Sends a generated file by email to up to two addresses, optionally attaching a PDF built by
' filling fixed-width placeholder fields in template PDFs with values from the shared dataset.
' InviaFileEmail splits strNomeFile on "|" into attachments and, when bAllegaPDF is set, calls
' GeneraPdf, which overwrites strNomeFile with the PDF path, so the caller saves and restores it
' around the call. GeneraPdf picks or generates a five-character send ID, patches template bytes
' in place for the CTTESTATE header row and for each CTRIGHE row, and writes each patched page to
' a temporary file. It then merges those pages with PdfSharp, deletes the temporaries, stores the
' ID on the header row and saves. GeneraPdf_SostituisciTesto_Testata turns one header placeholder
' code into text of exactly the placeholder's width, so no byte offset in the template moves.
' Results are reported through bInvioOK1, bInvioOK2 and bPDFOK as well as the return value.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_CFG
Imports System.Data.OleDb

Imports Bn__std
Imports Bn__send

Imports System.Drawing.Printing
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

Partial Public Class CLECTGEST

    Inherits CLE__BASE



    'Variabili per l'invio delle mail
    'Controllo se le mail sono partite correttamente

    Public Overridable Function InviaFileEmail() As Boolean

        ' Returns False unless a path below sets True; an exception goes to GestErr and also
        ' leaves False.
        InviaFileEmail = False

        Dim strErrore As String = ""
        Dim strOggettoMail As String = ""
        Dim strCorpoMail As String = ""
        Dim dtbAzienda As New DataTable
        Dim strAllegati() As String

        Dim strNome As String = ""


        Try

            ' With both addresses blank nothing is sent, no PDF is built, and the call counts as
            ' success.
            If strIndirEmail.Trim = "" And strIndirEmail2.Trim = "" Then

                InviaFileEmail = True
                Exit Function

            End If

            ' Each run reports its own outcome, not an earlier run's.
            bInvioOK1 = True
            bInvioOK2 = True
            bPDFOK = True

            ' Compressed output changes the attachment name, e.g. "a.xml" becomes "a.zip"; Replace
            ' acts on every ".xml" in the string, including each "|"-separated name.
            If bComprimiXml = True Then

                strNomeFile = strNomeFile.Replace(".xml", ".zip")

            End If

            ' strNomeFile may hold several paths separated by "|"; each piece becomes one
            ' attachment.
            strAllegati = strNomeFile.Split("|"c)

            If bAllegaPDF Then

                ' GeneraPdf overwrites strNomeFile with the PDF path, so the original is kept here
                ' and put back afterwards.
                strNome = strNomeFile

                ' A PDF failure does not stop the mail; it is only recorded in bPDFOK, and the
                ' mail goes out without the PDF.
                If GeneraPdf() = False Then

                    bPDFOK = False

                Else

                    Dim lenOrig As Integer
                    lenOrig = strAllegati.Length
                    ' ReDim Preserve with the old length as the new upper bound adds one slot,
                    ' e.g. attachments at indices 0 and 1 become three, with the PDF path at index
                    ' 2.
                    ReDim Preserve strAllegati(lenOrig)
                    strAllegati(lenOrig) = strNomeFile

                End If

                strNomeFile = strNome

            End If

            ' Subject and body are filled only when the company lookup succeeds; otherwise both
            ' stay empty and the mail is still sent.
            If oCldGest.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "S", "", dtbAzienda, "", "", "") Then

                strCorpoMail = "Ragione sociale ditta: " & CLN__STD.NTSCStr(dtbAzienda.Rows(0).Item("tb_azrags1")).Trim & " Partita Iva: " & CLN__STD.NTSCStr(dtbAzienda.Rows(0).Item("tb_azpiva"))
                strOggettoMail = "Invio Comunicazione Liquidazione IVA - " & CLN__STD.NTSCStr(dtbAzienda.Rows(0).Item("tb_azrags1")).Trim

            End If

            If strIndirEmail.Trim <> "" Then

                ' A failure on the first address returns before the second is tried, so the second
                ' counts as not sent.
                oCleSend.InviaMail(strDittaCorrente, strIndirEmail, "", "", strOggettoMail, strAllegati, False, strCorpoMail, strErrore)

                ' Failure is detected by a non-empty strErrore after the call, not by a return
                ' value.
                If strErrore <> "" Then

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129357501467157052, strErrore)))
                    bInvioOK1 = False
                    bInvioOK2 = False
                    InviaFileEmail = False
                    Exit Function

                End If

            End If

            ' Reached only when the first address was blank or its send succeeded, so strErrore is
            ' still empty here.
            If strIndirEmail2.Trim <> "" Then

                oCleSend.InviaMail(strDittaCorrente, strIndirEmail2, "", "", strOggettoMail, strAllegati, False, strCorpoMail, strErrore)

                If strErrore <> "" Then

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129357501679125907, strErrore)))
                    bInvioOK2 = False
                    InviaFileEmail = False
                    Exit Function

                End If

            End If

            InviaFileEmail = True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Returns True only after the merged PDF is saved and the send ID has been persisted through
    ''' Salva; every early exit leaves False. Row 0 of CTTESTATE is read throughout, so that table
    ''' must have at least one row.
    ''' </summary>
    Public Overridable Function GeneraPdf() As Boolean

        GeneraPdf = False

        Dim strIdInvio As String

        Dim strNomeBase As String = "BSCTGEST.pdf"

        Dim strNomeMasterP As String = ""
        Dim oFileStream As System.IO.FileStream = Nothing
        Dim fileContentBaseP() As Byte = Nothing

        Dim PagineP = New System.Collections.ArrayList

        Dim nPosBegin As Integer = 0
        Dim nPosEnd As Integer = 0
        Dim nPosTemp As Integer = 0
        Dim strCodice As String = ""
        Dim strTesto As String = ""

        Dim nByte As Integer = 0

        Dim dst() As Byte = Nothing

        Dim documentoPDF As PdfSharp.Pdf.PdfDocument = New PdfSharp.Pdf.PdfDocument

        Dim bIncrNum As Boolean = False
        Dim nVal As Integer = 0

        Try

            ' A blank output path falls back to oApp.AscDir.
            If strPercorsoFile.Trim = "" Then

                strPercorsoFile = oApp.AscDir

            End If

            If Not System.IO.Directory.Exists(strPercorsoFile) Then

                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132658040696176846, "Attenzione! Il percorso in cui creare il file (|" & strPercorsoFile & "|)" &
                            vbCrLf & "è inesistente: generazione file non possibile!")))
                GeneraPdf = False
                Exit Function

            End If

            ' Output folder is base path, a fixed subfolder, the converted company code and the
            ' ctt_annoimp year; CreateDirectory also creates any missing intermediate folders.
            Dim strPercorsoParticolare As String = strPercorsoFile & "\Comunicazioni_IVA_Trimestrali\" & ConvNomeCartella(strDittaCorrente) & "\" & NTSCInt(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_annoimp"))
            If Not System.IO.Directory.Exists(strPercorsoParticolare) Then

                System.IO.Directory.CreateDirectory(strPercorsoParticolare)

            End If

            'Se l'invio è già stato fatto, riuso lo stesso strIdInvio
            If NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_idinvio")).Trim = "" Then

                'Modifiche per nuovo ID Invio
                'faccio generare un nuovo ID invio vuoto
                If Not oCldGest.GetIdInvio(strDittaCorrente, strIdInvio) Then

                    GeneraPdf = False
                    Exit Function

                End If

                'Se il primo ID invio usato è valido e maggiore, proseguo da quello
                If strPrimoIdInvio.Trim <> "" AndAlso strPrimoIdInvio.Trim.Length = 5 Then

                    ' The override must be exactly five characters, each 0-9 (codes 48-57) or A-Z
                    ' (65-90); lowercase or any other character rejects it and the fetched ID is
                    ' kept.
                    Dim bValido As Boolean = True

                    For Each strCarattere As String In strPrimoIdInvio

                        nVal = Asc(strCarattere)

                        If (nVal < 48 OrElse nVal > 57) AndAlso (nVal < 65 OrElse nVal > 90) Then

                            bValido = False
                            Exit For

                        End If

                    Next

                    If bValido Then

                        ' Compared as strings, so the override wins only when it sorts after the
                        ' fetched ID.
                        If strPrimoIdInvio > strIdInvio Then

                            strIdInvio = strPrimoIdInvio

                        End If

                    End If

                End If

                'Alla fine del ciclo qui sotto, strIdInvio diventa quello da memorizzare nel file
                For nPosId As Integer = 4 To 1 Step -1

                    ' Increments like a counter with digits then letters, walking from index 4
                    ' down to index 1; the character at index 0 is never changed.
                    bIncrNum = False

                    nVal = Asc(strIdInvio.Substring(nPosId, 1))

                    ' 0-8 step up one, 9 becomes A, A-Y step up one letter, Z wraps to 0 and
                    ' carries left. Example: "0A19Z" ends in Z, which becomes 0; index 3 then
                    ' turns 9 into A, giving "0A1A0".
                    If nVal >= 48 And nVal <= 56 Then

                        strIdInvio = strIdInvio.Substring(0, nPosId) & Chr(nVal + 1) & strIdInvio.Substring(nPosId + 1)
                        bIncrNum = True

                    ElseIf nVal = 57 Then

                        strIdInvio = strIdInvio.Substring(0, nPosId) & "A" & strIdInvio.Substring(nPosId + 1)
                        bIncrNum = True

                    ElseIf nVal >= 65 And nVal <= 89 Then

                        strIdInvio = strIdInvio.Substring(0, nPosId) & Chr(nVal + 1) & strIdInvio.Substring(nPosId + 1)
                        bIncrNum = True

                    ElseIf nVal = 90 Then

                        strIdInvio = strIdInvio.Substring(0, nPosId) & "0" & strIdInvio.Substring(nPosId + 1)
                        bIncrNum = False

                    End If

                    If bIncrNum Then

                        Exit For

                    End If

                Next

                ' When indices 1-4 were all Z they all wrap to 0 and nothing was incremented, e.g.
                ' "0ZZZZ", so generation stops.
                If Not bIncrNum Then

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131366491815465504, "Raggiunto il numero massimo di ID invio: impossibile generare il file.")))
                    GeneraPdf = False
                    Exit Function

                End If

            Else

                ' A stored ID is reused as is, so regenerating for the same header yields the same
                ' file name.
                strIdInvio = NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_idinvio"))

            End If

            ' Name is "IT" plus the fiscal code, or the VAT number when the fiscal code is blank,
            ' then "_LI_", the ID and ".pdf"; IIf returns Object, hence ToString.
            strNomeFile = strPercorsoParticolare & "\" _
                & "IT" & IIf(NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_codfis")).Trim <> "", _
                             NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_codfis")).Trim, _
                             NTSCStr(dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_pariva")).Trim).ToString & "_LI_" & strIdInvio & ".pdf"

            If System.IO.File.Exists(strNomeFile) Then

                Dim evntSiNo As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 131366491910565504, "Il file '|" & strNomeFile & "|'" & _
                            vbCrLf & "esiste già, quindi verrà sostituito." & _
                            vbCrLf & "Proseguire?"))
                ThrowRemoteEvent(evntSiNo)

                ' Only an explicit "NO" aborts; any other answer goes on to delete the old file.
                If evntSiNo.RetValue = "NO" Then

                    GeneraPdf = False
                    Exit Function

                End If

                ' A file that cannot be deleted, e.g. one held open elsewhere, aborts with a
                ' message instead of reaching the outer handler.
                Try

                    Kill(strNomeFile)

                Catch ex As Exception

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130680514806990696, "Attenzione!" & _
                                vbCrLf & "Non è stato possibile cancellare il file '|" & strNomeFile & "|' avente nome uguale a quello che dovrebbe essere creato." & _
                                vbCrLf & "Probabilmente il file è in uso." & _
                                vbCrLf & "Elaborazione interrotta.")))

                    GeneraPdf = False

                    Exit Function

                End Try

            End If

            '*** PRIMA PAGINA DEL DOCUMENTO

            strNomeMasterP = strNomeFile.Substring(0, strNomeFile.Length - 4) & "_Testata.pdf"

            ' Template by nAnno: 2024 and later use _24, 2018-2023 use _18, earlier years the base
            ' file. The temporary page name replaces the final four characters ".pdf" with
            ' "_Testata.pdf".
            If nAnno >= 2024 Then

                strNomeBase = oApp.RptDir & "\\BSCTGEST_24.pdf"

            ElseIf nAnno >= 2018 Then

                strNomeBase = oApp.RptDir & "\\BSCTGEST_18.pdf"

            Else

                strNomeBase = oApp.RptDir & "\\BSCTGEST.pdf"

            End If

            oFileStream = New System.IO.FileStream(strNomeBase, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            ReDim fileContentBaseP(0 To CInt(oFileStream.Length))

            oFileStream.Read(fileContentBaseP, 0, CInt(oFileStream.Length))

            oFileStream.Close()

            ' Looks for a "C" followed by three ASCII digits; stopping at Length-4 keeps the
            ' look-ahead to nPosBegin+3 inside the array.
            For nPosBegin = 0 To fileContentBaseP.Length - 4

                If ChrW(fileContentBaseP(nPosBegin)) = "C" Then

                    '                                                   Numero(0-9)                           Numero(0-9)                                     Numero(0-9)
                    If (Asc(ChrW(fileContentBaseP(nPosBegin + 3))) > 47 And Asc(ChrW(fileContentBaseP(nPosBegin + 3))) < 58) And (Asc(ChrW(fileContentBaseP(nPosBegin + 2))) > 47 And Asc(ChrW(fileContentBaseP(nPosBegin + 2))) < 58) And (Asc(ChrW(fileContentBaseP(nPosBegin + 1))) > 47 And Asc(ChrW(fileContentBaseP(nPosBegin + 1))) < 58) Then

                        nPosTemp = nPosBegin

                        strCodice = ""

                        ' The placeholder runs up to the next ")" byte, and nPosEnd-nPosBegin is
                        ' its field width. Example: "C005", three spaces, then ")" gives the code
                        ' "C005" after trimming and a width of 7.
                        Do While Not (ChrW(fileContentBaseP(nPosTemp)) = ")")

                            strCodice = strCodice & ChrW(fileContentBaseP(nPosTemp))

                            nPosTemp = nPosTemp + 1

                        Loop

                        nPosEnd = nPosTemp

                        If strCodice.Length > 4 Then
                            strCodice = strCodice.Substring(0, 4)
                        End If

                        ' The replacement is exactly the field width, so overwriting from
                        ' nPosBegin leaves every later byte offset unchanged, which the PDF
                        ' cross-reference table depends on.
                        strTesto = GeneraPdf_SostituisciTesto_Testata(strCodice, nPosEnd - nPosBegin, dsShared.Tables("CTTESTATE").Rows(0))

                        ' ASCII encoding maps each non-ASCII character to one "?" byte, so the
                        ' byte count still equals the field width.
                        dst = System.Text.Encoding.ASCII.GetBytes(strTesto.ToCharArray)

                        For nByte = 0 To dst.Length - 1

                            fileContentBaseP(nPosBegin + nByte) = dst(nByte)

                        Next

                    End If

                End If

            Next

            PagineP.Add(strNomeMasterP)

            ' CreateNew throws if a temporary page with this name already exists; the outer
            ' handler then receives it.
            oFileStream = New System.IO.FileStream(strNomeMasterP, System.IO.FileMode.CreateNew)

            oFileStream.Write(fileContentBaseP, 0, fileContentBaseP.Length)

            oFileStream.Flush()

            oFileStream.Close()

            '*** SECONDA PAGINA

            For i As Integer = 0 To dsShared.Tables("CTRIGHE").Rows.Count - 1

                ' One temporary page per CTRIGHE row, named _Righe1.pdf, _Righe2.pdf and so on,
                ' each filled from its own row; with no rows the output holds only the header
                ' page.
                strNomeMasterP = strNomeFile.Substring(0, strNomeFile.Length - 4) & "_Righe" & NTSCStr(i + 1) & ".pdf"

                ' Uses the same year thresholds as the header, with the row template.
                If nAnno >= 2024 Then

                    strNomeBase = oApp.RptDir & "\\BSCTGEST1_24.pdf"

                ElseIf nAnno >= 2018 Then

                    strNomeBase = oApp.RptDir & "\\BSCTGEST1_18.pdf"

                Else

                    strNomeBase = oApp.RptDir & "\\BSCTGEST1.pdf"

                End If

                oFileStream = New System.IO.FileStream(strNomeBase, System.IO.FileMode.Open, System.IO.FileAccess.Read)

                ReDim fileContentBaseP(0 To CInt(oFileStream.Length))

                oFileStream.Read(fileContentBaseP, 0, CInt(oFileStream.Length))

                oFileStream.Close()

                For nPosBegin = 0 To fileContentBaseP.Length - 4

                    If ChrW(fileContentBaseP(nPosBegin)) = "C" Then

                        '                                                   Numero(0-9)                           Numero(0-9)                                     Numero(0-9)
                        If (Asc(ChrW(fileContentBaseP(nPosBegin + 3))) > 47 And Asc(ChrW(fileContentBaseP(nPosBegin + 3))) < 58) And (Asc(ChrW(fileContentBaseP(nPosBegin + 2))) > 47 And Asc(ChrW(fileContentBaseP(nPosBegin + 2))) < 58) And (Asc(ChrW(fileContentBaseP(nPosBegin + 1))) > 47 And Asc(ChrW(fileContentBaseP(nPosBegin + 1))) < 58) Then

                            nPosTemp = nPosBegin

                            strCodice = ""

                            Do While Not (ChrW(fileContentBaseP(nPosTemp)) = ")")

                                strCodice = strCodice & ChrW(fileContentBaseP(nPosTemp))

                                nPosTemp = nPosTemp + 1

                            Loop

                            nPosEnd = nPosTemp

                            If strCodice.Length > 4 Then
                                strCodice = strCodice.Substring(0, 4)
                            End If

                            ' Same fixed-width rule as the header, but codes are resolved against
                            ' row i by the body routine.
                            strTesto = GeneraPdf_SostituisciTestoCorpo(strCodice, nPosEnd - nPosBegin, dsShared.Tables("CTRIGHE").Rows(i))

                            dst = System.Text.Encoding.ASCII.GetBytes(strTesto.ToCharArray)

                            For nByte = 0 To dst.Length - 1

                                fileContentBaseP(nPosBegin + nByte) = dst(nByte)

                            Next

                        End If

                    End If

                Next

                PagineP.Add(strNomeMasterP)

                oFileStream = New System.IO.FileStream(strNomeMasterP, System.IO.FileMode.CreateNew)

                oFileStream.Write(fileContentBaseP, 0, fileContentBaseP.Length)

                oFileStream.Flush()

                oFileStream.Close()

            Next

            Dim documentoPagina As PdfSharp.Pdf.PdfDocument

            ' Pages are merged in list order, header first and then rows in order; Import mode is
            ' needed to copy pages into another document.
            For nFile As Integer = 0 To PagineP.Count - 1

                documentoPagina = PdfSharp.Pdf.IO.PdfReader.Open(PagineP.Item(nFile).ToString, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)

                For nPagina As Integer = 0 To documentoPagina.PageCount - 1

                    documentoPDF.AddPage(documentoPagina.Pages(nPagina))

                Next

                documentoPagina = Nothing

            Next

            ' Save is retried until it succeeds; each IOException shows a message asking the user
            ' to close the program holding the file, while other exceptions leave the loop for the
            ' outer handler.
            Do

                Try

                    documentoPDF.Save(strNomeFile)

                    Exit Do

                Catch ex As System.IO.IOException

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130686559650521797, "Attenzione!" & vbCrLf & ex.Message &
                                vbCrLf & "Chiudere Adobe Acrobat o altro programma che apre il file PDF e riprovare.")))

                End Try

            Loop

            documentoPDF.Close()
            documentoPDF = Nothing

            ' With bProteggiPDF set, the saved file is passed to PdfIncludeAnnotation.
            If bProteggiPDF Then

                CLN__STD.PdfIncludeAnnotation(strNomeFile)

            End If

            ' Temporary pages are removed only after the merged file has been saved.
            For nFile As Integer = 0 To PagineP.Count - 1

                System.IO.File.Delete(PagineP.Item(nFile).ToString)

            Next

            ' Writing the ID back makes later runs take the reuse branch. If Salva fails, False is
            ' returned although the PDF already exists on disk.
            dsShared.Tables("CTTESTATE").Rows(0).Item("ctt_idinvio") = strIdInvio

            If Not Salva(False) Then

                GeneraPdf = False
                Exit Function

            End If

            ' Cleared because Salva has just stored the header.
            Me.bTestataHasChanges = False

            GeneraPdf = True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Returns a string of exactly nLen characters for a placeholder code from header row dtrT. The
    ''' default is all spaces, so C010, C014 and any unknown code blank the field.
    ''' </summary>
    Public Overridable Function GeneraPdf_SostituisciTesto_Testata(ByVal strBookmark As String, ByVal nLen As Integer, ByRef dtrT As DataRow) As String

        GeneraPdf_SostituisciTesto_Testata = "".PadLeft(nLen)

        Dim strOut As String = ""

        Try

            With dtrT

                Select Case strBookmark

                    Case "C001"

                        ' Codes and identifiers go through AggiungiSpazi and are upper-cased;
                        ' blank optional fields below yield "" and end up as spaces.
                        strOut = AggiungiSpazi(CLN__STD.NTSCStr(.Item("ctt_codfis"))).ToUpper

                    Case "C002"

                        strOut = AggiungiSpazi(CLN__STD.NTSCStr(.Item("ctt_annoimp")))

                    Case "C003"

                        strOut = AggiungiSpazi(CLN__STD.NTSCStr(.Item("ctt_pariva"))).ToUpper

                    Case "C004"

                        strOut = NTSCStr(IIf(CLN__STD.NTSCStr(.Item("ctt_parivacontroll")).Trim <> "", AggiungiSpazi(NTSCStr(.Item("ctt_parivacontroll"))), "")).ToUpper

                    Case "C005"

                        ' Month is zero-padded to two digits, e.g. 3 gives "03"; zero leaves the
                        ' field blank.
                        strOut = NTSCStr(IIf(CLN__STD.NTSCInt(.Item("ctt_ultmese")) <> 0, AggiungiSpazi(Microsoft.VisualBasic.Right("0" & NTSCStr(.Item("ctt_ultmese")), 2)), ""))

                    Case "C006"

                        ' A group settlement flag of "S" prints "1"; anything else prints nothing.
                        strOut = NTSCStr(IIf(CLN__STD.NTSCStr(.Item("ctt_liqgruppo")) = "S", 1, ""))

                    Case "C007"

                        strOut = NTSCStr(IIf(CLN__STD.NTSCStr(.Item("ctt_codfisdich")).Trim <> "", AggiungiSpazi(NTSCStr(.Item("ctt_codfisdich"))), "")).ToUpper

                    Case "C008"

                        ' Zero prints nothing, so an unset charge code leaves the field blank.
                        strOut = NTSCStr(IIf(CLN__STD.NTSCInt(.Item("ctt_codcarica")) <> 0, NTSCInt(.Item("ctt_codcarica")), ""))

                    Case "C009"

                        strOut = NTSCStr(IIf(CLN__STD.NTSCStr(.Item("ctt_codfissoc")).Trim <> "", AggiungiSpazi(NTSCStr(.Item("ctt_codfissoc"))), "")).ToUpper

                    Case "C010"

                    Case "C011"

                        strOut = NTSCStr(IIf(CLN__STD.NTSCStr(.Item("ctt_codfisinter")).Trim <> "", AggiungiSpazi(NTSCStr(.Item("ctt_codfisinter"))), "")).ToUpper

                    Case "C012"

                        ' Same zero-means-blank rule for the amount.
                        strOut = NTSCStr(IIf(CLN__STD.NTSCInt(.Item("ctt_imppres")) <> 0, CLN__STD.NTSCInt(.Item("ctt_imppres")), ""))

                    Case "C013"

                        ' Date printed as day, month and year separated by spaces, with day and
                        ' month zero-padded, e.g. day 5 and month 3 give "05 03 " followed by the
                        ' year.
                        strOut = NTSCStr(IIf(CLN__STD.NTSCStr(.Item("ctt_dataimp")).Trim <> "", NTSCStr(Microsoft.VisualBasic.Right("0" & NTSCDate(.Item("ctt_dataimp")).Day, 2) & " " & Microsoft.VisualBasic.Right("0" & NTSCDate(.Item("ctt_dataimp")).Month, 2) & " " & NTSCDate(.Item("ctt_dataimp")).Year), ""))

                    Case "C014"

                End Select

            End With

            ' Pads with spaces to nLen and then cuts to nLen: "ABC" with nLen 6 gives "ABC   ",
            ' while a value longer than nLen is truncated.
            GeneraPdf_SostituisciTesto_Testata = Microsoft.VisualBasic.Left(strOut & "".PadLeft(nLen - Microsoft.VisualBasic.Len(Microsoft.VisualBasic.Left(strOut, nLen))), nLen)

        Catch ex As Exception
            ' After an error the all-space default of length nLen is returned, so the template
            ' layout stays intact.
            CLN__STD.GestErr(ex, Me, "")

        End Try


    End Function

End Class
