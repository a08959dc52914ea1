''' <summary>Job 2: a new communication from the VAT settlements.</summary>
Public Class NuovaTests
    <Fact>
    Public Sub NuovoFromTheMainWindowFillsGridsAndSalvaStoresThem()
        Dim amb As New Ambiente
        Using f As FRMCTGEST = amb.Finestra()
            Ambiente.AlDialogo(Of FRMCTNUOV)(Sub(d)
                                                  ' Typed and left, as a user does: the next free progressive of the year follows.
                                                  d.edAnno.Focus()
                                                  d.edAnno.Text = "2024"
                                                  d.edDescr.Focus()
                                                  d.cbPeriodicita.SelectedValue = "M"
                                                  d.ck1Trim.Checked = True
                                                  d.edDescr.Text = "Primo trimestre"
                                                  d.edCodFisDich.Text = "RSSMRA80A01H501U"
                                                  d.cbCodCarica.SelectedValue = "1"
                                                  d.ckImpTrasmissione.Checked = False
                                                  d.ckFirmaDich.Checked = True
                                                  d.cmdConferma.PerformClick()
                                                  If d.Visible Then d.cmdAnnulla.PerformClick()
                                              End Sub)
            f.tlbNuovo.PerformClick()
            Assert.True(f.tlbSalva.Enabled, String.Join(vbLf, amb.Messaggi))
            Assert.Equal(3, f.grRighe.Grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            Assert.Equal("Primo trimestre", f.edCtt_descr.Text)
            f.tlbSalva.PerformClick()
            Dim nProgr As Integer = f.oCleGest.nProgr
            Assert.Equal(3L, CLng(amb.Valore("SELECT COUNT(*) FROM ctrighe WHERE ctr_annoimp = 2024 AND ctr_progr = " & nProgr)))
            Assert.Equal(15000D, CDec(amb.Valore("SELECT ctr_totoperatt FROM ctrighe WHERE ctr_annoimp = 2024 AND ctr_mese = 1 AND ctr_progr = " & nProgr)))
            Assert.Equal("Primo trimestre", amb.Valore("SELECT ctt_descr FROM cttestate WHERE ctt_annoimp = 2024 AND ctt_progr = " & nProgr))
        End Using
    End Sub
End Class
