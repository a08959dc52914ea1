Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

''' <summary>Genera PDF - the templates in RptDir filled in place and merged with PDFsharp.</summary>
Public Class PdfTests
    ''' <summary>
    ''' Decodes the page's first content stream, unfiltered, as ASCII, so that tests can search it
    ''' for the PDF string literals written into the templates, such as "(2 0 2 4)".
    ''' </summary>
    Private Shared Function TestoPagina(ByVal p As PdfPage) As String
        Return System.Text.Encoding.ASCII.GetString(p.Contents.Elements.GetDictionary(0).Stream.UnfilteredValue)
    End Function

    <Fact>
    Public Sub MergesHeaderAndOnePagePerRowProtectedAndKeepsTheId()
        Dim amb As New Ambiente
        Dim ent As CLECTGEST = amb.Entita()
        Dim ds As New DataSet
        Assert.True(amb.NuovaComunicazione(ent, ds, 2024, "M", 1), String.Join(vbLf, amb.Messaggi))
        ' Protection is set after the rows are built but before GeneraPdf, which is the call that
        ' applies it.
        ent.bProteggiPDF = True

        Assert.True(ent.GeneraPdf(), String.Join(vbLf, amb.Messaggi))

        Dim strId As String = CStr(amb.Valore("SELECT ctt_idinvio FROM cttestate WHERE codditt = 'DEMO' AND ctt_annoimp = 2024 AND ctt_progr = " & ent.nProgr))
        ' The send id is stored on the header by GeneraPdf and is five characters once trimmed.
        Assert.Equal(5, strId.Trim.Length)
        Dim strCartella As String = Path.Combine(amb.oApp.AscDir, "Comunicazioni_IVA_Trimestrali", "DEMO", "2024")
        ' Backslashes are turned into "/" so that the file name the entity builds can be compared
        ' with Path.Combine on this platform.
        Assert.Equal(Path.Combine(strCartella, "IT01234567897_LI_" & strId & ".pdf"), ent.strNomeFile.Replace("\", "/"))
        ' The page files are gone: only the merged PDF is left.
        Assert.Equal({Path.GetFileName(ent.strNomeFile)}, Directory.GetFiles(strCartella).Select(Function(f) Path.GetFileName(f)))

        Using doc As PdfDocument = PdfReader.Open(ent.strNomeFile, PdfDocumentOpenMode.Import)
            ' One header page plus one page for each row.
            Assert.Equal(1 + ds.Tables("CTRIGHE").Rows.Count, doc.PageCount)
            Dim strTestata As String = TestoPagina(doc.Pages(0))
            ' Inside a PDF literal string, a backslash escapes a parenthesis that belongs to the
            ' text.
            Assert.Contains("(modello 2024\)", strTestata)
            Assert.Contains("(0 1 2 3 4 5 6 7 8 9 7          )", strTestata)
            Assert.Contains("(2 0 2 4)", strTestata)
            ' The first row page shows the amount with its two cents digits spaced out.
            Assert.Contains(" 15000 0 0)", TestoPagina(doc.Pages(1)))
            Assert.False(doc.SecuritySettings.PermitModifyDocument)
        End Using
    End Sub

    ''' <summary>The user's path: Apri and Genera PDF on the main window; a second run asks before replacing the file.</summary>
    <Fact>
    Public Sub MainWindowGeneratesThenAsksOnceBeforeReplacing()
        Dim amb As New Ambiente
        Dim ent As CLECTGEST = amb.Entita()
        ' A first-quarter quarterly communication is stored first; the DataSet is discarded
        ' because the window reopens it through Apri.
        Assert.True(amb.NuovaComunicazione(ent, New DataSet, 2024, "T", 1), String.Join(vbLf, amb.Messaggi))
        Ambiente.AlDialogo(Of FRMCTAPRI)(Sub(fa)
                                              fa.edAnno.Text = "2024"
                                              fa.edProgr.Text = ent.nProgr.ToString
                                              fa.cmdConferma.PerformClick()
                                          End Sub)
        Using f As FRMCTGEST = amb.Finestra()
            f.tlbApri.PerformClick()
            ' Earlier messages are cleared so that only the ones from Genera PDF are checked.
            amb.Messaggi.Clear()
            amb.Risposte.Enqueue(MsgBoxResult.No)
            f.tlbGeneraPdf.PerformClick()
            Dim strFile As String = f.oCleGest.strNomeFile
            Assert.Contains("File " & strFile & vbCrLf & "generato correttamente.", amb.Messaggi)
            Assert.Equal("Desideri aprire la cartella in cui è stato generato il file PDF?", amb.Messaggi.Last)
            Dim dOra As Date = File.GetLastWriteTimeUtc(strFile)

            amb.Messaggi.Clear()
            ' This No answers the question about replacing the existing file; since it is the only
            ' message, the folder question is not asked on this path.
            amb.Risposte.Enqueue(MsgBoxResult.No)
            f.tlbGeneraPdf.PerformClick()
            Assert.Contains("esiste già", Assert.Single(amb.Messaggi))
            ' An unchanged write time shows that answering No left the earlier PDF in place.
            Assert.Equal(dOra, File.GetLastWriteTimeUtc(strFile))
        End Using
    End Sub

    <Fact>
    Public Sub PlaceholdersAreFilledToTheirWidth()
        Dim amb As New Ambiente
        Dim ent As CLECTGEST = amb.Entita()
        Dim ds As New DataSet
        Assert.True(amb.NuovaComunicazione(ent, ds, 2024, "M", 1, False), String.Join(vbLf, amb.Messaggi))
        Dim t As DataRow = ds.Tables("CTTESTATE").Rows(0)
        Dim r As DataRow = ds.Tables("CTRIGHE").Rows(0)
        ' The row and header values are overwritten to reach the cases under test: decimals, a
        ' negative value, zero, and a zero month field.
        r("ctr_totoperatt") = 1234.56D
        r("ctr_ivadovuta") = -12.5D
        r("ctr_ivacred") = 0D
        r("ctr_mese") = 3
        r("ctr_trimestre") = 0
        t("ctt_ultmese") = 0
        t("ctt_dataimp") = New Date(2024, 3, 5)

        ' Amounts: right-aligned, integer part then the two cents digits spaced.
        Assert.Equal("      1234 5 6", ent.GeneraPdf_SostituisciTestoCorpo("C007", 14, r))
        ' For -12.5 at width 10, the sign and a space come first, giving "- 12 5 0" (8 characters)
        ' with 2 blanks on the left.
        Assert.Equal("  - 12 5 0", ent.GeneraPdf_SostituisciTestoCorpo("C011", 10, r))
        ' A zero amount still prints its digits, unlike zero codes, which print only blanks.
        Assert.Equal("     0 0 0", ent.GeneraPdf_SostituisciTestoCorpo("C012", 10, r))
        ' At width 6, "1234 5 6" is cut from the left and only its rightmost 6 characters are
        ' kept.
        Assert.Equal("34 5 6", ent.GeneraPdf_SostituisciTestoCorpo("C007", 6, r))
        ' Codes: left-aligned, spaced, cut or padded to the width; zero gives blanks.
        Assert.Equal("0 3 ", ent.GeneraPdf_SostituisciTestoCorpo("C003", 4, r))
        Assert.Equal("    ", ent.GeneraPdf_SostituisciTestoCorpo("C004", 4, r))
        Assert.Equal("0 1 2", ent.GeneraPdf_SostituisciTestoCorpo("C001", 5, r))
        Assert.Equal("    ", ent.GeneraPdf_SostituisciTesto_Testata("C005", 4, t))
        ' The import date comes out as day, month and year separated by spaces, padded on the
        ' right to width 12.
        Assert.Equal("05 03 2024  ", ent.GeneraPdf_SostituisciTesto_Testata("C013", 12, t))
        Assert.Equal("0 1 2 3 4 5 6 7 8 9 7         ", ent.GeneraPdf_SostituisciTesto_Testata("C003", 30, t))
        Assert.Equal("    ", ent.GeneraPdf_SostituisciTesto_Testata("C010", 4, t))
    End Sub
End Class
