''' <summary>Strumenti -> Stampa controllo totali (FRMCTSTOT) and Apri registrazione.</summary>
Public Class TotaliTests
    ''' <summary>
    ''' Apri opens the totals form the way the main window does. It creates the form through
    ''' NTSNewFormModal on g, initialises it for company DEMO and binds it to g's entity with
    ''' InitEntity. It then shows the form and pumps events so the loading handlers fill the lists
    ''' before the test reads any control. The test calls it twice to check that choices are
    ''' remembered.
    ''' </summary>
    Private Shared Function Apri(ByVal g As FRMCTGEST, ByVal amb As Ambiente) As FRMCTSTOT
        Dim fr As FRMCTSTOT = CType(g.NTSNewFormModal("FRMCTSTOT"), FRMCTSTOT)
        Assert.True(fr.Init(amb.oMenu, Nothing, "DEMO", Nothing))
        Assert.True(fr.InitEntity(g.oCleGest))
        fr.Show()
        Application.DoEvents()
        Return fr
    End Function

    <Fact>
    Public Sub ListsFollowPeriodicityAndArt15AreRememberedAndOpenTheEntry()
        Dim amb As New Ambiente
        Dim avviati As New List(Of String)
        ' ChildHandler records each launched program as "program parameters" instead of running
        ' it. The test can then check what Apri registrazione hands over.
        amb.oMenu.ChildHandler = Sub(p, s) avviati.Add(p & " " & s)
        Using g As New FRMCTGEST
            g.Init(amb.oMenu, Nothing, "DEMO")
            g.Show()
            Application.DoEvents()
            ' This creates the 2024 monthly communication for the first quarter. On failure, the
            ' collected messages become the assertion text.
            Assert.True(amb.NuovaComunicazione(g.oCleGest, g.dsGest, 2024, "M", 1), String.Join(vbLf, amb.Messaggi))
            ' Messages are cleared here so that the final Assert.Empty only sees what the totals
            ' form produced.
            amb.Messaggi.Clear()

            Dim fr As FRMCTSTOT = Apri(g, amb)
            ' Year and date range come from the communication's first quarter and cannot be
            ' edited.
            Assert.Equal({"2024", "01/01/2024", "31/03/2024"}, {fr.edAnno.Text, fr.edDaData.Text, fr.edAData.Text})
            Assert.False(fr.edAnno.Enabled OrElse fr.edDaData.Enabled OrElse fr.edAData.Enabled)
            ' No stored choice: monthly, Art. 15 included.
            Assert.Equal("M", fr.cbPeriodicita.SelectedValue)
            Assert.True(fr.ckIncludiArt15.Checked)
            ' 8 VP2 and 7 VP3 rows match the monthly, Art. 15 included case of QueryRules.
            Assert.Equal({8, 7, 3}, {fr.grVp2.Grid.Rows.Count, fr.grVp3.Grid.Rows.Count, fr.grLiqi.Grid.Rows.Count})
            ' The VP3 grid shows the dsStot rows in the same order.
            Assert.Equal(fr.dsStot.Tables("VP3").Rows(0)("mi3_datreg"), fr.grVp3.Grid.Rows(0).Cells("mi3_datreg").Value)

            ' Once events are pumped, changing periodicity and the Art. 15 box reloads the lists.
            ' The counts 2 and 1 match the quarterly case without Art. 15 in QueryRules.
            fr.cbPeriodicita.SelectedValue = "T"
            fr.ckIncludiArt15.Checked = False
            Application.DoEvents()
            Assert.Equal({2, 1, 1}, {fr.grVp2.Grid.Rows.Count, fr.grVp3.Grid.Rows.Count, fr.grLiqi.Grid.Rows.Count})
            ' With quarterly periodicity the quarter column replaces the month column, and
            ' TABLIPE's first row is quarter 1.
            Assert.True(fr.xx_trimestre.Visible)
            Assert.False(fr.tb_lipemese.Visible)
            Assert.Equal(1, fr.dsStot.Tables("TABLIPE").Rows(0)("xx_trimestre"))

            ' Apri registrazione hands the focused row's entry to the journal program.
            fr.grVp2.Grid.Focus()
            ' The test focuses the second VP2 row, then the first VP3 row on the next tab. Each
            ' click adds one "BSCGPRIN APRI;date;number" launch, in click order.
            fr.grVp2.Grid.CurrentCell = fr.grVp2.Grid.Rows(1).Cells(0)
            fr.tlbApriRegistrazione.PerformClick()
            fr.tsStot.SelectedTabPageIndex = 1
            fr.grVp3.Grid.Focus()
            fr.grVp3.Grid.CurrentCell = fr.grVp3.Grid.Rows(0).Cells(0)
            fr.tlbApriRegistrazione.PerformClick()
            Assert.Equal({"BSCGPRIN APRI;10/03/2024;000016", "BSCGPRIN APRI;20/01/2024;000004"}, avviati)

            fr.tlbEsci.PerformClick()
            Assert.False(fr.Visible)
            fr.Dispose()

            ' Reopening the form shows "T" and Art. 15 off, so the choices made before Esci were
            ' stored.
            fr = Apri(g, amb)
            Assert.Equal("T", fr.cbPeriodicita.SelectedValue)
            Assert.False(fr.ckIncludiArt15.Checked)
            Assert.Equal({2, 1}, {fr.grVp2.Grid.Rows.Count, fr.grVp3.Grid.Rows.Count})
            fr.Close()
            fr.Dispose()
            Assert.Empty(amb.Messaggi)
        End Using
    End Sub

    ''' <summary>
    ''' VP2 (sales and receipts, sign turned) and VP3 (purchases) of the quarter's entries, by the
    ''' activities' periodicity; Art. 15 adds its exempt purchases; excluded registers, accounts
    ''' and the registers ignored by the settlement options are marked, not left out.
    ''' </summary>
    <Theory>
    <InlineData("M", False, "", 8, 6, 41000, 24800)>
    <InlineData("M", True, "", 8, 7, 41000, 25300)>
    <InlineData("T", False, "", 2, 1, 25000, 8000)>
    <InlineData("T", True, "", 2, 2, 25000, 9000)>
    <InlineData("T", False, "2", 2, 1, 0, 8000)>
    Public Sub QueryRules(ByVal strPer As String, ByVal bArt15 As Boolean, ByVal strIgnoraVend As String, ByVal nVp2 As Integer, ByVal nVp3 As Integer, ByVal dVp2 As Decimal, ByVal dVp3 As Decimal)
        Dim amb As New Ambiente
        ' Saving IgnoraRegVendNum = "2" among the BSCGLIQI options marks register 2 as ignored. In
        ' the last case VP2 still has 2 rows, but the sum of unmarked rows drops from 25000 to 0.
        ' The rows are therefore marked, not removed.
        If strIgnoraVend <> "" Then amb.oMenu.SaveSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegVendNum", strIgnoraVend, " ", "", "", "")
        Dim ent As CLECTGEST = amb.Entita()
        Assert.True(ent.EsistonoTabelle(""))
        Dim ds As New DataSet
        Assert.True(amb.NuovaComunicazione(ent, ds, 2024, "M", 1), String.Join(vbLf, amb.Messaggi))

        Dim dsStot As New DataSet
        ' The VP2 and VP3 lists for the chosen periodicity and Art. 15 flag are built into dsStot.
        Assert.True(ent.StampaControlloVp2Vp3(strPer, bArt15, dsStot))
        Dim vp2 As DataTable = dsStot.Tables("VP2"), vp3 As DataTable = dsStot.Tables("VP3")
        Assert.Equal({nVp2, nVp3}, {vp2.Rows.Count, vp3.Rows.Count})
        ' Only rows flagged 'N' are summed, while marked rows still count. Art. 15 adds one VP3
        ' row worth 500 in the monthly case (24800 to 25300) and one worth 1000 in the quarterly
        ' case (8000 to 9000).
        Assert.Equal(dVp2, NTSCDec(vp2.Compute("SUM(mi2_imponib)", "xx2_regesclusa = 'N'")))
        Assert.Equal(dVp3, NTSCDec(vp3.Compute("SUM(mi3_imponib)", "xx3_regesclusa = 'N'")))
        If strPer = "M" Then
            ' Register V9 (tb_ftfig) and the account with an_ckfe E.
            Assert.Equal("S", vp2.Select("mi2_numreg = 10")(0)("xx2_regesclusa"))
            Assert.Equal("S", vp3.Select("mi3_numreg = 6")(0)("xx3_regesclusa"))
        End If
    End Sub
End Class
