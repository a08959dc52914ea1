''' <summary>A new communication from the VAT settlements.</summary>
Public Class NuovaTests
    <Fact>
    Public Sub NuovoFromTheMainWindowFillsGridsAndSalvaStoresThem()
        ' Walks the user's whole path from tlbNuovo to tlbSalva, then reads the stored rows back
        ' from the database to show that the grid's content is what Salva wrote.
        Dim amb As New Ambiente
        Using f As FRMCTGEST = amb.Finestra()
            ' The dialog's handler has to be registered before tlbNuovo is clicked, because that
            ' click is what shows FRMCTNUOV and the handler must already be in place to act on it.
            AlNuovo("M", "Primo trimestre", Function(d) d.ck1Trim)
            f.tlbNuovo.PerformClick()
            ' Passing the collected messages as the assertion text means a refused Nuovo shows the
            ' program's own reason in the failure.
            Assert.True(f.tlbSalva.Enabled, String.Join(vbLf, amb.Messaggi))
            ' The grid's placeholder row for new entries is left out of the count. Three rows is
            ' what monthly periodicity gives for the first quarter.
            Assert.Equal(3, f.grRighe.Grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            Assert.Equal("Primo trimestre", f.edCtt_descr.Text)
            ' The declarant's code typed in the dialog is remembered as a recent setting, keyed by
            ' the database name followed by "_CodFisDich".
            Assert.Equal("RSSMRA80A01H501U", amb.oMenu.GetSettingBus("BSCTGEST", "RECENT", ".", amb.oApp.Db.Nome & "_CodFisDich", "", " ", ""))
            f.tlbSalva.PerformClick()
            ' The progressive is read after Salva, so the queries below look for the communication
            ' under the number that was actually stored.
            Dim nProgr As Integer = f.oCleGest.nProgr
            Assert.Equal(3L, CLng(amb.Valore("SELECT COUNT(*) FROM ctrighe WHERE ctr_annoimp = 2024 AND ctr_progr = " & nProgr)))
            ' The month-1 operations total of 15000 matches the month-1 row in ElaboraTests, where
            ' the same fixture data is processed.
            Assert.Equal(15000D, CDec(amb.Valore("SELECT ctr_totoperatt FROM ctrighe WHERE ctr_annoimp = 2024 AND ctr_mese = 1 AND ctr_progr = " & nProgr)))
            Assert.Equal("Primo trimestre", amb.Valore("SELECT ctt_descr FROM cttestate WHERE ctt_annoimp = 2024 AND ctt_progr = " & nProgr))
        End Using
    End Sub

    ''' <summary>The user's part in FRMCTNUOV: year 2024, periodicity, the quarter's box, the declarant, Conferma.</summary>
    Friend Shared Sub AlNuovo(ByVal strPeriodicita As String, ByVal strDescr As String, ByVal trimestre As Func(Of FRMCTNUOV, CheckBox))
        ' The lambda acts on the FRMCTNUOV instance that Ambiente hands over once the dialog
        ' appears.
        Ambiente.AlDialogo(Of FRMCTNUOV)(Sub(d)
                                              ' Typed and left, as a user does: the next free progressive of the year follows.
                                              d.edAnno.Focus()
                                              d.edAnno.Text = "2024"
                                              ' The progressive is never typed here;
                                              ' DialogoNuovaTests never leaves edAnno, so it sets
                                              ' edProgr itself from GetProgressivo.
                                              d.edDescr.Focus()
                                              ' The periodicity is chosen by its code ("M", "T",
                                              ' and "E" in ElaboraTests), not by its displayed
                                              ' text.
                                              d.cbPeriodicita.SelectedValue = strPeriodicita
                                              trimestre(d).Checked = True
                                              d.edDescr.Text = strDescr
                                              d.edCodFisDich.Text = "RSSMRA80A01H501U"
                                              d.cbCodCarica.SelectedValue = "1"
                                              d.ckImpTrasmissione.Checked = False
                                              d.ckFirmaDich.Checked = True
                                              d.cmdConferma.PerformClick()
                                              ' If Conferma leaves the dialog open, as it does
                                              ' when its checks refuse the data, Annulla closes it
                                              ' so the dialog does not stay up.
                                              If d.Visible Then d.cmdAnnulla.PerformClick()
                                          End Sub)
    End Sub
End Class

Public Class NuovoRifiutatoTests
    ''' <summary>A Nuovo refused for lack of data leaves an empty window: Esci asks nothing and stores nothing.</summary>
    <Fact>
    Public Sub RefusedNuovoLeavesNothingToSave()
        Dim amb As New Ambiente
        ' The header count taken before the window opens is compared again after it closes, which
        ' proves that nothing was inserted.
        Dim nTestate As Long = CLng(amb.Valore("SELECT COUNT(*) FROM cttestate"))
        Using f As FRMCTGEST = amb.Finestra()
            ' Quarterly periodicity on the second quarter is refused by the fixture data, as the
            ' message asserted two lines down shows.
            NuovaTests.AlNuovo("T", "Secondo trimestre", Function(d) d.ck2Trim)
            f.tlbNuovo.PerformClick()
            Assert.Contains("Non esistono dati da elaborare, impossibile proseguire.", amb.Messaggi)
            f.tlbEsci.PerformClick()
            Assert.False(f.Visible)
            ' No save prompt on Esci means the refused Nuovo left the window with nothing marked
            ' as changed.
            Assert.DoesNotContain("Salvare le modifiche apportate alla comunicazione?", amb.Messaggi)
        End Using
        Assert.Equal(nTestate, CLng(amb.Valore("SELECT COUNT(*) FROM cttestate")))
    End Sub

    ''' <summary>A Nuovo refused while a communication is open gives it back: Genera PDF asks nothing, Salva stores the edit to it and nothing else.</summary>
    <Fact>
    Public Sub RefusedNuovoKeepsWorkingOnTheOpenCommunication()
        Dim amb As New Ambiente
        Dim ds As New DataSet
        ' The communication is built and stored beforehand, so the window can open an existing one
        ' instead of creating it.
        Assert.True(amb.NuovaComunicazione(amb.Entita(), ds, 2024, "M", 1, True, "Aperta"))
        Dim nProgr As Integer = CInt(ds.Tables("CTTESTATE").Rows(0)("ctt_progr"))
        Dim nTestate As Long = CLng(amb.Valore("SELECT COUNT(*) FROM cttestate"))
        Using f As FRMCTGEST = amb.Finestra()
            ApriTests.Apri(f, nProgr)
            NuovaTests.AlNuovo("T", "Secondo trimestre", Function(d) d.ck2Trim)
            Ambiente.ClicBarra(f, "tlbNuovo")
            Assert.Contains("Non esistono dati da elaborare, impossibile proseguire.", amb.Messaggi)
            ' The period end is still that of the open communication's first quarter and not of
            ' the refused second quarter, so the refusal restored the previous state.
            Assert.Equal("31/03/2024", f.oCleGest.strFinePeriodo)
            ' No to opening the PDF's folder.
            amb.Risposte.Enqueue(MsgBoxResult.No)
            ' Genera PDF is reached through a real toolbar click; the No queued above answers its
            ' question about opening the folder.
            Ambiente.ClicBarra(f, "tlbGeneraPdf")
            Assert.DoesNotContain("Salvare le modifiche apportate alla comunicazione?", amb.Messaggi)
            Assert.Contains("File " & f.oCleGest.strNomeFile & vbCrLf & "generato correttamente.", amb.Messaggi)
            ' The description is edited with real click and key input, so the window sees a user
            ' change before Salva.
            Ambiente.Clic(f.edCtt_descr)
            Ambiente.Tasti("End")
            Ambiente.Scrivi(" X")
            Ambiente.ClicBarra(f, "tlbSalva")
        End Using
        Assert.Equal("Aperta X", amb.Valore("SELECT ctt_descr FROM cttestate WHERE ctt_annoimp = 2024 AND ctt_progr = " & nProgr))
        ' An unchanged header count together with the appended " X" shows that Salva updated the
        ' open communication rather than inserting a new one.
        Assert.Equal(nTestate, CLng(amb.Valore("SELECT COUNT(*) FROM cttestate")))
    End Sub
End Class

''' <summary>The rules the new communication rests on: periodicity and quarter, merge, refusals.</summary>
Public Class ElaboraTests
    ''' <summary>
    ''' Each expected value lists the rows as month/quarter:active/passive separated by ";", or the
    ''' messages joined by "|" when the run is refused. Merging on the first quarter folds month 3
    ''' into the quarter row: 17000+25000=42000 and 5300+8000=13300.
    ''' </summary>
    <Theory>
    <InlineData("T", 1, False, "0/1:25000/8000")>
    <InlineData("E", 1, False, "1/0:15000/6000;2/0:9000/13500;3/0:17000/5300;0/1:25000/8000")>
    <InlineData("E", 1, True, "1/0:15000/6000;2/0:9000/13500;3/1:42000/13300")>
    <InlineData("E", 4, True, "10/0:9000/4000;11/0:6000/9000;12/5:20000/5000")>
    <InlineData("M", 2, False, "Non esistono dati da elaborare, impossibile proseguire.")>
    <InlineData("M", 3, False, "Tra le liquidazioni estratte, ce n'è almeno una da rielaborare (M/7). Impossibile procedere.")>
    Public Sub PeriodAndMergeGiveTheRows(ByVal strPeriodicita As String, ByVal nTrimestre As Integer, ByVal bAccorpa As Boolean, ByVal strAtteso As String)
        Dim amb As New Ambiente
        Dim ent As CLECTGEST = amb.Entita()
        ' The merge flag must be set on the entity before NuovaComunicazione, since that call
        ' builds the rows.
        ent.bAccorpaMeseTrim = bAccorpa
        Dim ds As New DataSet
        Dim bOk As Boolean = amb.NuovaComunicazione(ent, ds, 2024, strPeriodicita, nTrimestre, False)
        ' When no CTRIGHE table was produced, the row text is empty and only the messages can
        ' match.
        Dim righe As String = If(ds.Tables.Contains("CTRIGHE"), String.Join(";", ds.Tables("CTRIGHE").Rows.Cast(Of DataRow).Select(Function(r) r("ctr_mese").ToString & "/" & r("ctr_trimestre").ToString & ":" & CDec(r("ctr_totoperatt")).ToString("0") & "/" & CDec(r("ctr_totoperpass")).ToString("0"))), "")
        Assert.Equal(strAtteso, If(bOk, righe, String.Join("|", amb.Messaggi)))
    End Sub
End Class

Public Class DialogoNuovaTests
    <Fact>
    Public Sub YearOutsideRangeOrNoQuarterIsRefused()
        Dim amb As New Ambiente
        Dim ent As CLECTGEST = amb.Entita()
        Using d As New FRMCTNUOV
            d.Init(amb.oMenu, Nothing, "DEMO")
            d.InitEntity(ent)
            d.Show()
            ' A year below the accepted range is tried first, with a quarter ticked so that the
            ' year check is the only one that fails.
            d.edAnno.Text = "2016"
            d.ck1Trim.Checked = True
            Assert.False(d.DatiOK())
            d.edAnno.Text = "2024"
            Dim nProgr As Integer
            ' GetProgressivo supplies the next free progressive for the year, standing in for the
            ' lookup that leaving edAnno would trigger.
            Assert.True(ent.GetProgressivo(2024, nProgr))
            d.edProgr.Text = nProgr.ToString
            d.edDescr.Text = "Controllo codici"
            d.ck1Trim.Checked = False
            Assert.False(d.DatiOK())
            ' Each refused DatiOK adds a single message, so the indexes follow the order of the
            ' calls: the year first, then the missing quarter.
            Assert.Equal("L'anno di elaborazione deve essere compreso tra 2017 e 2025." & vbCrLf & "Impossibile proseguire.", amb.Messaggi(0))
            Assert.Equal("Indicare un trimestre da elaborare.", amb.Messaggi(1))
            ' The intermediary's and the declarant's codici fiscali are checked (check character).
            d.ck1Trim.Checked = True
            ' The intermediary's code is checked only while ckImpTrasmissione is ticked.
            d.ckImpTrasmissione.Checked = True
            ' The code differs from the one accepted in AlNuovo only in its last character.
            d.edCodFisInter.Text = "RSSMRA80A01H501X"
            Assert.False(d.DatiOK())
            Assert.Equal("Attenzione! Il codice fiscale dell'incaricato non è corretto.", amb.Messaggi(2))
            ' Unticking transmission takes the intermediary out of the checks, so the next refusal
            ' comes from the declarant's code.
            d.ckImpTrasmissione.Checked = False
            d.edCodFisDich.Text = "01234567890"
            Assert.False(d.DatiOK())
            Assert.Equal("Attenzione! Il codice fiscale del dichiarante non è corretto.", amb.Messaggi(3))
        End Using
    End Sub
End Class
