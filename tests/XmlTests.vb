Imports System.IO.Compression
Imports System.Xml

''' <summary>Genera XML - FRMCTFILE, GeneraXml (ID invio, overwrite question), the zip, the e-mail.</summary>
Public Class XmlTests
    ''' <summary>
    ''' This is the namespace of the generated file. The XPath queries bind it to the prefix iv.
    ''' </summary>
    Private Const IVP As String = "urn:www.agenziaentrate.gov.it:specificheTecniche:sco:ivp"

    ''' <summary>A saved demo communication (2024, monthly, first quarter); bAzzeraId clears the stored ID invio first.</summary>
    Private Shared Function Comunicazione(ByVal amb As Ambiente, Optional ByVal bAzzeraId As Boolean = False) As CLECTGEST
        Dim ent As CLECTGEST = amb.Entita()
        Dim strErr As String = ""
        Assert.True(ent.EsistonoTabelle(strErr), strErr)
        If bAzzeraId Then amb.Esegui("UPDATE cttestate SET ctt_idinvio = '' WHERE codditt = 'DEMO'")
        Assert.True(amb.NuovaComunicazione(ent, New DataSet, 2024, "M", 1), String.Join(vbLf, amb.Messaggi))
        Return ent
    End Function

    ''' <summary>
    ''' This is the folder under AscDir where files for company DEMO and year 2024 are written. The
    ''' tests read their results from here.
    ''' </summary>
    Private Shared Function CartellaAnno(ByVal amb As Ambiente) As String
        Return Path.Combine(amb.oApp.AscDir, "Comunicazioni_IVA_Trimestrali", "DEMO", "2024")
    End Function

    <Fact>
    Public Sub WritesIvpFileAsksBeforeOverwritingAndNumbersTheNextOne()
        Dim amb As New Ambiente
        ' With the ID cleared, the first generation gets ID 00001, which also ends the file name.
        Dim ent As CLECTGEST = Comunicazione(amb, True)
        Assert.True(ent.GeneraXml(), String.Join(vbLf, amb.Messaggi))
        Dim strFile As String = Path.Combine(CartellaAnno(amb), "IT01234567897_LI_00001.xml")
        Dim x As New XmlDocument
        x.Load(strFile)
        Dim ns As New XmlNamespaceManager(x.NameTable)
        ns.AddNamespace("iv", IVP)
        Assert.Equal("IVP18", x.SelectSingleNode("//iv:Intestazione/iv:CodiceFornitura", ns).InnerText)
        Assert.Equal("01234567897", x.SelectSingleNode("//iv:Frontespizio/iv:CodiceFiscale", ns).InnerText)
        Dim righe As DataTable = ent.dsShared.Tables("CTRIGHE")
        Dim moduli As XmlNodeList = x.SelectNodes("//iv:DatiContabili/iv:Modulo", ns)
        ' There is one Modulo per CTRIGHE row, in the same order. Each "element|column" pair is
        ' split on "|" to compare the element's text with the row's column.
        Assert.Equal(righe.Rows.Count, moduli.Count)
        ' Amounts are written with a comma decimal separator and two decimals.
        Assert.Equal("15000,00", moduli(0).SelectSingleNode("iv:TotaleOperazioniAttive", ns).InnerText)
        For i As Integer = 0 To righe.Rows.Count - 1
            For Each c In {"TotaleOperazioniAttive|ctr_totoperatt", "TotaleOperazioniPassive|ctr_totoperpass", "IvaEsigibile|ctr_ivaesig", "IvaDetratta|ctr_ivadetr"}
                Assert.Equal(CDec(righe.Rows(i)(c.Split("|"c)(1))), Decimal.Parse(moduli(i).SelectSingleNode("iv:" & c.Split("|"c)(0), ns).InnerText))
            Next
        Next
        Dim strChiave As String = " FROM cttestate WHERE codditt = 'DEMO' AND ctt_annoimp = 2024 AND ctt_progr = " & ent.nProgr
        ' The ID and file name are stored back in cttestate for this communication's key.
        Assert.Equal("00001", amb.Valore("SELECT ctt_idinvio" & strChiave))
        Assert.EndsWith("IT01234567897_LI_00001.xml", CStr(amb.Valore("SELECT ctt_nomefile" & strChiave)))

        ' Again: "no" to the overwrite question stops, "yes" writes the same file (same ID).
        File.WriteAllText(strFile, "")
        amb.Risposte.Enqueue(MsgBoxResult.No)
        Assert.False(ent.GeneraXml())
        Assert.Equal("", File.ReadAllText(strFile))
        Assert.True(ent.GeneraXml())
        ' The overwrite question was asked on both calls.
        Assert.Equal(2, amb.Messaggi.Where(Function(m) m.Contains("esiste già")).Count)
        Assert.Single(Directory.GetFiles(CartellaAnno(amb)))
        x.Load(strFile)

        ' A second communication, whose ID is not cleared, gets the next ID, 00002.
        Dim ent2 As CLECTGEST = Comunicazione(amb)
        Assert.True(ent2.GeneraXml())
        Assert.True(File.Exists(Path.Combine(CartellaAnno(amb), "IT01234567897_LI_00002.xml")))
    End Sub

    ''' <summary>
    ''' PrimoIdInvio sets the first ID, which then advances through digits and capital letters with
    ''' carry: 00A09 gives 00A0A and 0000Z gives 00010. A lowercase value is not used, and numbering
    ''' starts at 00001. 0ZZZZ is refused as the maximum, and a nonexistent PercorsoFile is refused
    ''' too.
    ''' </summary>
    <Theory>
    <InlineData("PrimoIdInvio", "00A09", "00A0A", "")>
    <InlineData("PrimoIdInvio", "0000Z", "00010", "")>
    <InlineData("PrimoIdInvio", "00a09", "00001", "")>
    <InlineData("PrimoIdInvio", "0ZZZZ", Nothing, "numero massimo di ID invio")>
    <InlineData("PercorsoFile", "/sytavan_inesistente", Nothing, "inesistente")>
    Public Sub OptionsGiveTheIdInvioOrRefuse(ByVal strOpzione As String, ByVal strValore As String, ByVal strId As String, ByVal strMsg As String)
        Dim amb As New Ambiente
        amb.oMenu.SaveSettingBus("BSCTGEST", "OPZIONI", ".", strOpzione, strValore, " ", "", "", "")
        Dim ent As CLECTGEST = Comunicazione(amb, True)
        ' GeneraXml returns True exactly when an ID is expected. The stored ID, trimmed, is empty
        ' on refusal.
        Assert.Equal(strId IsNot Nothing, ent.GeneraXml())
        Assert.Equal(If(strId, ""), CStr(ent.dsShared.Tables("CTTESTATE").Rows(0)("ctt_idinvio")).Trim)
        If strId Is Nothing Then
            Assert.Contains(amb.Messaggi, Function(m) m.Contains(strMsg))
            ' After a refusal, no file is left in the year folder.
            Assert.False(Directory.Exists(CartellaAnno(amb)) AndAlso Directory.GetFiles(CartellaAnno(amb)).Length > 0)
        End If
    End Sub

    <Fact>
    Public Sub CompressedFileIsMailedToBothAddresses()
        Dim amb As New Ambiente
        Dim ent As CLECTGEST = Comunicazione(amb)
        ' The test turns on compression, both addresses and the PDF attachment before generating.
        ent.bComprimiXml = True
        ent.strIndirEmail = "primo@example.it"
        ent.strIndirEmail2 = "secondo@example.it"
        ent.bAllegaPDF = True
        Assert.True(ent.GeneraXml(), String.Join(vbLf, amb.Messaggi))
        ' After compressing, only the zip remains: no xml file and no subfolder. The zip holds a
        ' single entry named like the zip with .xml.
        Assert.Empty(Directory.GetFiles(CartellaAnno(amb), "*.xml"))
        Assert.Empty(Directory.GetDirectories(CartellaAnno(amb)))
        Dim strZip As String = Assert.Single(Directory.GetFiles(CartellaAnno(amb), "*.zip"))
        Using z As ZipArchive = ZipFile.OpenRead(strZip)
            Assert.Equal(Path.GetFileNameWithoutExtension(strZip) & ".xml", Assert.Single(z.Entries).FullName)
        End Using
        Assert.True(ent.bInvioOK1 AndAlso ent.bInvioOK2)
        ' Mails land as .eml files in the mail folder under amb.Cartella. Each address must
        ' receive exactly one mail carrying the zip.
        Dim mail As String() = Directory.GetFiles(Path.Combine(amb.Cartella, "mail"), "*.eml").Select(Function(f) File.ReadAllText(f)).ToArray
        Assert.Equal(2, mail.Length)
        For Each strDest In {"primo@example.it", "secondo@example.it"}
            Dim m As String = Assert.Single(mail, Function(t) t.Contains("To: " & strDest))
            Assert.Contains("filename=" & Path.GetFileName(strZip), m)
            ' The PDF goes along when GeneraPdf makes it (it needs the report templates in RptDir).
            Assert.Equal(ent.bPDFOK, m.Contains(".pdf"))
        Next
    End Sub

    <Fact>
    Public Sub FileDialogRefusesSendingWithoutAddressAndHandsChoicesOnConfirm()
        Dim amb As New Ambiente
        Dim ent As CLECTGEST = amb.Entita()
        Using fr As New FRMCTFILE
            fr.Init(amb.oMenu, Nothing)
            fr.InitEntity(ent)
            fr.Show()
            ' The controls shown are the ones the form's fields and handlers hold, built once.
            Assert.Same(fr.cmdConferma, Assert.Single(fr.Controls.Find("cmdConferma", True)))
            ' Confirming a send with only the second address filled is refused. The form stays
            ' open and bAnnullato stays True.
            fr.ckInvia.Checked = True
            fr.ckComprimi.Checked = True
            fr.edIndir2.Text = "secondo@example.it"
            fr.cmdConferma.PerformClick()
            Assert.Contains(amb.Messaggi, Function(m) m.Contains("necessario indicare l'indirizzo email"))
            Assert.True(fr.Visible AndAlso fr.bAnnullato)
            fr.edIndir.Text = "primo@example.it"
            fr.ckInviaPdf.Checked = True
            ' Once the first address is filled, confirming closes the form, clears bAnnullato and
            ' copies the choices to the entity.
            fr.cmdConferma.PerformClick()
            Assert.False(fr.Visible OrElse fr.bAnnullato)
        End Using
        Assert.Equal({"primo@example.it", "secondo@example.it"}, {ent.strIndirEmail, ent.strIndirEmail2})
        Assert.True(ent.bAllegaPDF AndAlso ent.bComprimiXml)

        Using fr As New FRMCTFILE
            fr.Init(amb.oMenu, Nothing)
            fr.InitEntity(ent)
            fr.Show()
            fr.ckInvia.Checked = True
            fr.edIndir.Text = "primo@example.it"
            fr.ckComprimi.Checked = True
            ' Annulla leaves bAnnullato True. The entity's address becomes empty and its PDF and
            ' compression flags turn off, replacing the values set by the first dialog.
            fr.cmdAnnulla.PerformClick()
            Assert.True(fr.bAnnullato)
        End Using
        Assert.Equal("", ent.strIndirEmail)
        Assert.False(ent.bAllegaPDF OrElse ent.bComprimiXml)
    End Sub

    ''' <summary>The user's path: Apri and Genera XML on the main window, the dialogs answered as they open.</summary>
    <Fact>
    Public Sub MainWindowReportsFailedSendThenSentMailAndOffersTheFolder()
        Dim amb As New Ambiente
        Dim nProgr As Integer = Comunicazione(amb).nProgr
        ' With MailPickupDir empty and SmtpPort set to 1, the first send fails, as the result
        ' message checked below shows.
        amb.oApp.Settings("MailPickupDir") = ""
        amb.oApp.Settings("SmtpPort") = "1"
        amb.oApp.Settings("Opener") = "true"
        ' Every 50 ms the timer answers whichever dialog is visible. The open dialog receives the
        ' progressive number and year, and the file dialog receives sending and both addresses.
        ' This lets the toolbar clicks, which wait on these dialogs, complete.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList
                                   If TypeOf f Is FRMCTAPRI Then
                                       CType(f, FRMCTAPRI).edProgr.Text = nProgr.ToString
                                       CType(f, FRMCTAPRI).edAnno.Text = "2024"
                                       CType(f, FRMCTAPRI).cmdConferma.PerformClick()
                                   ElseIf TypeOf f Is FRMCTFILE Then
                                       CType(f, FRMCTFILE).ckInvia.Checked = True
                                       CType(f, FRMCTFILE).edIndir.Text = "primo@example.it"
                                       CType(f, FRMCTFILE).edIndir2.Text = "secondo@example.it"
                                       CType(f, FRMCTFILE).cmdConferma.PerformClick()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            Using f As New FRMCTGEST
                Assert.True(f.Init(amb.oMenu, Nothing, "DEMO"))
                f.Show()
                f.tlbApri.PerformClick()
                amb.Messaggi.Clear()
                amb.Risposte.Enqueue(MsgBoxResult.No)
                f.tlbGeneraXml.PerformClick()
                ' There is exactly one result message. It reports the file as generated and names
                ' each address the send failed for.
                Dim strEsito As String = amb.Messaggi.Single(Function(m) m.Contains("generato correttamente"))
                For Each strDest In {"primo@example.it", "secondo@example.it"}
                    Assert.Contains("Non è stato però possibile inviare il file xml via e-mail all'indirizzo '" & strDest & "'", strEsito)
                Next
                ' After generation the definitive-flag box is enabled, and the file name field
                ' shows the xml file.
                Assert.True(f.ckCtt_prodef.Enabled)
                Assert.EndsWith(".xml", f.edCtt_nomefile.Text)

                ' Pointing MailPickupDir at the mail folder lets the second send succeed. The file
                ' now exists, so the overwrite question is asked once.
                amb.oApp.Settings("MailPickupDir") = Path.Combine(amb.Cartella, "mail")
                amb.Messaggi.Clear()
                f.tlbGeneraXml.PerformClick()
                Assert.Single(amb.Messaggi.Where(Function(m) m.Contains("esiste già")))
                strEsito = amb.Messaggi.Single(Function(m) m.Contains("generato correttamente"))
                For Each strDest In {"primo@example.it", "secondo@example.it"}
                    Assert.Contains("Il file xml è stato inviato correttamente all'indirizzo e-mail '" & strDest & "'", strEsito)
                Next
                Assert.Contains(amb.Messaggi, Function(m) m.StartsWith("Desideri aprire la cartella"))
                ' Two mails, one per address, plus a check that no exception text reached the
                ' messages.
                Assert.Equal(2, Directory.GetFiles(Path.Combine(amb.Cartella, "mail"), "*.eml").Length)
                Assert.Empty(amb.Messaggi.Where(Function(m) m.Contains("Exception") OrElse m.Contains("  at ")))
            End Using
        Finally
            ' The Finally block disposes the timer so it stops answering forms once the test ends.
            t.Dispose()
        End Try
    End Sub
End Class
