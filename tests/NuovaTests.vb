''' <summary>Job 2: a new communication from the VAT settlements.</summary>
Public Class NuovaTests
    <Fact>
    Public Sub MonthlyQuarterGivesOneRowPerSettlementAndIsSaved()
        Dim amb As New Ambiente
        Dim ent As CLECTGEST = amb.Entita()
        Dim ds As New DataSet
        Assert.True(amb.NuovaComunicazione(ent, ds, 2024, "M", 1), String.Join(vbLf, amb.Messaggi))
        Dim righe As DataTable = ds.Tables("CTRIGHE")
        Assert.Equal(3, righe.Rows.Count)
        Assert.Equal(15000D, CDec(righe.Rows(0)("ctr_totoperatt")))
        Assert.Equal(6000D, CDec(righe.Rows(0)("ctr_totoperpass")))
        Assert.Equal(3L, CLng(amb.Valore("SELECT COUNT(*) FROM ctrighe WHERE ctr_annoimp = 2024 AND ctr_progr = " & ent.nProgr)))
    End Sub
End Class
